' Declares three integer enumerations of Word codes and one function of the MergeDocuments partial
' class. The function merges an activity field into an open Word document through a late-bound
' Word object. It first resolves the field's descriptor and formats the first activity's value,
' using format strings kept in the preferences data set and writing default formats back when a
' preference is blank. It then searches the active document's fields for a marker. If one is
' found, it selects that marker and fills the cells below it in that table with one formatted
' value for each further activity. The selection made during the search is shared state: the row
' number, the column number and row insertion all read from it, so the search must run before the
' table loop.
Imports Gallanex.Common.Classes

Partial Public Class MergeDocuments

''' <summary>
''' Names the two placement codes, floating over text or in line, as integers, so calls made through
''' an Object-typed Word reference can use names instead of bare numbers.
''' </summary>
Enum WdOLEPlacement As Integer

    wdFloatOverText = 1
    wdInLine = 0

End Enum

''' <summary>
''' Several names share one value, such as wdFormatDocument and wdFormatDocument97 at 0, or
''' wdFormatEncodedText and wdFormatUnicodeText at 7. Converting such a value back with ToString
''' yields only one of its names, so compare these members by value, not by name.
''' </summary>
Enum WordFileFormat As Integer


    wdFormatDocument = 0
    wdFormatDocument97 = 0
    wdFormatDocumentDefault = 16
    wdFormatDOSText = 4
    wdFormatDOSTextLineBreaks = 5
    wdFormatEncodedText = 7
    wdFormatFilteredHTML = 10
    wdFormatFlatXML = 19
    wdFormatFlatXMLMacroEnabled = 20
    wdFormatFlatXMLTemplate = 21
    wdFormatFlatXMLTemplateMacroEnabled = 22
    wdFormatHTML = 8
    wdFormatPDF = 17
    wdFormatRTF = 6
    wdFormatTemplate = 1
    wdFormatTemplate97 = 1
    wdFormatText = 2
    wdFormatTextLineBreaks = 3
    wdFormatUnicodeText = 7
    wdFormatWebArchive = 9
    wdFormatXML = 11
    wdFormatXMLDocument = 12
    wdFormatXMLDocumentMacroEnabled = 13
    wdFormatXMLTemplate = 14
    wdFormatXMLTemplateMacroEnabled = 15
    wdFormatXPS = 18
End Enum

''' <summary>
''' Unlike the file-format list, every value here is distinct, running from 0 for an OLE object up
''' to 10 for HTML.
''' </summary>
Enum WdPasteDataType As Integer

    wdPasteBitmap = 4
    wdPasteDeviceIndependentBitmap = 5
    wdPasteEnhancedMetafile = 9
    wdPasteHTML = 10
    wdPasteHyperlink = 7
    wdPasteMetafilePicture = 3
    wdPasteOLEObject = 0
    wdPasteRTF = 1
    wdPasteShape = 8
    wdPasteText = 2

End Enum


#Region "Private Function MergeWordVariableChildActivityList"
    ''' <summary>
    ''' Formats the first activity's value for FieldName and returns it. If a matching field is
    ''' found in the document, it instead walks every activity and writes values into table
    ''' cells, and the return value is the first activity's value. A Nothing or empty list returns
    ''' String.Empty and leaves the document untouched.
    ''' </summary>
    Private Function MergeWordVariableChildActivityList(oWord As Object, FieldName As String, ActivityList As Act.Framework.Activities.ActivityList, AutoExpandWordTable As Boolean, CurrentFieldValue As String, Preferences As PreferencesDataSet) As String


        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try

            ' These early exits come before any descriptor lookup, so no preference defaults are
            ' written when the list is absent.
            If ActivityList Is Nothing Then Return String.Empty

            ' Holds the first activity's formatted value; every branch below assigns it, and the
            ' table pass may replace it.
            Dim sMergedValue As String = String.Empty

            '''''''''''''''''''''''''''''''''''''''''''''''
            'Note: This code has to be wrapped up in another 
            'Try block so that it still expands WordTables
            '
            Dim FieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor = Nothing

            ' Count is checked only after Nothing, so every ActivityList(0) read below has an
            ' element to read.
            If ActivityList.Count = 0 Then Return String.Empty

            '''''''''''''''''''''''''''''''''''''''''
            'Always do this code the first time
            Try
                ' The descriptor is resolved once here and reused for every activity in the table
                ' loop, so all rows are formatted by the same field type.
                FieldDescriptor = Activities.GetActivityFieldDescriptorByANY(HostFramework, FieldName)

                'Look for OBJ:
                If FieldDescriptor Is Nothing And FieldName.ToUpper.StartsWith("OBJ:ACTIVITY") = True Then
                    ' OBJ:ACTIVITY is 12 characters, so Substring(13) also drops the one separator
                    ' after it: OBJ:ACTIVITY.Subject becomes Subject. The prefix test uses
                    ' ToUpper, so any letter case matches. A name that is exactly OBJ:ACTIVITY
                    ' makes Substring(13) throw, and the outer Catch turns that into the message
                    ' text.
                    FieldDescriptor = Activities.GetActivityFieldDescriptorByANY(HostFramework, FieldName.Substring(13))
                End If

                If FieldDescriptor IsNot Nothing Then

                    ' ACTFieldType is compared with bare integer codes, and the trailing comments
                    ' name the type each code stands for. Any code not listed falls to Case Else,
                    ' which uses ToString.
                    Select Case FieldDescriptor.ACTFieldType

                        Case 5 'CustomType.RTF
                            Try
                                ' The raw value goes through the RTF-to-text conversion first. The
                                ' checks below then handle a result that is still RTF, which gets
                                ' a second pass, or one that begins with one of four HTML tag
                                ' prefixes, which is reduced to plain text. Prefixes are matched
                                ' after ToUpper, so <p class=x> qualifies, but a bare <p> with no
                                ' space does not.
                                sMergedValue = RTF.ConvertRTFtoTXT(FieldDescriptor.GetValue(ActivityList(0)), New RichTextBox)
                                If sMergedValue.ToUpper.StartsWith("{\RTF1") = True Then
                                    sMergedValue = RTF.ConvertRTFtoTXT(sMergedValue, New RichTextBox)
                                ElseIf sMergedValue.ToUpper.StartsWith("<SPAN ") = True Then
                                    sMergedValue = RTF.ConvertHtmlToPlainText(sMergedValue)
                                ElseIf sMergedValue.ToUpper.StartsWith("<!DOCTYPE ") = True Then
                                    sMergedValue = RTF.ConvertHtmlToPlainText(sMergedValue)
                                ElseIf sMergedValue.ToUpper.StartsWith("<P ") = True Then
                                    sMergedValue = RTF.ConvertHtmlToPlainText(sMergedValue)
                                ElseIf sMergedValue.ToUpper.StartsWith("<A ") = True Then
                                    sMergedValue = RTF.ConvertHtmlToPlainText(sMergedValue)
                                End If
                            Catch ex As Exception
                                ' Any failure in either conversion yields EmptyReturnString
                                ' instead of the exception text, unlike the outer Catch.
                                sMergedValue = EmptyReturnString
                            End Try

                        Case 14 ' CustomType.OleDoc
                            Try
                                ' CType to String fails for a value that cannot convert to a
                                ' string, and that case again gives EmptyReturnString.
                                sMergedValue = CType(FieldDescriptor.GetValue(ActivityList(0)), String)
                            Catch ex As Exception
                                sMergedValue = EmptyReturnString
                            End Try

                        Case 13 'CustomType.Date
                            ' Each formatted type reads a composite format string from Preferences
                            ' under a FieldDataType key. A blank entry is replaced with a default
                            ' and saved back, so the first merge with an unset preference changes
                            ' the preferences data set.
                            Dim sDateFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                            If sDateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                sDateFormat = "{0:d}"
                            End If
                            ' String.Format applies the current culture: {0:d} prints the short
                            ' date pattern, and a Nothing value prints as an empty string.
                            sMergedValue = String.Format(sDateFormat, FieldDescriptor.GetValue(ActivityList(0)))

                        Case 8 'CustomType.Currency
                            Dim sCurrencyFormat As String = Preferences.GetValue("FieldDataType.Currency")
                            If sCurrencyFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                sCurrencyFormat = "{0:c}"
                            End If
                            ' Example: {0:c} with 1234.5 under the en-US culture gives $1,234.50.
                            sMergedValue = String.Format(sCurrencyFormat, FieldDescriptor.GetValue(ActivityList(0)))

                        Case 10 'CustomType.DateOnly
                            Dim sDateFormat As String = Preferences.GetValue("FieldDataType.Date")
                            If sDateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                sDateFormat = "{0:d}"
                            End If
                            sMergedValue = String.Format(sDateFormat, FieldDescriptor.GetValue(ActivityList(0)))

                        Case 12 'CustomType.DateTime
                            Dim sDateFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                            If sDateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                sDateFormat = "{0:G}"
                            End If
                            ' {0:G} is the general date with long time, so both the date and the
                            ' seconds appear.
                            sMergedValue = String.Format(sDateFormat, FieldDescriptor.GetValue(ActivityList(0)))

                        Case 11 'CustomType.TimeOnly
                            Dim sDateFormat As String = Preferences.GetValue("FieldDataType.Time")
                            If sDateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                sDateFormat = "{0:t}"
                            End If
                            sMergedValue = String.Format(sDateFormat, FieldDescriptor.GetValue(ActivityList(0)))

                        Case 9 'CustomType.Decimal
                            Dim sDateFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                            If sDateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                sDateFormat = "{0:n}"
                            End If
                            ' {0:n} uses the culture's default decimal count, two in en-US, so
                            ' 1234.567 prints as 1,234.57.
                            sMergedValue = String.Format(sDateFormat, FieldDescriptor.GetValue(ActivityList(0)))

                        Case 7 'CustomType.Integer
                            Dim sDateFormat As String = Preferences.GetValue("FieldDataType.Number")
                            If sDateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                sDateFormat = "{0:n0}"
                            End If
                            ' {0:n0} rounds to a whole number with group separators: 1234.6
                            ' becomes 1,235.
                            sMergedValue = String.Format(sDateFormat, FieldDescriptor.GetValue(ActivityList(0)))

                        Case 0 'CustomType.Boolean
                            Try
                                Dim sYesNoFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                If sYesNoFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                    sYesNoFormat = "TRUE:FALSE"
                                End If
                                If FieldDescriptor.GetValue(ActivityList(0)) = True Then
                                    ' The YesNo preference holds two words split at the first
                                    ' colon: with Yes:No, True gives Yes and anything else gives
                                    ' No. A format with no colon makes IndexOf return -1, so this
                                    ' Substring throws and the Catch falls back to the raw value's
                                    ' ToString. The False branch instead gets Substring(0), which
                                    ' is the whole string.
                                    sMergedValue = sYesNoFormat.Substring(0, sYesNoFormat.IndexOf(":"))
                                Else
                                    sMergedValue = sYesNoFormat.Substring(sYesNoFormat.IndexOf(":") + 1)
                                End If
                            Catch ex As Exception
                                sMergedValue = FieldDescriptor.GetValue(ActivityList(0)).ToString()
                            End Try

                        Case Else
                            Try
                                ' Nothing becomes an empty string before the markup checks, so
                                ' ToUpper is never called on Nothing.
                                If FieldDescriptor.GetValue(ActivityList(0)) IsNot Nothing Then
                                    sMergedValue = FieldDescriptor.GetValue(ActivityList(0)).ToString
                                Else
                                    sMergedValue = String.Empty
                                End If

                                If sMergedValue.ToUpper.StartsWith("{\RTF1") = True Then
                                    sMergedValue = RTF.ConvertRTFtoTXT(sMergedValue, New RichTextBox)
                                ElseIf sMergedValue.ToUpper.StartsWith("<SPAN ") = True Then
                                    sMergedValue = RTF.ConvertHtmlToPlainText(sMergedValue)
                                ElseIf sMergedValue.ToUpper.StartsWith("<!DOCTYPE ") = True Then
                                    sMergedValue = RTF.ConvertHtmlToPlainText(sMergedValue)
                                ElseIf sMergedValue.ToUpper.StartsWith("<P ") = True Then
                                    sMergedValue = RTF.ConvertHtmlToPlainText(sMergedValue)
                                ElseIf sMergedValue.ToUpper.StartsWith("<A ") = True Then
                                    sMergedValue = RTF.ConvertHtmlToPlainText(sMergedValue)
                                End If

                            Catch ex As Exception
                                ' On failure the raw value is assigned to the String variable
                                ' through an implicit conversion.
                                sMergedValue = FieldDescriptor.GetValue(ActivityList(0))
                            End Try

                    End Select

                Else
                    ' A name with no descriptor, even after the OBJ:ACTIVITY fallback, yields
                    ' EmptyReturnString. The table loop then writes that same value into every
                    ' row.
                    sMergedValue = EmptyReturnString
                End If
            Catch ex As Exception
                ' An error in lookup or formatting puts the exception message itself into the
                ' merged value, so the message can reach the document rather than stopping the
                ' merge.
                sMergedValue = ex.Message
            End Try

            Dim bFoundParentLI As Boolean = True
            ' Set by whichever search pass selects a field; it gates the whole table section.
            Dim bFoundCHILD As Boolean = False

            'need to find merge field <CHILD_LI:FieldName>
            'to determine if AutoExpandWordTable is using the old method which may have the <Child> included.
            For Each field As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                ' The marker is searched in three passes, in priority order: the field's current
                ' displayed text, then CHILD_LI:FieldName, then that same text wrapped in angle
                ' brackets. Each pass stops at its first match, and Select moves Word's selection
                ' onto that field, which the table code then reads.
                If CurrentFieldValue = field.Result.Text Then
                    field.Select()
                    bFoundCHILD = True
                    Exit For
                End If
            Next
            '
            'Look for CHILD_LI:
            If bFoundCHILD = False Then
                ' Runs only when the exact-text pass failed, so a field showing CurrentFieldValue
                ' wins over a CHILD_LI marker elsewhere in the document.
                For Each field As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                    If "CHILD_LI:" & FieldName = field.Result.Text Then
                        field.Select()
                        bFoundCHILD = True
                        Exit For
                    End If
                Next
            End If
            '
            'Look for <CHILD_LI:>
            If bFoundCHILD = False Then
                ' Last form tried. If none of the three passes matches, no cell is written and
                ' only the first activity's value is returned.
                For Each field As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                    If "<CHILD_LI:" & FieldName & ">" = field.Result.Text Then
                        field.Select()
                        bFoundCHILD = True
                        Exit For
                    End If
                Next
            End If

            '''''''''''''''''''''''''''''''''''''''''''''''
            'This section does the word table expansion
            '
            If bFoundCHILD Then
                oWord.Selection.Find.Execute()
                ' This is set again from the first activity in the loop below, and that
                ' value is returned to the caller.
                sMergedValue = String.Empty
                ' Both numbers are read once, before any row is inserted, and stay fixed for the
                ' whole loop; every value goes into this one column.
                Dim iColumnCount As Integer = oWord.Selection.Information(16)
                ' With AutoExpandWordTable, n activities add n - 1 rows. A table ending at the
                ' field's row 2 therefore grows to four rows for three activities.
                Dim iFieldRow As Integer = oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdStartOfRangeRowNumber)
                Dim iRowCounter As Integer = 0
                Dim StringValue As String = String.Empty
                'Loop through each ACtivity on the list
                For Each childActivity As Act.Framework.Activities.Activity In ActivityList

                    'Insert new row for each activity
                    If AutoExpandWordTable Then
                        ' No row is inserted for the first activity, since its value is not
                        ' written to a table cell.
                        If Not iRowCounter = 0 Then
                            ' Inserts relative to the current selection, but the target cell is
                            ' still computed from the fixed iFieldRow, not from where the
                            ' selection ends up.
                            oWord.Selection.InsertRowsBelow(1)
                        End If
                    End If

                    ''''''''''''''''''''''''''''''''''''''
                    'Get the field descriptor object
                    Try
                        ' Applies the same formatting rules as the first-activity block above,
                        ' once per activity. The value recomputed here for iRowCounter 0 replaces
                        ' the one computed earlier.
                        If FieldDescriptor IsNot Nothing Then

                            Select Case FieldDescriptor.ACTFieldType

                                Case 5 'CustomType.RTF
                                    Try
                                        ' Here each RichTextBox is created in a Using block, so it
                                        ' is disposed after every conversion.
                                        Using RtfBox As New RichTextBox
                                            StringValue = RTF.ConvertRTFtoTXT(FieldDescriptor.GetValue(childActivity), RtfBox)
                                        End Using
                                        If StringValue.ToUpper.StartsWith("{\RTF1") = True Then
                                            Using RtfBox As New RichTextBox
                                                StringValue = RTF.ConvertRTFtoTXT(StringValue, RtfBox)
                                            End Using
                                        ElseIf StringValue.ToUpper.StartsWith("<SPAN ") = True Then
                                            StringValue = RTF.ConvertHtmlToPlainText(StringValue)
                                        ElseIf StringValue.ToUpper.StartsWith("<!DOCTYPE ") = True Then
                                            StringValue = RTF.ConvertHtmlToPlainText(StringValue)
                                        ElseIf StringValue.ToUpper.StartsWith("<P ") = True Then
                                            StringValue = RTF.ConvertHtmlToPlainText(StringValue)
                                        ElseIf StringValue.ToUpper.StartsWith("<A ") = True Then
                                            StringValue = RTF.ConvertHtmlToPlainText(StringValue)
                                        End If
                                    Catch ex As Exception
                                        StringValue = EmptyReturnString
                                    End Try

                                Case 14 'CustomType.OleDoc
                                    Try
                                        StringValue = CType(FieldDescriptor.GetValue(childActivity), String)
                                    Catch ex As Exception
                                        StringValue = EmptyReturnString
                                    End Try

                                Case 13 'CustomType.Date
                                    Dim sDateFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                                    If sDateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                        sDateFormat = "{0:d}"
                                    End If
                                    StringValue = String.Format(sDateFormat, FieldDescriptor.GetValue(childActivity))

                                Case 8 'CustomType.Currency
                                    Dim sCurrencyFormat As String = Preferences.GetValue("FieldDataType.Currency")
                                    If sCurrencyFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                        sCurrencyFormat = "{0:c}"
                                    End If
                                    StringValue = String.Format(sCurrencyFormat, FieldDescriptor.GetValue(childActivity))

                                Case 10 'CustomType.DateOnly
                                    Dim sDateFormat As String = Preferences.GetValue("FieldDataType.Date")
                                    If sDateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                        sDateFormat = "{0:d}"
                                    End If
                                    StringValue = String.Format(sDateFormat, FieldDescriptor.GetValue(childActivity))

                                Case 12 'CustomType.DateTime
                                    Dim sDateFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                                    If sDateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                        sDateFormat = "{0:G}"
                                    End If
                                    StringValue = String.Format(sDateFormat, FieldDescriptor.GetValue(childActivity))

                                Case 11 'CustomType.TimeOnly
                                    Dim sDateFormat As String = Preferences.GetValue("FieldDataType.Time")
                                    If sDateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                        sDateFormat = "{0:t}"
                                    End If
                                    StringValue = String.Format(sDateFormat, FieldDescriptor.GetValue(childActivity))

                                Case 9 'CustomType.Decimal
                                    Dim sDateFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                                    If sDateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                        sDateFormat = "{0:n}"
                                    End If
                                    StringValue = String.Format(sDateFormat, FieldDescriptor.GetValue(childActivity))

                                Case 7 'CustomType.Integer
                                    Dim sDateFormat As String = Preferences.GetValue("FieldDataType.Number")
                                    If sDateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                        sDateFormat = "{0:n0}"
                                    End If
                                    StringValue = String.Format(sDateFormat, FieldDescriptor.GetValue(childActivity))

                                Case 0 'CustomType.Boolean
                                    Try
                                        Dim sYesNoFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                        If sYesNoFormat = String.Empty Then
                                            Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                            sYesNoFormat = "TRUE:FALSE"
                                        End If
                                        ' Same colon split as for the first activity: a format
                                        ' without a colon throws on True and falls back to
                                        ' ToString.
                                        If FieldDescriptor.GetValue(childActivity) = True Then
                                            StringValue = sYesNoFormat.Substring(0, sYesNoFormat.IndexOf(":"))
                                        Else
                                            StringValue = sYesNoFormat.Substring(sYesNoFormat.IndexOf(":") + 1)
                                        End If
                                    Catch ex As Exception
                                        StringValue = FieldDescriptor.GetValue(childActivity).ToString()
                                    End Try

                                Case Else
                                    Try
                                        If FieldDescriptor.GetValue(childActivity) IsNot Nothing Then
                                            StringValue = FieldDescriptor.GetValue(childActivity).ToString
                                        Else
                                            StringValue = String.Empty
                                        End If

                                        If StringValue.ToUpper.StartsWith("{\RTF1") = True Then
                                            Using RtfBox As New RichTextBox
                                                StringValue = RTF.ConvertRTFtoTXT(StringValue, RtfBox)
                                            End Using
                                        ElseIf StringValue.ToUpper.StartsWith("<SPAN ") = True Then
                                            StringValue = RTF.ConvertHtmlToPlainText(StringValue)
                                        ElseIf StringValue.ToUpper.StartsWith("<!DOCTYPE ") = True Then
                                            StringValue = RTF.ConvertHtmlToPlainText(StringValue)
                                        ElseIf StringValue.ToUpper.StartsWith("<P ") = True Then
                                            StringValue = RTF.ConvertHtmlToPlainText(StringValue)
                                        ElseIf StringValue.ToUpper.StartsWith("<A ") = True Then
                                            StringValue = RTF.ConvertHtmlToPlainText(StringValue)
                                        End If

                                    Catch ex As Exception
                                        StringValue = FieldDescriptor.GetValue(childActivity)
                                    End Try

                            End Select

                        Else
                            StringValue = EmptyReturnString
                        End If
                    Catch ex As Exception
                        ' A failure for one activity puts its message into that row, and the loop
                        ' goes on to the next activity.
                        StringValue = ex.Message
                    End Try

                    ' Tables(1) is the first table in the selection, the one holding the field.
                    ' Cell throws if the computed row does not exist. That call sits outside the
                    ' inner Try, so the exception reaches the outer Catch and ends the loop with
                    ' the earlier rows already written.
                    If Not iRowCounter = 0 Then
                        ' Rows count from the field's own row, so the second activity
                        ' (iRowCounter 1) goes to the row below it and the third to the next. Without
                        ' AutoExpandWordTable, those rows must already exist in the table.
                        oWord.Selection.Tables(1).Cell(iFieldRow + iRowCounter, iColumnCount).Range.Text = StringValue
                    Else
                        ' Only the first activity's value is returned, and this loop writes it to
                        ' no cell.
                        sMergedValue = StringValue
                    End If
                    ' The counter advances for every activity, including ones whose formatting
                    ' failed, so row positions stay in list order.
                    iRowCounter += 1
                Next
            End If

            ' An empty result, in either mode, is returned as
            ' EmptyReturnString so the caller can tell "merged but blank" from an empty or
            ' missing list.
            If sMergedValue = String.Empty Then sMergedValue = EmptyReturnString
            Return sMergedValue

        Catch ex As Exception
            ' Rethrows to the caller. Throw ex starts a new stack trace at this line, so traces
            ' show this function as the origin.
            Throw ex
        End Try

    End Function
#End Region

End Class
