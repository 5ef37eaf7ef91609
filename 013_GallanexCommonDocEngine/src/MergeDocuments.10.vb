' Fills one column of a Word table with a single field's values from a list of child contacts
' during a merge. The function formats the first contact's value by the field's data type and
' returns it for the caller to place in the merge field. It then finds that field among the active
' document's fields, selects it, and writes each further contact's value into the cells below it
' in the same column. When auto-expansion is on, it inserts a row for each of those contacts
' first. Format patterns come from the preferences dataset, and any missing entry is written back
' with a default. The field must be selected inside a table before its row and column are read,
' because every cell write goes to the first table of the selection.
Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Globals
Imports Act.Framework.Database
Imports Act.Shared
Imports Act.Shared.Elevation
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.PDFIntegration
Imports Gallanex.Common.Classes.SharedMailboxes
Imports Gallanex.Common.Utilities
Imports Word = Microsoft.Office.Interop.Word
Imports ACTWordControl = HTMLEditor
Imports SD = System.Drawing
Imports Gallanex.Common.DocEngine.Document

Partial Public Class MergeDocuments

#Region "Word Variable Merging"
#Region "Child List"
    ''' <summary>
    ''' Only the first contact's text is returned; further contacts are written straight into the
    ''' document as a side effect. The type-based formatting appears twice, once for item 0 and once
    ''' per contact in the loop. A change to one copy must be mirrored in the other, or the returned
    ''' cell and the filled cells will be formatted differently.
    ''' </summary>
    Private Function MergeWordVariableChildContactList(ByVal oWord As Object, ByVal FieldName As String, ByVal ContactList As ContactList, ByVal AutoExpandWordTable As Boolean, ByVal CurrentFieldValue As String, Preferences As PreferencesDataSet) As String
        Try

            ' A missing list and an empty list both return an empty string before any document
            ' access, so no field is searched and no row is inserted.
            If ContactList Is Nothing Then Return String.Empty 'smartDoc vars only

            Dim returnString As String = String.Empty
            ' Declared outside the inner Try so that the per-contact loop reuses the descriptor
            ' found once here.
            Dim oCF As ContactFieldDescriptor = Nothing

            If ContactList.Count = 0 Then Return String.Empty

            'the child is collapsed so we have to cycle through the nested tags, get hte column heading and then add the values.
            'start with the return value which is a single entry if the contactlist contains items.

            Try

                ' The descriptor is looked up once by name. If none is found, the first value
                ' becomes EmptyReturnString, and the loop later writes that same text into every
                ' further row.
                oCF = Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)
                If oCF IsNot Nothing Then
                    Select Case oCF.ACTFieldType
                        Case FieldDataType.RTF
                            Try
                                ' The stored value goes through the RTF converter first. If the
                                ' output still begins with an RTF header, it held nested RTF and
                                ' is converted a second time. If it begins with one of the listed
                                ' HTML tags, it is converted as HTML instead. The checks use
                                ' upper-cased text, so "<span " and "<SPAN " both match, and any
                                ' conversion error yields EmptyReturnString.
                                returnString = RTF.ConvertRTFtoTXT(CStr(oCF.GetValue(ContactList.Item(0))), New RichTextBox)
                                If returnString.ToUpper.StartsWith("{\RTF1") = True Then
                                    returnString = RTF.ConvertRTFtoTXT(returnString, New RichTextBox)
                                ElseIf returnString.ToUpper.StartsWith("<SPAN ") = True Then
                                    returnString = RTF.ConvertHtmlToPlainText(returnString)
                                ElseIf returnString.ToUpper.StartsWith("<!DOCTYPE ") = True Then
                                    returnString = RTF.ConvertHtmlToPlainText(returnString)
                                ElseIf returnString.ToUpper.StartsWith("<P ") = True Then
                                    returnString = RTF.ConvertHtmlToPlainText(returnString)
                                ElseIf returnString.ToUpper.StartsWith("<A ") = True Then
                                    returnString = RTF.ConvertHtmlToPlainText(returnString)
                                End If
                            Catch ex As Exception
                                returnString = EmptyReturnString
                            End Try
                        Case FieldDataType.RelationshipField
                            Try
                                ' Relationship values are taken as they are through CStr; a
                                ' conversion failure gives EmptyReturnString.
                                returnString = CStr(oCF.GetValue(ContactList.Item(0)))
                            Catch ex As Exception
                                returnString = EmptyReturnString
                            End Try
                        Case FieldDataType.AnnualEvent
                            ' Each formatted type reads a composite format pattern from
                            ' preferences under a key named after the type. An empty entry is
                            ' replaced by a default that is also stored back in the dataset, so
                            ' later lookups in this call and in later calls see it. String.Format
                            ' then applies the pattern, so the value only appears if the pattern
                            ' contains a {0} placeholder.
                            Dim DateFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                            If DateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                DateFormat = "{0:d}"
                            End If
                            returnString = String.Format(DateFormat, oCF.GetValue(ContactList.Item(0)))
                        Case FieldDataType.Currency
                            Dim DateFormat As String = Preferences.GetValue("FieldDataType.Currency")
                            If DateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                DateFormat = "{0:c}"
                            End If
                            ' With the default "{0:c}", the current culture decides the currency
                            ' symbol and decimals; for example, 1234.5 under en-US gives
                            ' "$1,234.50".
                            returnString = String.Format(DateFormat, oCF.GetValue(ContactList.Item(0)))
                        Case FieldDataType.Date
                            Dim DateFormat As String = Preferences.GetValue("FieldDataType.Date")
                            If DateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                DateFormat = "{0:d}"
                            End If
                            returnString = String.Format(DateFormat, oCF.GetValue(ContactList.Item(0)))
                        Case FieldDataType.DateTime
                            Dim DateFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                            If DateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                DateFormat = "{0:G}"
                            End If
                            returnString = String.Format(DateFormat, oCF.GetValue(ContactList.Item(0)))
                        Case FieldDataType.Time
                            Dim DateFormat As String = Preferences.GetValue("FieldDataType.Time")
                            If DateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                DateFormat = "{0:t}"
                            End If
                            returnString = String.Format(DateFormat, oCF.GetValue(ContactList.Item(0)))
                        ' Under en-US with the default patterns, 1234.56 becomes "1,234.56" here
                        ' with "{0:n}" and "1,235" in the Number case with "{0:n0}".
                        Case FieldDataType.Decimal
                            Dim DateFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                            If DateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                DateFormat = "{0:n}"
                            End If
                            returnString = String.Format(DateFormat, oCF.GetValue(ContactList.Item(0)))
                        Case FieldDataType.Number
                            Dim DateFormat As String = Preferences.GetValue("FieldDataType.Number")
                            If DateFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                DateFormat = "{0:n0}"
                            End If
                            returnString = String.Format(DateFormat, oCF.GetValue(ContactList.Item(0)))
                        Case FieldDataType.Boolean
                            Try
                                ' The yes/no preference holds two texts separated by a colon, with
                                ' the true text first; with "TRUE:FALSE", a true value gives
                                ' "TRUE" and a false value gives "FALSE".
                                Dim YesNoFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                If YesNoFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                    YesNoFormat = "TRUE:FALSE"
                                End If
                                If oCF.GetValue(ContactList.Item(0)) = True Then
                                    ' If the pattern has no colon, IndexOf returns -1 and
                                    ' Substring(0, -1) throws, so the catch falls back to the
                                    ' value's own ToString text. For a false value in that case,
                                    ' the other branch takes Substring(0) and returns the whole
                                    ' pattern.
                                    returnString = YesNoFormat.Substring(0, YesNoFormat.IndexOf(":"))
                                Else
                                    returnString = YesNoFormat.Substring(YesNoFormat.IndexOf(":") + 1)
                                End If
                            Catch ex As Exception
                                returnString = oCF.GetValue(ContactList.Item(0)).ToString
                            End Try
                        ' Other types use the value's ToString, with Nothing mapped to an empty
                        ' string. If that fails, CStr is tried, and an error there reaches the
                        ' enclosing catch below.
                        Case Else
                            Try
                                If oCF.GetValue(ContactList.Item(0)) IsNot Nothing Then
                                    returnString = oCF.GetValue(ContactList.Item(0)).ToString
                                Else
                                    returnString = String.Empty
                                End If
                            Catch ex As Exception
                                returnString = CStr(oCF.GetValue(ContactList.Item(0)))
                            End Try
                    End Select
                Else
                    returnString = EmptyReturnString
                End If
            Catch ex As Exception
                ' Any error in the lookup or formatting becomes its message text, which is
                ' returned as the merged value instead of stopping the merge.
                returnString = ex.Message
            End Try

            'here we have built up the first row
            'now track back to the column heading
            Dim exitFlag As Boolean = True
            ' The three searches below each stop at the first field, in document order, whose
            ' displayed result matches exactly; each later search runs only if the earlier ones
            ' found nothing.
            Dim firstCellFound As Boolean = False

            ' First, match the text the field currently shows, as passed in by the caller.
            For Each f As Word.Field In oWord.ActiveDocument.Fields
                If CurrentFieldValue = f.Result.Text Then
                    f.Select()
                    firstCellFound = True
                    Exit For
                End If
            Next

            If firstCellFound = False Then
                For Each f As Word.Field In oWord.ActiveDocument.Fields
                    ' Next, try the bare placeholder built from the field name; for example,
                    ' FieldName "Name" gives "CHILD_LI:Name".
                    If "CHILD_LI:" & FieldName = f.Result.Text Then
                        f.Select()
                        firstCellFound = True
                        Exit For
                    End If
                Next
            End If

            If firstCellFound = False Then
                For Each f As Word.Field In oWord.ActiveDocument.Fields
                    ' Last, try the same placeholder wrapped in angle brackets.
                    If "<CHILD_LI:" & FieldName & ">" = f.Result.Text Then
                        f.Select()
                        firstCellFound = True
                        Exit For
                    End If
                Next
            End If

            ' If no field matched, no rows are inserted or filled, and only the first contact's
            ' value is returned.
            If firstCellFound Then

                ' Find.Execute with no arguments runs the selection's current Find settings; the
                ' cell position is read from the selection afterwards.
                oWord.Selection.Find.Execute()
                'We now have the row with the control field in it. Any values above this will be the field headings
                Dim currentColumn As Integer = oWord.Selection.Information(Word.WdInformation.wdStartOfRangeColumnNumber)
                Dim fieldRow As Integer = oWord.Selection.Information(Word.WdInformation.wdStartOfRangeRowNumber)
                ' Counts the contacts processed so far; 0 marks the first contact, whose value is
                ' returned rather than written because it belongs in the field's own cell.
                Dim currentRow As Integer = 0
                Dim thisRowValue As String = String.Empty
                'if autoexpand is enabled then insert a row for each further child in this list.
                For Each Child As Contact In ContactList

                    ' With auto-expansion, one row is inserted below the selection for every
                    ' contact after the first, so three contacts add two rows. Without it, the
                    ' rows below the field must already exist, or the Cell call fails.
                    If AutoExpandWordTable = True Then
                        If Not currentRow = 0 Then
                            oWord.Selection.InsertRowsBelow(1)
                        End If
                    End If

                    'here we have the loop for each child ..
                    'lets build up the line for the second row/first row 
                    Try
                        If oCF IsNot Nothing Then
                            Select Case oCF.ACTFieldType
                                Case FieldDataType.RTF
                                    Try
                                        ' Here each RichTextBox used for conversion is disposed by
                                        ' Using as soon as its text is produced, since this block
                                        ' runs once per contact.
                                        Using RtfBox As New RichTextBox
                                            thisRowValue = RTF.ConvertRTFtoTXT(CStr(oCF.GetValue(Child)), RtfBox)
                                        End Using
                                        If thisRowValue.ToUpper.StartsWith("{\RTF1") = True Then
                                            Using RtfBox As New RichTextBox
                                                thisRowValue = RTF.ConvertRTFtoTXT(thisRowValue, RtfBox)
                                            End Using
                                        ElseIf thisRowValue.ToUpper.StartsWith("<SPAN ") = True Then
                                            thisRowValue = RTF.ConvertHtmlToPlainText(thisRowValue)
                                        ElseIf thisRowValue.ToUpper.StartsWith("<!DOCTYPE ") = True Then
                                            thisRowValue = RTF.ConvertHtmlToPlainText(thisRowValue)
                                        ElseIf thisRowValue.ToUpper.StartsWith("<P ") = True Then
                                            thisRowValue = RTF.ConvertHtmlToPlainText(thisRowValue)
                                        ElseIf thisRowValue.ToUpper.StartsWith("<A ") = True Then
                                            thisRowValue = RTF.ConvertHtmlToPlainText(thisRowValue)
                                        End If
                                    Catch ex As Exception
                                        thisRowValue = EmptyReturnString
                                    End Try
                                Case FieldDataType.RelationshipField
                                    Try
                                        thisRowValue = CStr(oCF.GetValue(Child))
                                    Catch ex As Exception
                                        thisRowValue = EmptyReturnString
                                    End Try
                                Case FieldDataType.AnnualEvent
                                    Dim DateFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                                    If DateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                        DateFormat = "{0:d}"
                                    End If
                                    thisRowValue = String.Format(DateFormat, oCF.GetValue(Child))
                                Case FieldDataType.Currency
                                    Dim DateFormat As String = Preferences.GetValue("FieldDataType.Currency")
                                    If DateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                        DateFormat = "{0:c}"
                                    End If
                                    thisRowValue = String.Format(DateFormat, oCF.GetValue(Child))
                                Case FieldDataType.Date
                                    Dim DateFormat As String = Preferences.GetValue("FieldDataType.Date")
                                    If DateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                        DateFormat = "{0:d}"
                                    End If
                                    thisRowValue = String.Format(DateFormat, oCF.GetValue(Child))
                                Case FieldDataType.DateTime
                                    Dim DateFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                                    If DateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                        DateFormat = "{0:G}"
                                    End If
                                    thisRowValue = String.Format(DateFormat, oCF.GetValue(Child))
                                Case FieldDataType.Time
                                    Dim DateFormat As String = Preferences.GetValue("FieldDataType.Time")
                                    If DateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                        DateFormat = "{0:t}"
                                    End If
                                    thisRowValue = String.Format(DateFormat, oCF.GetValue(Child))
                                Case FieldDataType.Decimal
                                    Dim DateFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                                    If DateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                        DateFormat = "{0:n}"
                                    End If
                                    thisRowValue = String.Format(DateFormat, oCF.GetValue(Child))
                                Case FieldDataType.Number
                                    Dim DateFormat As String = Preferences.GetValue("FieldDataType.Number")
                                    If DateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                        DateFormat = "{0:n0}"
                                    End If
                                    thisRowValue = String.Format(DateFormat, oCF.GetValue(Child))
                                Case FieldDataType.Boolean
                                    Try
                                        Dim YesNoFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                        If YesNoFormat = String.Empty Then
                                            Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                            YesNoFormat = "TRUE:FALSE"
                                        End If
                                        If oCF.GetValue(Child) = True Then
                                            thisRowValue = YesNoFormat.Substring(0, YesNoFormat.IndexOf(":"))
                                        Else
                                            thisRowValue = YesNoFormat.Substring(YesNoFormat.IndexOf(":") + 1)
                                        End If
                                    Catch ex As Exception
                                        thisRowValue = oCF.GetValue(Child).ToString
                                    End Try
                                Case Else
                                    Try
                                        If oCF.GetValue(Child) IsNot Nothing Then
                                            thisRowValue = oCF.GetValue(Child).ToString
                                        Else
                                            thisRowValue = String.Empty
                                        End If
                                    Catch ex As Exception
                                        thisRowValue = CStr(oCF.GetValue(Child))
                                    End Try

                            End Select

                        Else
                            ' Without a descriptor, every further row receives the same
                            ' EmptyReturnString text.
                            thisRowValue = EmptyReturnString
                        End If
                    Catch ex As Exception
                        ' A failure for one contact writes its error message into that contact's
                        ' cell, and the loop goes on to the next contact.
                        thisRowValue = ex.Message
                    End Try
                    'here we have the second row to be added to the table
                    If Not currentRow = 0 Then
                        ' Rows count from the field's own row, so further contacts go to the rows
                        ' below it. For example, with the field in row 2 the third contact
                        ' (currentRow 2) goes to row 4 of the first table in the selection.
                        oWord.Selection.Tables(1).Cell(fieldRow + currentRow, currentColumn).Range.Text = thisRowValue
                    End If

                    ' Incremented after the write, so on the first pass both the row insert and
                    ' the cell write are skipped.
                    currentRow = currentRow + 1
                Next

            End If

            ' Only values built above are replaced by EmptyReturnString when empty; the early
            ' returns for a missing or empty list bypass this and return an empty string.
            If returnString = String.Empty Then returnString = EmptyReturnString
            Return returnString
        Catch ex As Exception
            ' Errors that escape the inner handlers, such as a failed Word table access, are
            ' passed on to the caller.
            Throw ex
        End Try
    End Function

#End Region
#End Region

End Class
