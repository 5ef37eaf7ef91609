' Merges one contact field from the Act framework across a list of contacts into the active Word
' document, which is driven through late-bound automation. The function formats the first
' contact's value by the field's type and returns it for the caller to place. It then looks for a
' Word field under one of three tag forms and selects it. It writes each later contact's value
' into the cells below that field, in the same table column. Format patterns come from the
' preferences data set, and any missing pattern is stored back with a default, so that set changes
' as a side effect. Unless rows are inserted automatically, the table must already have a row for
' every contact after the first.
Imports Act.Framework

Imports Act.Framework.Database

Imports Gallanex.Common.Classes

Imports Gallanex.Common.Utilities

Imports Microsoft.Office

Partial Public Class MergeDocuments

    ''' <summary>
    ''' Returns the first contact's value, formatted by the field's type, for the merge field
    ''' itself. When a matching Word field is found, it also writes each later contact's value into
    ''' the table column that holds the field. For example, with three contacts the first is
    ''' returned and the second and third go into the two table rows below the field.
    ''' </summary>
    Private Function MergeWordVariableChildContactList(ByVal oWord As Object, _
                                                ByVal FieldName As String, _
                                                ByVal ContactList As Act.Framework.Contacts.ContactList, _
                                                ByVal AutoExpandWordTable As Boolean, _
                                                ByVal CurrentFieldValue As String, _
                                                ByVal Preferences As PreferencesDataSet) As String

        Try

            ' A missing or empty list returns String.Empty rather than EmptyReturnString, and the
            ' Word document is not touched.
            If ContactList Is Nothing Then Return String.Empty

            Dim sVariableText As String = String.Empty

            Dim FindString As Boolean = False

            Dim ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing

            If ContactList.Count = 0 Then Return String.Empty

            Try
                ' The descriptor is looked up once and reused for every contact in the table loop
                ' below. If no descriptor is found, both the returned value and every written cell
                ' become EmptyReturnString.
                ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)

                If Not ContactFieldDescriptor Is Nothing Then

                    Select Case ContactFieldDescriptor.ACTFieldType
                        Case Act.Framework.MutableEntities.ACTFieldType.actRTFText
                            Try
                                ' Rich text from the first contact is turned into plain text
                                ' through a RichTextBox. Any conversion failure gives
                                ' EmptyReturnString rather than raw RTF markup.
                                sVariableText = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(ContactFieldDescriptor.GetValue(ContactList(0)), New System.Windows.Forms.RichTextBox)
                            Catch ex As Exception
                                sVariableText = EmptyReturnString
                            End Try
                        Case Act.Framework.MutableEntities.ACTFieldType.actHTMLText
                            Try
                                sVariableText = ContactFieldDescriptor.GetValue(ContactList(0))
                            Catch ex As Exception
                                sVariableText = EmptyReturnString
                            End Try
                        Case Act.Framework.MutableEntities.ACTFieldType.actAnnualEvent
                            ' Each typed case reads a composite format string from Preferences.
                            ' When the key is empty, the default is written back, so later calls
                            ' and the per-contact loop below read the stored value. A stored
                            ' pattern needs a {0} placeholder, because String.Format with a plain
                            ' pattern such as d returns that text unchanged for every contact.
                            Dim sFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                            If sFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                sFormat = "{0:d}"
                            End If
                            ' With the default {0:d}, an annual event prints as a short date in
                            ' the current culture.
                            sVariableText = String.Format(sFormat, ContactFieldDescriptor.GetValue(ContactList(0)))
                        Case Act.Framework.MutableEntities.ACTFieldType.actCurrency
                            Dim sFormat As String = Preferences.GetValue("FieldDataType.Currency")
                            If sFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                sFormat = "{0:c}"
                            End If
                            ' The default {0:c} adds the current culture's currency symbol and
                            ' decimals.
                            sVariableText = String.Format(sFormat, ContactFieldDescriptor.GetValue(ContactList(0)))
                        Case Act.Framework.MutableEntities.ACTFieldType.actDate
                            Dim sFormat As String = Preferences.GetValue("FieldDataType.Date")
                            If sFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                sFormat = "{0:d}"
                            End If
                            sVariableText = String.Format(sFormat, ContactFieldDescriptor.GetValue(ContactList(0)))
                        Case Act.Framework.MutableEntities.ACTFieldType.actTimeDate
                            Dim sFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                            If sFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                sFormat = "{0:G}"
                            End If
                            ' The default {0:G} gives the general date and long time, so both
                            ' parts of a time-date value appear.
                            sVariableText = String.Format(sFormat, ContactFieldDescriptor.GetValue(ContactList(0)))
                        Case Act.Framework.MutableEntities.ACTFieldType.actTime
                            Dim sFormat As String = Preferences.GetValue("FieldDataType.Time")
                            If sFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                sFormat = "{0:t}"
                            End If
                            sVariableText = String.Format(sFormat, ContactFieldDescriptor.GetValue(ContactList(0)))
                        Case Act.Framework.MutableEntities.ACTFieldType.actDecimal
                            Dim sFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                            If sFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                sFormat = "{0:n}"
                            End If
                            sVariableText = String.Format(sFormat, ContactFieldDescriptor.GetValue(ContactList(0)))
                        Case Act.Framework.MutableEntities.ACTFieldType.actNumber
                            Dim sFormat As String = Preferences.GetValue("FieldDataType.Number")
                            If sFormat = String.Empty Then
                                Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                sFormat = "{0:n0}"
                            End If
                            ' The default {0:n0} groups digits and drops decimals, so 1234.5
                            ' prints as 1,235 under a culture that uses comma grouping.
                            sVariableText = String.Format(sFormat, ContactFieldDescriptor.GetValue(ContactList(0)))
                        Case Act.Framework.MutableEntities.ACTFieldType.actYesNo
                            Try
                                ' The yes/no pattern holds the true text before the first colon
                                ' and the false text after it. With Yes:No, a true value gives Yes
                                ' and a false value gives No.
                                Dim sFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                If sFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                    sFormat = "TRUE:FALSE"
                                End If
                                ' If the pattern has no colon, a true value makes Substring(0, -1)
                                ' throw. The handler below then falls back to the raw value's
                                ' text.
                                If ContactFieldDescriptor.GetValue(ContactList(0)) = True Then
                                    sVariableText = sFormat.Substring(0, sFormat.IndexOf(":"))
                                Else
                                    sVariableText = sFormat.Substring(sFormat.IndexOf(":") + 1)
                                End If
                            Catch ex As Exception
                                sVariableText = ContactFieldDescriptor.GetValue(ContactList(0)).ToString
                            End Try
                        Case Else
                            Try
                                ' ToString throws when the value is Nothing. The fallback then
                                ' assigns the raw value, which leaves Nothing, and that is later
                                ' treated as empty.
                                sVariableText = ContactFieldDescriptor.GetValue(ContactList(0)).ToString
                            Catch ex As Exception
                                sVariableText = ContactFieldDescriptor.GetValue(ContactList(0))
                            End Try
                    End Select

                Else
                    sVariableText = EmptyReturnString
                End If

            Catch ex As Exception
                ' A lookup or formatting error does not stop the merge; the exception message
                ' itself becomes the returned value.
                sVariableText = ex.Message
            End Try

            'First look for an existing contact tag and select it

            FindString = False

            ' Fields are matched on their displayed result text, and the first exact match wins.
            ' The three passes run in order, so a field already showing CurrentFieldValue takes
            ' precedence over either CHILD_LI tag form.
            For Each oField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                If CurrentFieldValue = oField.Result.Text Then
                    oField.Select()
                    FindString = True
                    Exit For
                End If
            Next

            'If the field is not found then try to find the leading tag of a full contact list

            If Not FindString Then

                For Each oField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                    ' Second pass: a field whose result is the bare tag, for example
                    ' CHILD_LI:Phone when FieldName is Phone.
                    If "CHILD_LI:" + FieldName = oField.Result.Text Then
                        oField.Select()
                        FindString = True
                        Exit For
                    End If
                Next

            End If

            'If the field is not found then try to find the leading tag of an smart tag incarnation of a contact list

            If Not FindString Then

                For Each oField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                    ' Third pass: the same tag wrapped in angle brackets, for example
                    ' <CHILD_LI:Phone>.
                    If "<CHILD_LI:" + FieldName + ">" = oField.Result.Text Then
                        oField.Select()
                        FindString = True
                        Exit For
                    End If
                Next

            End If

            'replace the variable name with the expanded variable text

            If FindString Then

                oWord.Selection.Find.Execute()

                ' Both positions are read at the start of the selected field, so columnCount holds
                ' the field's column number rather than a count. With the field at row 2, column
                ' 3, the second and third contacts go to cells (3,3) and (4,3).
                Dim columnCount As Integer = CInt(oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdStartOfRangeColumnNumber))
                Dim fieldRow As Integer = CInt(oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdStartOfRangeRowNumber))

                Dim offset As Integer = 0

                ' Holds only the current contact's formatted value; it is overwritten on each pass
                ' and is never accumulated.
                Dim noteList As String = String.Empty

                ' Every contact is formatted, including the first, but offset 0 only skips the
                ' write, because the first value is already being returned. The value is
                ' recomputed here and does not come from sVariableText.
                For Each oContact As Act.Framework.Contacts.Contact In ContactList

                    ' With auto-expand on, one row is inserted below the selection for each
                    ' contact after the first, so n contacts add n - 1 rows. With it off, the
                    ' table must already reach row fieldRow + n - 1. Otherwise the Cell call
                    ' fails, and because that call is outside the inner handler, the whole merge
                    ' ends in the rethrow below.
                    If AutoExpandWordTable Then

                        If offset <> 0 Then
                            oWord.Selection.InsertRowsBelow(1)
                        End If

                    End If

                    ' Per-contact formatting repeats the first-value rules above case by case,
                    ' including the defaults written to Preferences. Both blocks must change
                    ' together, or the field's own value and the table rows will be formatted
                    ' differently.
                    Try
                        If Not ContactFieldDescriptor Is Nothing Then

                            Select Case ContactFieldDescriptor.ACTFieldType
                                Case Act.Framework.MutableEntities.ACTFieldType.actRTFText
                                    Try
                                        ' Each contact gets its own RichTextBox for the RTF
                                        ' conversion, and Using disposes it as soon as the text is
                                        ' extracted.
                                        Using rtbConvert As New System.Windows.Forms.RichTextBox
                                            noteList = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(ContactFieldDescriptor.GetValue(oContact), rtbConvert)
                                        End Using
                                    Catch ex As Exception
                                        noteList = EmptyReturnString
                                    End Try
                                Case Act.Framework.MutableEntities.ACTFieldType.actHTMLText
                                    Try
                                        noteList = ContactFieldDescriptor.GetValue(oContact)
                                    Catch ex As Exception
                                        noteList = EmptyReturnString
                                    End Try
                                Case Act.Framework.MutableEntities.ACTFieldType.actAnnualEvent
                                    ' If the first-value block already stored a default, this read
                                    ' finds it, so the same pattern is used for every row.
                                    Dim sFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                                    If sFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                        sFormat = "{0:d}"
                                    End If
                                    noteList = String.Format(sFormat, ContactFieldDescriptor.GetValue(oContact))
                                Case Act.Framework.MutableEntities.ACTFieldType.actCurrency
                                    Dim sFormat As String = Preferences.GetValue("FieldDataType.Currency")
                                    If sFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                        sFormat = "{0:c}"
                                    End If
                                    noteList = String.Format(sFormat, ContactFieldDescriptor.GetValue(oContact))
                                Case Act.Framework.MutableEntities.ACTFieldType.actDate
                                    Dim sFormat As String = Preferences.GetValue("FieldDataType.Date")
                                    If sFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                        sFormat = "{0:d}"
                                    End If
                                    noteList = String.Format(sFormat, ContactFieldDescriptor.GetValue(oContact))
                                Case Act.Framework.MutableEntities.ACTFieldType.actTimeDate
                                    Dim sFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                                    If sFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                        sFormat = "{0:G}"
                                    End If
                                    noteList = String.Format(sFormat, ContactFieldDescriptor.GetValue(oContact))
                                Case Act.Framework.MutableEntities.ACTFieldType.actTime
                                    Dim sFormat As String = Preferences.GetValue("FieldDataType.Time")
                                    If sFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                        sFormat = "{0:t}"
                                    End If
                                    noteList = String.Format(sFormat, ContactFieldDescriptor.GetValue(oContact))
                                Case Act.Framework.MutableEntities.ACTFieldType.actDecimal
                                    Dim sFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                                    If sFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                        sFormat = "{0:n}"
                                    End If
                                    noteList = String.Format(sFormat, ContactFieldDescriptor.GetValue(oContact))
                                Case Act.Framework.MutableEntities.ACTFieldType.actNumber
                                    Dim sFormat As String = Preferences.GetValue("FieldDataType.Number")
                                    If sFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                        sFormat = "{0:n0}"
                                    End If
                                    noteList = String.Format(sFormat, ContactFieldDescriptor.GetValue(oContact))
                                Case Act.Framework.MutableEntities.ACTFieldType.actYesNo
                                    Try
                                        Dim sFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                        If sFormat = String.Empty Then
                                            Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                            sFormat = "TRUE:FALSE"
                                        End If
                                        ' The same colon split as the first value: text before the
                                        ' colon for true, text after it for false.
                                        If ContactFieldDescriptor.GetValue(oContact) = True Then
                                            noteList = sFormat.Substring(0, sFormat.IndexOf(":"))
                                        Else
                                            noteList = sFormat.Substring(sFormat.IndexOf(":") + 1)
                                        End If
                                    Catch ex As Exception
                                        noteList = ContactFieldDescriptor.GetValue(oContact).ToString
                                    End Try
                                Case Else
                                    Try
                                        noteList = ContactFieldDescriptor.GetValue(oContact).ToString
                                    Catch ex As Exception
                                        ' For a Nothing value this writes Nothing into the cell,
                                        ' which Word shows as an empty cell.
                                        noteList = ContactFieldDescriptor.GetValue(oContact)
                                    End Try

                            End Select

                        Else
                            noteList = EmptyReturnString
                        End If

                    Catch ex As Exception
                        ' A failure for one contact writes its exception message into that
                        ' contact's cell, and the loop goes on with the next contact.
                        noteList = ex.Message
                    End Try


                    If offset <> 0 Then
                        ' Tables(1) is the first table in the current selection. The row is offset
                        ' rows below the field's row, so the second contact (offset 1) goes to the
                        ' row just below the field and the third to the next. Setting
                        ' Range.Text replaces the whole content of the cell.
                        oWord.Selection.Tables(1).Cell(fieldRow + offset, columnCount).Range.Text = noteList
                    End If

                    ' The increment comes after the write, so contact k (counting from 0) always
                    ' targets row fieldRow + k.
                    offset += 1

                Next

            End If

            ' VB's = treats Nothing as equal to String.Empty, so both an empty first value and a
            ' Nothing from the fallback above become EmptyReturnString. When no field was found,
            ' this value is still returned, and no table cells are written.
            If sVariableText = String.Empty Then sVariableText = EmptyReturnString

            Return sVariableText

        Catch ex As Exception

            ' Every error that escapes the inner handlers, including Word failures during
            ' selection or cell writes, reaches the caller here. Cells written before the failure
            ' stay in the document.
            Throw ex

        End Try

    End Function

End Class
