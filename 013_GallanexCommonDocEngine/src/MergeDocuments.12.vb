' Merges a list of child notes into a Word document through late-bound automation, for one merge
' field that names a note field. The first note's value becomes the method's return text,
' formatted by the field's data type with format strings read from the preferences. Each later
' note's value is written into a table cell below the field's own cell. The Word field is found by
' its displayed result text and selected, and the selection's row and column then anchor where
' those later values go. Format preferences that are empty are filled with defaults and written
' back, so a call can change the preference set it is given.
Imports Act.Framework.ComponentModel
Imports Act.Framework.Notes
Imports Act.Shared.Collections
Imports PdfMetamorphosis
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class MergeDocuments

#Region " WORD Merge "
#Region " Merge WORD Variables "
    ''' <summary>
    ''' Returns the text that stands for the merge field itself, which is the first note's value,
    ''' and writes the remaining notes into the document as a side effect. CurrentFieldValue is the
    ''' field's current displayed text, used to find the field again. oWord is used late-bound as a
    ''' Word application, through its ActiveDocument and Selection.
    ''' </summary>
    Private Function MergeWordVariableChildNoteList(ByVal oWord As Object, ByVal FieldName As String,
        ByVal NoteList As NoteList, ByVal AutoExpandWordTable As Boolean, ByVal CurrentFieldValue As String,
        ByVal Preferences As PreferencesDataSet) As String

        Try

            ' A missing or empty list returns String.Empty rather than EmptyReturnString, and in
            ' either case the document is neither searched nor changed.
            If NoteList Is Nothing Then Return String.Empty
            Dim ReplacementText As String = String.Empty
            ' Declared outside the lookup Try because the row loop below reuses the same
            ' descriptor for every note. If the lookup throws or finds nothing it stays Nothing,
            ' and every row then gets EmptyReturnString.
            Dim child_nfd As NoteFieldDescriptor = Nothing
            If NoteList.Count = 0 Then Return String.Empty

            Try
                ' Resolves FieldName to a note field descriptor through HostFramework. Its
                ' ACTFieldType picks the formatting branch below, and only the first note,
                ' Item(0), is read for the returned text.
                child_nfd = Classes.Notes.GetNoteFieldDescriptorByANY(FieldName, HostFramework)
                If Not child_nfd Is Nothing Then
                    Select Case child_nfd.ACTFieldType
                        Case Act.Framework.Database.FieldDataType.HTMLText, Act.Framework.Database.FieldDataType.RICHTEXT
                            Try
                                ReplacementText = CStr(child_nfd.GetValue(NoteList.Item(0)))

                                ' Rich text and HTML values always go through the RTF-to-text
                                ' converter first and are then inspected again. A result that
                                ' still opens with an RTF header is converted a second time, and
                                ' one that opens with a listed HTML tag goes through the HTML
                                ' converter. The prefix tests upper-case the text, so "<p " and
                                ' "<P " both match, but a tag with no trailing space, such as
                                ' "<p>", does not.
                                ReplacementText = Classes.RTF.ConvertRTFtoTXT(ReplacementText, New RichTextBox)
                                If ReplacementText.ToUpper.StartsWith("{\RTF1") Then
                                    ReplacementText = Classes.RTF.ConvertRTFtoTXT(ReplacementText, New RichTextBox)
                                ElseIf ReplacementText.ToUpper.StartsWith("<SPAN ") Then
                                    ReplacementText = Classes.RTF.ConvertHtmlToPlainText(ReplacementText)
                                ElseIf ReplacementText.ToUpper.StartsWith("<!DOCTYPE ") Then
                                    ReplacementText = Classes.RTF.ConvertHtmlToPlainText(ReplacementText)
                                ElseIf ReplacementText.ToUpper.StartsWith("<P ") Then
                                    ReplacementText = Classes.RTF.ConvertHtmlToPlainText(ReplacementText)
                                ElseIf ReplacementText.ToUpper.StartsWith("<A ") Then
                                    ReplacementText = Classes.RTF.ConvertHtmlToPlainText(ReplacementText)
                                End If

                            Catch ex As Exception
                                ' A read or conversion error here yields EmptyReturnString for the
                                ' field, not the exception text.
                                ReplacementText = EmptyReturnString
                            End Try
                        Case Act.Framework.Database.FieldDataType.EncryptedString
                            Try
                                ' Encrypted values are only passed through CStr, with no markup
                                ' detection or formatting.
                                ReplacementText = CStr(child_nfd.GetValue(NoteList.Item(0)))
                            Catch ex As Exception
                                ReplacementText = EmptyReturnString
                            End Try
                        Case Act.Framework.Database.FieldDataType.ANNUALEVENT
                            ' Each formatted type follows the same pattern: read a composite
                            ' format string from Preferences under a per-type key, and if it is
                            ' empty, store a default back before using it, so later calls read the
                            ' stored value. The note value is then formatted as argument 0; with
                            ' "{0:d}", a date comes out in the current culture's short date form.
                            Dim AnnualEventFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                            If AnnualEventFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                AnnualEventFormat = "{0:d}"
                            End If
                            ' A format string without a {0} placeholder formats without error but
                            ' drops the value. One with an invalid placeholder, such as "{1}",
                            ' makes String.Format throw, and the outer catch then returns the
                            ' exception message as the text.
                            ReplacementText = String.Format(AnnualEventFormat, child_nfd.GetValue(NoteList.Item(0)))
                        Case Act.Framework.Database.FieldDataType.CURRENCY
                            Dim CurrencyFormat As String = Preferences.GetValue("FieldDataType.Currency")
                            If CurrencyFormat = String.Empty Then
                                ' With the default "{0:c}", a value of 1234.5 gives "$1,234.50"
                                ' under an en-US culture; the symbol and separators follow the
                                ' current culture.
                                Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                CurrencyFormat = "{0:c}"
                            End If
                            ReplacementText = String.Format(CurrencyFormat, child_nfd.GetValue(NoteList.Item(0)))
                        Case Act.Framework.Database.FieldDataType.DATE
                            Dim DateFormat As String = Preferences.GetValue("FieldDataType.Date")
                            If DateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                DateFormat = "{0:d}"
                            End If
                            ReplacementText = String.Format(DateFormat, child_nfd.GetValue(NoteList.Item(0)))
                        Case Act.Framework.Database.FieldDataType.DATETIME
                            Dim DateTimeFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                            If DateTimeFormat = String.Empty Then
                                ' "{0:G}" gives the short date followed by the long time, and the
                                ' time default "{0:t}" below gives the short time only.
                                Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                DateTimeFormat = "{0:G}"
                            End If
                            ReplacementText = String.Format(DateTimeFormat, child_nfd.GetValue(NoteList.Item(0)))
                        Case Act.Framework.Database.FieldDataType.TIME
                            Dim TimeFormat As String = Preferences.GetValue("FieldDataType.Time")
                            If TimeFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                TimeFormat = "{0:t}"
                            End If
                            ReplacementText = String.Format(TimeFormat, child_nfd.GetValue(NoteList.Item(0)))
                        Case Act.Framework.Database.FieldDataType.FIXEDFLOAT
                            Dim DecimalFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                            If DecimalFormat = String.Empty Then
                                ' The decimal default "{0:n}" keeps two decimals with group
                                ' separators, so 1234.567 becomes "1,234.57" in en-US.
                                Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                DecimalFormat = "{0:n}"
                            End If
                            ReplacementText = String.Format(DecimalFormat, child_nfd.GetValue(NoteList.Item(0)))
                        Case Act.Framework.Database.FieldDataType.NUMBER
                            Dim NumberFormat As String = Preferences.GetValue("FieldDataType.Number")
                            If NumberFormat = String.Empty Then
                                ' "{0:n0}" rounds to a whole number with group separators, so
                                ' 1234.6 becomes "1,235".
                                Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                NumberFormat = "{0:n0}"
                            End If
                            ReplacementText = String.Format(NumberFormat, child_nfd.GetValue(NoteList.Item(0)))
                        Case Act.Framework.Database.FieldDataType.BOOLEAN
                            Try
                                Dim YesNoFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                If YesNoFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                    YesNoFormat = "TRUE:FALSE"
                                End If
                                ' The YesNo preference holds the text for true and the text for
                                ' false, separated by a colon. With "Yes:No", true gives "Yes" and
                                ' false gives "No". If the stored string has no colon, IndexOf
                                ' returns -1: a true value makes Substring throw and falls back to
                                ' the catch, while a false value takes the whole string from
                                ' position 0.
                                If child_nfd.GetValue(NoteList.Item(0)) = True Then
                                    ReplacementText = YesNoFormat.Substring(0, YesNoFormat.IndexOf(":"))
                                Else
                                    ReplacementText = YesNoFormat.Substring(YesNoFormat.IndexOf(":") + 1)
                                End If
                            Catch ex As Exception
                                ' This fallback uses the raw value's text. It sits outside any
                                ' further Try, so an error here, such as a Nothing value, reaches
                                ' the outer catch and the exception message is returned.
                                ReplacementText = child_nfd.GetValue(NoteList.Item(0)).ToString
                            End Try
                        Case Else
                            Try
                                ' Any other field type is turned into text with ToString. A
                                ' Nothing value becomes an empty string, which the end of the
                                ' method replaces with EmptyReturnString.
                                If child_nfd.GetValue(NoteList.Item(0)) IsNot Nothing Then
                                    ReplacementText = child_nfd.GetValue(NoteList.Item(0)).ToString
                                Else
                                    ReplacementText = String.Empty
                                End If

                                ' Unlike the rich text branch, this text is converted only when it
                                ' already starts with an RTF header or one of the HTML tags, so
                                ' ordinary text passes through unchanged.
                                If ReplacementText.ToUpper.StartsWith("{\RTF1") Then
                                    ReplacementText = Classes.RTF.ConvertRTFtoTXT(ReplacementText, New RichTextBox)
                                ElseIf ReplacementText.ToUpper.StartsWith("<SPAN ") Then
                                    ReplacementText = Classes.RTF.ConvertHtmlToPlainText(ReplacementText)
                                ElseIf ReplacementText.ToUpper.StartsWith("<!DOCTYPE ") Then
                                    ReplacementText = Classes.RTF.ConvertHtmlToPlainText(ReplacementText)
                                ElseIf ReplacementText.ToUpper.StartsWith("<P ") Then
                                    ReplacementText = Classes.RTF.ConvertHtmlToPlainText(ReplacementText)
                                ElseIf ReplacementText.ToUpper.StartsWith("<A ") Then
                                    ReplacementText = Classes.RTF.ConvertHtmlToPlainText(ReplacementText)
                                End If

                            Catch ex As Exception
                                ' If a conversion fails, the unconverted value is used rather than
                                ' an empty result.
                                ReplacementText = CStr(child_nfd.GetValue(NoteList.Item(0)))
                            End Try
                    End Select
                Else
                    ' No descriptor matched FieldName, so the returned text is EmptyReturnString.
                    ' The table rows are still filled, each also with EmptyReturnString.
                    ReplacementText = EmptyReturnString
                End If

            Catch ex As Exception
                ' Any failure that escapes the inner catches puts the exception message into the
                ' returned text, so it appears in the merged document instead of stopping the
                ' merge.
                ReplacementText = ex.Message
            End Try

            ' TableCount holds the table column number of the field, not a count of tables.
            ' Together with FoundOK, it drives the row writing below.
            Dim TableCount As Integer
            Dim flgOK_Tbl As Boolean = True
            Dim FoundOK As Boolean = False
            ' The field is matched by exact, case-sensitive equality of each Word field's
            ' displayed result text. Three passes run in order, each starting again from the first
            ' field: CurrentFieldValue, then the "CHILD_LI:" form, then the bracketed form. The
            ' first match in document order is selected. If nothing matches, no cell is written
            ' and only the return text is produced.
            For Each oField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                If CurrentFieldValue = oField.Result.Text Then
                    oField.Select()
                    FoundOK = True
                    Exit For
                End If
            Next
            If (FoundOK = False) Then
                For Each oField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                    ' For a FieldName of "Regarding", this pass looks for a displayed result of
                    ' "CHILD_LI:Regarding".
                    If "CHILD_LI:" & FieldName = oField.Result.Text Then
                        oField.Select()
                        FoundOK = True
                        Exit For
                    End If
                Next
            End If
            If (FoundOK = False) Then
                For Each oField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                    ' The last pass accepts the same name wrapped in angle brackets, such as
                    ' "<CHILD_LI:Regarding>".
                    If "<CHILD_LI:" & FieldName & ">" = oField.Result.Text Then
                        oField.Select()
                        FoundOK = True
                        Exit For
                    End If
                Next
            End If

            If FoundOK = True Then
                ' Runs a find on the selection with whatever search settings Word currently holds.
                ' The table position is read after this call, so it comes from the selection as
                ' the find leaves it.
                oWord.Selection.Find.Execute()
                ' Reads the column and row where the selection starts within its table; every cell
                ' write below is placed relative to this pair. If the selection is not in a table,
                ' the first cell write fails and the exception propagates to the caller.
                TableCount = oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdStartOfRangeColumnNumber)
                Dim FieldRow As Integer = oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdStartOfRangeRowNumber)
                Dim Count As Integer = 0
                Dim RowText As String = String.Empty
                ' Loops over every note, including the first. The first note's text is computed
                ' again here but never written, because only rows after Count 0 go into cells.
                For Each NotesDataRow As Note In NoteList
                    ' With AutoExpandWordTable on, a row is inserted below the selection for each
                    ' note after the first, so a table that holds only the field's row grows to
                    ' fit every note. With it off, the rows must already exist for the cell writes
                    ' to succeed.
                    If AutoExpandWordTable = True Then
                        If Not Count = 0 Then
                            oWord.Selection.InsertRowsBelow(1)
                        End If
                    End If

                    Try
                        ' The per-row formatting repeats the branches above against each note,
                        ' reading and seeding the same preference keys, so the returned value and
                        ' the table cells share one format. Here each temporary RichTextBox is
                        ' disposed by a Using block.
                        If Not child_nfd Is Nothing Then
                            Select Case child_nfd.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.HTMLText, Act.Framework.Database.FieldDataType.RICHTEXT
                                    Try
                                        RowText = CStr(child_nfd.GetValue(NotesDataRow))
                                        Using RowRtb As New RichTextBox
                                            RowText = Classes.RTF.ConvertRTFtoTXT(RowText, RowRtb)
                                        End Using
                                        If RowText.ToUpper.StartsWith("{\RTF1") Then
                                            Using RowRtb As New RichTextBox
                                                RowText = Classes.RTF.ConvertRTFtoTXT(RowText, RowRtb)
                                            End Using
                                        ElseIf RowText.ToUpper.StartsWith("<SPAN ") Then
                                            RowText = Classes.RTF.ConvertHtmlToPlainText(RowText)
                                        ElseIf RowText.ToUpper.StartsWith("<!DOCTYPE ") Then
                                            RowText = Classes.RTF.ConvertHtmlToPlainText(RowText)
                                        ElseIf RowText.ToUpper.StartsWith("<P ") Then
                                            RowText = Classes.RTF.ConvertHtmlToPlainText(RowText)
                                        ElseIf RowText.ToUpper.StartsWith("<A ") Then
                                            RowText = Classes.RTF.ConvertHtmlToPlainText(RowText)
                                        End If

                                    Catch ex As Exception
                                        RowText = EmptyReturnString
                                    End Try
                                Case Act.Framework.Database.FieldDataType.EncryptedString
                                    Try
                                        RowText = CStr(child_nfd.GetValue(NotesDataRow))
                                    Catch ex As Exception
                                        RowText = EmptyReturnString
                                    End Try
                                Case Act.Framework.Database.FieldDataType.ANNUALEVENT
                                    Dim AnnualEventFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                                    If AnnualEventFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                        AnnualEventFormat = "{0:d}"
                                    End If
                                    RowText = String.Format(AnnualEventFormat, child_nfd.GetValue(NotesDataRow))

                                Case Act.Framework.Database.FieldDataType.CURRENCY
                                    Dim CurrencyFormat As String = Preferences.GetValue("FieldDataType.Currency")
                                    If CurrencyFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                        CurrencyFormat = "{0:c}"
                                    End If
                                    RowText = String.Format(CurrencyFormat, child_nfd.GetValue(NotesDataRow))
                                Case Act.Framework.Database.FieldDataType.DATE
                                    Dim DateFormat As String = Preferences.GetValue("FieldDataType.Date")
                                    If DateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                        DateFormat = "{0:d}"
                                    End If
                                    RowText = String.Format(DateFormat, child_nfd.GetValue(NotesDataRow))

                                Case Act.Framework.Database.FieldDataType.DATETIME
                                    Dim DateTimeFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                                    If DateTimeFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                        DateTimeFormat = "{0:G}"
                                    End If
                                    RowText = String.Format(DateTimeFormat, child_nfd.GetValue(NotesDataRow))

                                Case Act.Framework.Database.FieldDataType.TIME
                                    Dim TimeFormat As String = Preferences.GetValue("FieldDataType.Time")
                                    If TimeFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                        TimeFormat = "{0:t}"
                                    End If
                                    RowText = String.Format(TimeFormat, child_nfd.GetValue(NotesDataRow))

                                Case Act.Framework.Database.FieldDataType.FIXEDFLOAT
                                    Dim DecimalFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                                    If DecimalFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                        DecimalFormat = "{0:n}"
                                    End If
                                    RowText = String.Format(DecimalFormat, child_nfd.GetValue(NotesDataRow))

                                Case Act.Framework.Database.FieldDataType.NUMBER
                                    Dim NumberFormat As String = Preferences.GetValue("FieldDataType.Number")
                                    If NumberFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                        NumberFormat = "{0:n0}"
                                    End If
                                    RowText = String.Format(NumberFormat, child_nfd.GetValue(NotesDataRow))
                                Case Act.Framework.Database.FieldDataType.BOOLEAN
                                    Try
                                        Dim YesNoFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                        If YesNoFormat = String.Empty Then
                                            Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                            YesNoFormat = "TRUE:FALSE"
                                        End If
                                        If child_nfd.GetValue(NotesDataRow) = True Then
                                            RowText = YesNoFormat.Substring(0, YesNoFormat.IndexOf(":"))
                                        Else
                                            RowText = YesNoFormat.Substring(YesNoFormat.IndexOf(":") + 1)
                                        End If
                                    Catch ex As Exception
                                        RowText = child_nfd.GetValue(NotesDataRow).ToString
                                    End Try
                                Case Else
                                    Try
                                        If child_nfd.GetValue(NotesDataRow) IsNot Nothing Then
                                            RowText = child_nfd.GetValue(NotesDataRow).ToString
                                        Else
                                            RowText = String.Empty
                                        End If
                                        If RowText.ToUpper.StartsWith("{\RTF1") Then
                                            Using RtfBox As New RichTextBox
                                                RowText = Classes.RTF.ConvertRTFtoTXT(RowText, RtfBox)
                                            End Using
                                        ElseIf RowText.ToUpper.StartsWith("<SPAN ") Then
                                            RowText = Classes.RTF.ConvertHtmlToPlainText(RowText)
                                        ElseIf RowText.ToUpper.StartsWith("<!DOCTYPE ") Then
                                            RowText = Classes.RTF.ConvertHtmlToPlainText(RowText)
                                        ElseIf RowText.ToUpper.StartsWith("<P ") Then
                                            RowText = Classes.RTF.ConvertHtmlToPlainText(RowText)
                                        ElseIf RowText.ToUpper.StartsWith("<A ") Then
                                            RowText = Classes.RTF.ConvertHtmlToPlainText(RowText)
                                        End If

                                    Catch ex As Exception
                                        RowText = CStr(child_nfd.GetValue(NotesDataRow))
                                    End Try
                            End Select
                        Else
                            RowText = EmptyReturnString
                        End If

                    Catch ex As Exception
                        ' A failure while formatting one note writes the exception message into
                        ' that note's cell instead of stopping the loop.
                        RowText = ex.Message
                    End Try
                    If Not Count = 0 Then
                        ' Rows are written Count rows below the field's own row, so the second
                        ' note (Count 1) goes to the row just below it and the third to the next.
                        ' This line sits outside the per-row Try, so a missing row or cell
                        ' fails the whole call.
                        oWord.Selection.Tables(1).Cell(FieldRow + Count, TableCount).Range.Text = RowText
                    End If
                    ' Count advances for every note, including those whose text could not be read,
                    ' so each note keeps its own row offset from FieldRow.
                    Count += 1
                Next
            End If

            ' An empty result, from a Nothing value or an empty conversion, is replaced by
            ' EmptyReturnString before returning.
            If ReplacementText = String.Empty Then ReplacementText = EmptyReturnString

            Return ReplacementText
        Catch ex As Exception
            ' Errors from the Word calls, such as a missing table cell, reach here and are raised
            ' again to the caller.
            Throw ex
        End Try
    End Function

#End Region


#End Region

End Class
