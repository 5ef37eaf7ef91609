' Builds the spell checker's dictionary collection from files on disk and saves it back.
' PopulateDictionaries makes sure an empty custom dictionary file and alphabet file exist and adds
' that custom dictionary. It then hands each subfolder to
' PopulateSpellCheckerOpenOfficeDictionary, which adds a dictionary from the folder's .dic and
' .aff files unless one of the same culture is already present. PopulateDefaultDictionary unpacks
' a zipped dictionary for the current culture when its folder is absent. SaveCustomDictionary
' writes back custom dictionaries that hold words, and failures are logged rather than rethrown.
Imports System.Globalization.CultureInfo
Imports System.IO
Imports DevExpress.XtraSpellChecker

Imports DevExpress.XtraSpellChecker.Forms
Imports DevExpress.XtraSpellChecker.Parser
Imports Gallanex.Common.Utilities

Public Class Spelling

    Public Shared Sub PopulateDictionaries(ByVal DictionaryPath As String, ByVal dictionaries As DevExpress.XtraSpellChecker.DictionaryCollection)
        If Directory.Exists(DictionaryPath) Then

            ' Paths are built by plain concatenation, so DictionaryPath must end with a separator;
            ' the empty file means the custom dictionary constructed below points at an existing
            ' file.
            If Not File.Exists(DictionaryPath & "CustomDictionary.dic") Then
                Computer.SaveTextToFile("", DictionaryPath & "CustomDictionary.dic")
            End If

            If Not File.Exists(DictionaryPath & "EnglishAlphabet.txt") Then
                Computer.SaveTextToFile("", DictionaryPath & "EnglishAlphabet.txt")
            End If

            ' The custom dictionary goes in before any subfolder dictionary, and the duplicate
            ' check in PopulateSpellCheckerOpenOfficeDictionary skips it.
            Dim Dictionary As SpellCheckerCustomDictionary = New SpellCheckerCustomDictionary(DictionaryPath & "CustomDictionary.dic", New System.Globalization.CultureInfo("en-US"))
            Dictionary.Culture = New System.Globalization.CultureInfo("en-US")
            Dictionary.AlphabetPath = (DictionaryPath & "EnglishAlphabet.txt")
            Dictionary.DictionaryPath = (DictionaryPath & "CustomDictionary.dic")
            dictionaries.Add(Dictionary)


            Try
                Dim culture, sDir As String

                For Each sDir In Directory.GetDirectories(DictionaryPath)
                    ' The culture comes from the first five characters of each subfolder name,
                    ' e.g. "...\en_US_extra" gives "en-US". A shorter name is used whole.
                    culture = sDir.Substring(sDir.LastIndexOf("\") + 1, System.Math.Min(5, sDir.Length - sDir.LastIndexOf("\") - 1)).Replace("_", "-")
                    If True Then
                        ' Every subfolder is passed on, and the helper decides whether it holds a
                        ' usable dictionary that is not a duplicate.
                        PopulateSpellCheckerOpenOfficeDictionary(sDir, dictionaries, culture)
                    Else
                        ' USE DICTIONARIES THAT ARE SUPPORTED
                        If CurrentCulture.Name.ToUpper = culture.ToUpper Then
                            PopulateSpellCheckerOpenOfficeDictionary(sDir, dictionaries, culture)
                        End If
                    End If
                Next

            Catch ex As Exception
                ' An error here stops the remaining subfolders, but the custom dictionary added
                ' above stays in the collection.
                LogError.Write(ex, "PopulateDictionaries")
            End Try

        End If
    End Sub

    Public Shared Function PopulateDefaultDictionary(ByVal DictionaryPath As String) As ISpellCheckerDictionary
        Try
            ' For culture en-US and path Dict\, this checks Dict\EN-US and, if that is missing,
            ' unzips Dict\_dictionaries\EN_US.zip into Dict\en-US; without the zip nothing
            ' happens.
            If Not Directory.Exists(DictionaryPath & System.Globalization.CultureInfo.CurrentCulture.Name.ToUpper) Then
                Dim zipPath As String = DictionaryPath & "_dictionaries\" & System.Globalization.CultureInfo.CurrentCulture.Name.ToUpper.Replace("-", "_") & ".zip"
                If System.IO.File.Exists(zipPath) Then
                    Gallanex.Common.Utilities.Zip.ZipUtil.UnZipFiles(zipPath, DictionaryPath & System.Globalization.CultureInfo.CurrentCulture.Name, "", False)
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateDefaultDictionary")
        End Try

    End Function

    Public Shared Sub PopulateSpellCheckerOpenOfficeDictionary(ByVal dir As String, ByVal dictionaries As DevExpress.XtraSpellChecker.DictionaryCollection, ByVal culture As String)
        Try
            ' Both a .dic and an .aff file are required, and a folder lacking either is ignored.
            If Directory.GetFiles(dir, "*.dic").Length > 0 And Directory.GetFiles(dir, "*.aff").Length > 0 Then
                Dim shouldAdd As Boolean = True
                Dim i As Integer
                For i = 0 To dictionaries.Count - 1
                    ' Custom dictionaries are skipped, so only a dictionary of ISpell type with
                    ' the same culture name blocks a new one; the names are compared
                    ' case-insensitively, so "en-US" matches "EN-US".
                    If TypeOf dictionaries(i) Is SpellCheckerCustomDictionary Then Continue For
                    If TypeOf dictionaries(i) Is SpellCheckerISpellDictionary Then
                        If CType(dictionaries(i), SpellCheckerISpellDictionary).Culture.Name.ToUpper = culture.ToUpper Then
                            shouldAdd = False
                            Exit For
                        End If
                    End If
                Next
                If shouldAdd Then
                    Dim dic As SpellCheckerOpenOfficeDictionary
                    dic = New SpellCheckerOpenOfficeDictionary
                    ' If a folder holds several .dic or .aff files, only the first entry of each
                    ' listing is used.
                    dic.DictionaryPath = Directory.GetFiles(dir, "*.dic")(0)
                    dic.GrammarPath = Directory.GetFiles(dir, "*.aff")(0)
                    Try
                        ' A folder name that is not a valid culture, such as "misc", makes this
                        ' throw; the error is logged and the dictionary is still added without
                        ' that culture.
                        dic.Culture = New System.Globalization.CultureInfo(culture)
                    Catch ex As Exception
                        Gallanex.Common.Utilities.LogError.Write(ex, "PopulateSpellCheckerOpenOfficeDictionary:Culture")
                    End Try

                    dictionaries.Add(dic)
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateSpellCheckerOpenOfficeDictionary")
        End Try

    End Sub
    Protected Sub OnSaveButtonClick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Public Shared Sub SaveCustomDictionary(ByVal sharedDictionaryStorage As SharedDictionaryStorage)
        Try
            For Each dic As Object In sharedDictionaryStorage.Dictionaries
                If TypeOf dic Is SpellCheckerCustomDictionary Then
                    ' Custom dictionaries with no words are not saved, so their files are left as
                    ' they are.
                    If CType(dic, SpellCheckerCustomDictionary).WordCount <> 0 Then
                        CType(dic, SpellCheckerCustomDictionary).Save()
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "SaveCustomDictionary")
        End Try

    End Sub
End Class
