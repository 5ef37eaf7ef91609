' Fills one column of a Word table with one field taken from every child custom sub-entity of the
' current record, and returns the first child's formatted value. The method first picks the child
' table from the prefix of the property name, loads and sorts the child records for whichever host
' record type is active, and formats values by field type using format strings kept in the
' preferences. It then finds the placeholder field in the active Word document, reads its row and
' column, and writes the remaining children into the rows below it. It reads the partial class's
' host state (HostFramework, HostTableName, the Current* records and Entity) and leaves the
' manager and child list it loads in EntityListChildManager and EntityListChild.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Delegates
Imports Act.Framework.Events
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Users
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Act.Shared.Collections
Imports System.ComponentModel

Partial Public Class MergeDocuments

#Region "Variables"
#End Region

#Region "Child Line Items"

    ''' <summary>
    ''' PropertyName takes the form "table.field", for example "CUST_LineItems.Quantity".
    ''' CurrentFieldValue is the placeholder text searched for first. When AutoExpandWordTable is
    ''' False, rows must already exist under the placeholder, because cells are addressed by row
    ''' number and no rows are added.
    ''' </summary>
    Private Function MergeWordVariableChildLineItems(ByVal oWord As Object, ByVal PropertyName As String, ByVal AutoExpandWordTable As Boolean, ByVal CurrentFieldValue As String, ByVal Preferences As PreferencesDataSet) As String
        Try
            Dim ChildTableName As String = String.Empty

            ' Only the text before the first dot names the table, with every "CUST_" removed, so
            ' "CUST_LineItems.Quantity" gives "LineItems". Without a dot, the name stays at its
            ' initial value.
            If PropertyName.IndexOf(".") <> -1 Then
                ChildTableName = PropertyName.Substring(0, PropertyName.IndexOf(".")).Replace("CUST_", "")
            End If

            EntityListChildManager = CustomSubEntity.GetEntityManager(HostFramework, ChildTableName)
            ' An unknown child table produces no text, and the Word document is left untouched.
            If EntityListChildManager Is Nothing Then Return String.Empty

            Dim SortBy(0) As SortCriteria
            Dim SortFieldDescriptor As CustomEntityFieldDescriptor = Nothing
            ' Children are ordered by a "Print Order" field when the table has one, and otherwise
            ' by "Edit Date". Both are sorted ascending, so the first child (the one whose value
            ' is returned) is the lowest print order or the oldest edit.
            SortFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Print Order", EntityListChildManager)
            If SortFieldDescriptor Is Nothing Then
                SortFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Edit Date", EntityListChildManager)
            End If
            SortBy = New SortCriteria() {New SortCriteria(SortFieldDescriptor, ListSortDirection.Ascending)}

            ' The children are fetched for the record type that is hosting the merge. A host type
            ' not listed here leaves EntityListChild holding whatever value it already had.
            Select Case HostTableName
                Case ACTTableName.Contact
                    EntityListChild = EntityListChildManager.GetCustomSubEntities(CurrentContact, SortBy)
                Case ACTTableName.Company
                    EntityListChild = EntityListChildManager.GetCustomSubEntities(CurrentCompany, SortBy)
                Case ACTTableName.Group
                    EntityListChild = EntityListChildManager.GetCustomSubEntities(CurrentGroup, SortBy)
                Case ACTTableName.Opportunity
                    EntityListChild = EntityListChildManager.GetCustomSubEntities(CurrentOpportunity, SortBy)
                Case ACTTableName.CustomSubEntity
                    ' A sub-entity host looks up its own children by its ID first.
                    EntityListChild = CustomSubEntity.GetChildSubEntityList(HostFramework, EntityListChildManager, Entity.ID, SortBy)
                    ' If the sub-entity has no children, the child records of the current contact
                    ' are used instead.
                    If EntityListChild.Count = 0 Then
                        EntityListChild = EntityListChildManager.GetCustomSubEntities(CurrentContact, SortBy)
                    End If
            End Select

            If EntityListChild Is Nothing Then Return String.Empty

            Dim ReturnValue As String = String.Empty
            Dim FieldDescriptor As CustomEntityFieldDescriptor = Nothing

            ' An empty child list gives an empty result, which becomes EmptyReturnString at the
            ' end, and the row loop below does nothing.
            If EntityListChild.Count = 0 Then
                ReturnValue = ""
            Else
                Try
                    ' The full "table.field" string is resolved to a field descriptor. If no
                    ' descriptor matches, every cell and the returned value become
                    ' EmptyReturnString.
                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(PropertyName, EntityListChildManager)
                    If FieldDescriptor IsNot Nothing Then
                        ' Only the first child is formatted here. This block and the one inside
                        ' the row loop use the same rules for each type, so any change must be
                        ' made in both.
                        Select Case FieldDescriptor.ACTFieldType
                            Case FieldDataType.Memo
                                Try
                                    ' Memo fields hold RTF, which a RichTextBox converts to plain
                                    ' text. If conversion fails, the value becomes
                                    ' EmptyReturnString.
                                    ReturnValue = RTF.ConvertRTFtoTXT(CStr(FieldDescriptor.GetValue(EntityListChild(0))), New System.Windows.Forms.RichTextBox())
                                Catch ex As Exception
                                    ReturnValue = EmptyReturnString
                                End Try
                            Case FieldDataType.URL
                                Try
                                    ReturnValue = CStr(FieldDescriptor.GetValue(EntityListChild(0)))
                                Catch ex As Exception
                                    ReturnValue = EmptyReturnString
                                End Try
                            Case FieldDataType.AnnualEvent
                                ' Each date and number type reads its composite format from the
                                ' preferences. When the preference is empty, the default is saved
                                ' back, so later merges and later rows find it already set.
                                Dim AnnualEventFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                                If AnnualEventFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                    AnnualEventFormat = "{0:d}"
                                End If
                                ' The stored format is a composite string such as "{0:d}", so the
                                ' raw field value is passed as argument zero.
                                ReturnValue = String.Format(AnnualEventFormat, FieldDescriptor.GetValue(EntityListChild(0)))
                            Case FieldDataType.Currency
                                Dim CurrencyFormat As String = Preferences.GetValue("FieldDataType.Currency")
                                If CurrencyFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                    CurrencyFormat = "{0:c}"
                                End If
                                ReturnValue = String.Format(CurrencyFormat, FieldDescriptor.GetValue(EntityListChild(0)))
                            Case FieldDataType.Date
                                Dim DateFormat As String = Preferences.GetValue("FieldDataType.Date")
                                If DateFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                    DateFormat = "{0:d}"
                                End If
                                ReturnValue = String.Format(DateFormat, FieldDescriptor.GetValue(EntityListChild(0)))
                            Case FieldDataType.DateTime
                                Dim DateTimeFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                                If DateTimeFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                    DateTimeFormat = "{0:G}"
                                End If
                                ReturnValue = String.Format(DateTimeFormat, FieldDescriptor.GetValue(EntityListChild(0)))
                            Case FieldDataType.Time
                                Dim TimeFormat As String = Preferences.GetValue("FieldDataType.Time")
                                If TimeFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                    TimeFormat = "{0:t}"
                                End If
                                ReturnValue = String.Format(TimeFormat, FieldDescriptor.GetValue(EntityListChild(0)))
                            Case FieldDataType.Decimal
                                Dim DecimalFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                                If DecimalFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                    DecimalFormat = "{0:n}"
                                End If
                                ReturnValue = String.Format(DecimalFormat, FieldDescriptor.GetValue(EntityListChild(0)))
                            Case FieldDataType.Number
                                Dim NumberFormat As String = Preferences.GetValue("FieldDataType.Number")
                                If NumberFormat = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                    NumberFormat = "{0:n0}"
                                End If
                                ReturnValue = String.Format(NumberFormat, FieldDescriptor.GetValue(EntityListChild(0)))
                            Case FieldDataType.YesNo
                                Try
                                    ' The Yes/No preference holds the true text and the false text
                                    ' separated by a colon. With "Yes:No", True gives "Yes" and
                                    ' False gives "No".
                                    Dim YesNoFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                    If YesNoFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                        YesNoFormat = "TRUE:FALSE"
                                    End If
                                    If FieldDescriptor.GetValue(EntityListChild(0)) = True Then
                                        ReturnValue = YesNoFormat.Substring(0, YesNoFormat.IndexOf(":"))
                                    Else
                                        ReturnValue = YesNoFormat.Substring(YesNoFormat.IndexOf(":") + 1)
                                    End If
                                Catch ex As Exception
                                    ' If the format cannot be split this way, or the value cannot
                                    ' be compared with True, the raw value's own text is used.
                                    ReturnValue = FieldDescriptor.GetValue(EntityListChild(0)).ToString()
                                End Try
                            Case Else
                                Try
                                    ' Any other type uses the value's ToString(). If that throws,
                                    ' for example because the value is Nothing, the code falls
                                    ' back to CStr.
                                    ReturnValue = FieldDescriptor.GetValue(EntityListChild(0)).ToString()
                                Catch ex As Exception
                                    ReturnValue = CStr(FieldDescriptor.GetValue(EntityListChild(0)))
                                End Try
                        End Select
                    Else
                        ReturnValue = EmptyReturnString
                    End If
                Catch ex As Exception
                    ' If descriptor lookup or formatting fails, the exception message becomes the
                    ' returned text and is not thrown.
                    ReturnValue = ex.Message
                End Try
            End If

            ' The placeholder field is searched for by its displayed result text. Three spellings
            ' are tried in turn, and the first matching field in each pass is selected.
            Dim FieldFound As Boolean = False

            For Each WordField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                ' The first pass matches the exact text the caller passed in.
                If CurrentFieldValue = WordField.Result.Text Then
                    WordField.Select()
                    FieldFound = True
                    Exit For
                End If
            Next

            If Not FieldFound Then
                For Each WordField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                    ' The second pass matches the bare marker "CHILD_LI:" followed by the property
                    ' name.
                    If "CHILD_LI:" & PropertyName = WordField.Result.Text Then
                        WordField.Select()
                        FieldFound = True
                        Exit For
                    End If
                Next
            End If

            If Not FieldFound Then
                For Each WordField As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                    ' The last pass matches the same marker wrapped in angle brackets.
                    If "<CHILD_LI:" & PropertyName & ">" = WordField.Result.Text Then
                        WordField.Select()
                        FieldFound = True
                        Exit For
                    End If
                Next
            End If

            ' If no placeholder is found, no rows are written, but the first child's value is
            ' still returned.
            If FieldFound Then
                oWord.Selection.Find.Execute()
                ' The column index and the row number are read from the selection, which now sits
                ' on the placeholder. They are used together below to address cells in the
                ' selection's first table.
                Dim ColumnIndex As Integer = CInt(oWord.Selection.Information(16))
                Dim PlaceholderRow As Integer = CInt(oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdStartOfRangeRowNumber))
                Dim RowIndex As Integer = 0
                Dim CellValue As String = String.Empty

                ' RowIndex counts children from zero. Child 0 is not written to the table, because
                ' its value is the one returned; each later child goes into the row below the one
                ' before it.
                For Each ChildItem As CustomSubEntityGallanex In EntityListChild
                    ' When auto-expand is on, one new row is inserted under the selection before
                    ' each child after the first. For three children, this adds two rows.
                    If AutoExpandWordTable Then
                        If RowIndex <> 0 Then
                            oWord.Selection.InsertRowsBelow(1)
                        End If
                    End If

                    Try
                        ' FieldDescriptor was resolved from the first child. When the list is not
                        ' empty, the descriptor is applied unchanged to every child.
                        If FieldDescriptor IsNot Nothing Then
                            Select Case FieldDescriptor.ACTFieldType
                                Case FieldDataType.Memo
                                    Try
                                        ' Here each RichTextBox is created in a Using block, so
                                        ' one is disposed for every child row.
                                        Using RtfBox As New System.Windows.Forms.RichTextBox
                                            CellValue = RTF.ConvertRTFtoTXT(CStr(FieldDescriptor.GetValue(ChildItem)), RtfBox)
                                        End Using
                                    Catch ex As Exception
                                        CellValue = EmptyReturnString
                                    End Try
                                Case FieldDataType.URL
                                    Try
                                        CellValue = CStr(FieldDescriptor.GetValue(ChildItem))
                                    Catch ex As Exception
                                        CellValue = EmptyReturnString
                                    End Try
                                Case FieldDataType.AnnualEvent
                                    Dim AnnualEventFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                                    If AnnualEventFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                        AnnualEventFormat = "{0:d}"
                                    End If
                                    CellValue = String.Format(AnnualEventFormat, FieldDescriptor.GetValue(ChildItem))
                                Case FieldDataType.Currency
                                    Dim CurrencyFormat As String = Preferences.GetValue("FieldDataType.Currency")
                                    If CurrencyFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                        CurrencyFormat = "{0:c}"
                                    End If
                                    CellValue = String.Format(CurrencyFormat, FieldDescriptor.GetValue(ChildItem))
                                Case FieldDataType.Date
                                    Dim DateFormat As String = Preferences.GetValue("FieldDataType.Date")
                                    If DateFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                        DateFormat = "{0:d}"
                                    End If
                                    CellValue = String.Format(DateFormat, FieldDescriptor.GetValue(ChildItem))
                                Case FieldDataType.DateTime
                                    Dim DateTimeFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                                    If DateTimeFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                        DateTimeFormat = "{0:G}"
                                    End If
                                    CellValue = String.Format(DateTimeFormat, FieldDescriptor.GetValue(ChildItem))
                                Case FieldDataType.Time
                                    Dim TimeFormat As String = Preferences.GetValue("FieldDataType.Time")
                                    If TimeFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                        TimeFormat = "{0:t}"
                                    End If
                                    CellValue = String.Format(TimeFormat, FieldDescriptor.GetValue(ChildItem))
                                Case FieldDataType.Decimal
                                    Dim DecimalFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                                    If DecimalFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                        DecimalFormat = "{0:n}"
                                    End If
                                    CellValue = String.Format(DecimalFormat, FieldDescriptor.GetValue(ChildItem))
                                Case FieldDataType.Number
                                    Dim NumberFormat As String = Preferences.GetValue("FieldDataType.Number")
                                    If NumberFormat = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                        NumberFormat = "{0:n0}"
                                    End If
                                    CellValue = String.Format(NumberFormat, FieldDescriptor.GetValue(ChildItem))
                                Case FieldDataType.YesNo
                                    Try
                                        Dim YesNoFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                        If YesNoFormat = String.Empty Then
                                            Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                            YesNoFormat = "TRUE:FALSE"
                                        End If
                                        ' The Yes/No split here works exactly as it does for the
                                        ' returned value.
                                        If FieldDescriptor.GetValue(ChildItem) = True Then
                                            CellValue = YesNoFormat.Substring(0, YesNoFormat.IndexOf(":"))
                                        Else
                                            CellValue = YesNoFormat.Substring(YesNoFormat.IndexOf(":") + 1)
                                        End If
                                    Catch ex As Exception
                                        CellValue = FieldDescriptor.GetValue(ChildItem).ToString()
                                    End Try
                                Case Else
                                    Try
                                        CellValue = FieldDescriptor.GetValue(ChildItem).ToString()
                                    Catch ex As Exception
                                        CellValue = CStr(FieldDescriptor.GetValue(ChildItem))
                                    End Try
                            End Select
                        Else
                            ' With no descriptor, every row gets EmptyReturnString, so the rows
                            ' are still filled.
                            CellValue = EmptyReturnString
                        End If
                    Catch ex As Exception
                        ' A formatting error puts the exception message into that child's cell,
                        ' and the remaining children are still processed.
                        CellValue = ex.Message
                    End Try

                    ' Worked example: with the placeholder in row 2 and three children, child 1 is
                    ' written to row 3 and child 2 to row 4, while child 0's value is returned.
                    If RowIndex <> 0 Then
                        ' Row numbers count from the top of the selection's first table. Item
                        ' n (counting from 0) lands n rows below the placeholder's row, so item
                        ' 1 goes to the row right under the placeholder.
                        oWord.Selection.Tables(1).Cell(PlaceholderRow + RowIndex, ColumnIndex).Range.Text = CellValue
                    End If

                    ' The counter increases even when the write is skipped, so row offsets stay in
                    ' step with positions in the list.
                    RowIndex += 1
                Next
            End If

            ' An empty result, whether from an empty list or an empty field value, is replaced by
            ' EmptyReturnString.
            If ReturnValue = String.Empty Then ReturnValue = EmptyReturnString
            Return ReturnValue
        Catch ex As Exception
            ' Any error not handled above is rethrown to the caller, so a Word or entity failure
            ' stops the merge instead of returning text.
            Throw ex
        End Try
    End Function

#End Region

End Class
