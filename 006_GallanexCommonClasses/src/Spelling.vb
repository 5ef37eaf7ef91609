Imports System.Globalization
Imports System.IO
Imports DevExpress.XtraSpellChecker
Imports Gallanex.Common
Imports Gallanex.Common.Utilities

Public Class Spelling

    ''' <summary>
    ''' 'New Spellcheker/Dictionary code using Devexpress components
    ''' </summary>
    ''' <param name="DictionaryPath">Path to the dictionaries</param>
    ''' <param name="dictionaries">Collection of Spelling Dictionaries</param>
    ''' <remarks></remarks>
    Public Shared Sub PopulateDictionaries(DictionaryPath As String, dictionaries As DevExpress.XtraSpellChecker.DictionaryCollection)
        Dim customDictionary As DevExpress.XtraSpellChecker.SpellCheckerCustomDictionary
        ' Nothing is added when the folder is missing. DictionaryPath is joined by plain
        ' concatenation, so it must end with a backslash.
        If Directory.Exists(DictionaryPath) Then

            'Default dictionary for loading words read from a file.
            If Not File.Exists(DictionaryPath + "CustomDictionary.dic") Then Computer.SaveTextToFile("", DictionaryPath + "CustomDictionary.dic")
            If Not File.Exists(DictionaryPath + "EnglishAlphabet.txt") Then Computer.SaveTextToFile("", DictionaryPath + "EnglishAlphabet.txt")

            '1. Add Default Dictionary to the DictionaryCollection
            customDictionary = New DevExpress.XtraSpellChecker.SpellCheckerCustomDictionary(DictionaryPath + "CustomDictionary.dic", New CultureInfo("en-US"))
            customDictionary.Culture = New CultureInfo("en-US")
            customDictionary.AlphabetPath = DictionaryPath + "EnglishAlphabet.txt"
            customDictionary.DictionaryPath = DictionaryPath + "CustomDictionary.dic"
            ' The custom word list always goes in before any folder dictionary, so it is never
            ' blocked by the duplicate check below.
            dictionaries.Add(customDictionary)

            '2. Loop through directories to add dictionaries to the collection
            '   Does not support zip files
            Try
                For Each Dir As String In Directory.GetDirectories(DictionaryPath)

                    ' The culture comes from the first five characters of the folder name, e.g.
                    ' "C:\Dict\en_US" gives "en-US". A shorter name is used whole.
                    Dim Culture As String = Dir.Substring(Dir.LastIndexOf("\") + 1, System.Math.Min(5, Dir.Length - Dir.LastIndexOf("\") - 1)).Replace("_", "-")
                    Dim AddDictionary As Boolean = True

                    'Add dictionary if not already loaded
                    PopulateSpellCheckerOpenOfficeDictionary(Dir, dictionaries, Culture)
                Next
            Catch ex As Exception
                LogError.Write(ex, "PopulateDictionaries")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Nothing is assigned to the result, so callers always get Nothing. It only unpacks the
    ''' archive.
    ''' </summary>
    Public Shared Function PopulateDefaultDictionary(DictionaryPath As String) As ISpellCheckerDictionary
        Try
            If Not Directory.Exists(DictionaryPath + Globalization.CultureInfo.CurrentCulture.Name.ToUpper) Then
                ' For DictionaryPath "C:\Dict\" and culture en-US this checks "C:\Dict\EN-US" and
                ' unpacks "C:\Dict\_dictionaries\EN_US.zip" into "C:\Dict\en-US".
                Dim sZipFileName As String = [String].Concat([DictionaryPath], "_dictionaries\", System.Globalization.CultureInfo.CurrentCulture.Name.ToUpper.Replace("-", "_"), ".zip")
                If File.Exists(sZipFileName) Then
                    Gallanex.Common.Utilities.Zip.ZipUtil.UnZipFiles(sZipFileName, String.Concat(DictionaryPath, System.Globalization.CultureInfo.CurrentCulture.Name), "", False)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateDefaultDictionary")
        End Try
    End Function

    Public Shared Sub PopulateSpellCheckerOpenOfficeDictionary(dir As String, dictionaries As DevExpress.XtraSpellChecker.DictionaryCollection, culture As String)
        Try
            ' Both a .dic and an .aff file are needed. Only the first of each is used.
            If Directory.GetFiles(dir, "*.dic").Length > 0 And Directory.GetFiles(dir, "*.aff").Length > 0 Then
                Dim AddDictionary As Boolean = True
                ' A culture already held by an ISpell dictionary, compared case-insensitively, is
                ' not added twice. Custom dictionaries never count as a match.
                For i As Integer = 0 To dictionaries.Count - 1
                    If TypeOf dictionaries(i) Is SpellCheckerCustomDictionary Then
                        'Do nothing
                    ElseIf TypeOf dictionaries(i) Is SpellCheckerISpellDictionary Then
                        If CType(dictionaries(i), SpellCheckerISpellDictionary).Culture.Name.ToUpper = culture.ToUpper Then
                            AddDictionary = False
                            Exit For
                        End If
                    End If
                Next

                If AddDictionary Then
                    Dim SpellCheckerOpenOfficeDictionary As New SpellCheckerOpenOfficeDictionary
                    SpellCheckerOpenOfficeDictionary.DictionaryPath = Directory.GetFiles(dir, "*.dic")(0)
                    SpellCheckerOpenOfficeDictionary.GrammarPath = Directory.GetFiles(dir, "*.aff")(0)
                    Try
                        ' An unknown culture name is logged, and the dictionary is still added
                        ' without its culture set.
                        SpellCheckerOpenOfficeDictionary.Culture = New CultureInfo(culture)
                    Catch ex As Exception
                        LogError.Write(ex, "PopulateSpellCheckerOpenOfficeDictionary:Culture")
                    End Try
                    dictionaries.Add(SpellCheckerOpenOfficeDictionary)
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateSpellCheckerOpenOfficeDictionary")
        End Try
    End Sub


    Protected Sub OnSaveButtonClick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    'This one is for regular text boxes etc.
    Public Shared Sub SaveCustomDictionary(sharedDictionaryStorage As SharedDictionaryStorage)
        Dim files As String() = Nothing

        Try
            ' One failing dictionary is logged and stops the rest from being saved.
            For Each obj As Object In sharedDictionaryStorage.Dictionaries
                ' Custom Dictionaries can be saved. 
                ' OpenOffice Dictionaries also can be saved, 
                ' but this makes no sense, so we skip these dictionaries. 
                If TypeOf obj Is SpellCheckerCustomDictionary Then

                    ' Saves the dictionary only if it holds words. 
                    If CType(obj, DevExpress.XtraSpellChecker.SpellCheckerDictionaryBase).WordCount <> 0 Then
                        CType(obj, SpellCheckerCustomDictionary).Save()
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "SaveCustomDictionary")
        End Try
    End Sub

End Class
