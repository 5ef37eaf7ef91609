' Fills in the cells of the GridEX list of custom sub-entity records as each record row loads,
' then tints the row from a stored colour value. The LoadingRow handler reads the row's record
' GUID from RecordGUIDColumnKey and loads that record through ChildEntityManager, caching it for
' the rest of the row. It then picks each visible, still-empty cell's source by the upper-cased
' prefix of the column's DataMember: linked contacts, companies or groups, the custom table, the
' row's own entity, or a parent record named on the row. Picture fields become cell images, rich
' text is reduced to plain text through RTFTextBox, and other values become text. HostFramework
' must be set before rows load, and lookup errors are logged rather than raised.
Option Strict Off
Option Explicit On

Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Database
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports DevExpress.XtraRichEdit
Imports System.Runtime.CompilerServices

Imports Gallanex.Common
Imports Janus.Windows.GridEX.EditControls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSpellChecker
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Toolkit


Imports Act.Shared
Imports Janus.Windows.EditControls


Namespace CustomControls
Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable

#Region "Events"

#Region "GridEX"



    ''' <summary>
    ''' Only cells whose text is still empty are filled, so columns already supplied by the data
    ''' source keep their values. The record lookups are cached in cstParent and cstChild, so
    ''' several cells of one row share a single load.
    ''' </summary>
    Private Sub GridEX_CustomTables_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_CustomTables.LoadingRow

        ' The descriptor lookups for contact, company and group fields, and the parent entity
        ' manager, all take HostFramework, so the row is left as loaded until it is set.
        If HostFramework Is Nothing Then
            Exit Sub
        End If
        Try
            ' Only data records are filled; every other row type passes through untouched.
            If e.Row.RowType = RowType.Record Then
                If e.Row.DataRow IsNot Nothing Then
                    ' Puts the row into edit mode before any cell text, value or image is assigned
                    ' in the loop below.
                    e.Row.BeginEdit()
                    ' Both variables cache the same record, loaded from the row's GUID through
                    ' ChildEntityManager. cstParent serves the contact, company, group, own-entity
                    ' and parent branches, and cstChild serves only the custom table branch. Each
                    ' stays Nothing until a branch first needs it.
                    Dim cstParent As CustomSubEntityGallanex = Nothing
                    Dim cstChild As CustomSubEntityGallanex = Nothing
                    ' Each cell has its own Try, so an error on one cell is logged under
                    ' "FormatRow" and the loop moves on to the next cell.
                    For Each gridCell As GridEXCell In e.Row.Cells
                        Try
                            ' And evaluates both sides, and a hidden column or a cell that already
                            ' has text is skipped. The prefix tests below are tried in order and
                            ' the first match wins, so "contact name" or "CONTACT Name" always
                            ' goes to the contact branch whatever later prefixes would also match.
                            If gridCell.Column.Visible And gridCell.Text = String.Empty Then
                                If gridCell.Column.DataMember.ToUpper.StartsWith("CONTACT ") Then
                                    Try
                                        Dim contactDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                                        ' The full DataMember, prefix included, is handed to the
                                        ' lookup; a Nothing result leaves the cell empty.
                                        contactDescriptor = Contacts.GetContactFieldDescriptorByANY(gridCell.Column.DataMember, HostFramework)
                                        If contactDescriptor IsNot Nothing Then
                                            Select Case contactDescriptor.ACTFieldType
                                                Case Act.Framework.Database.FieldDataType.Picture
                                                    ' The row's GUID text must parse as a Guid. A
                                                    ' malformed value throws here, and the CONTACT catch
                                                    ' below logs it and leaves this cell empty.
                                                    If cstParent Is Nothing Then
                                                        cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstParent IsNot Nothing Then
                                                        ' Only the first linked contact supplies a picture.
                                                        ' The value is fetched twice, once for the test and
                                                        ' once for the cast.
                                                        If contactDescriptor.GetValue(cstParent.GetContacts(Nothing).Item(0)) IsNot Nothing Then
                                                            Dim bmp As Bitmap = CType(contactDescriptor.GetValue(cstParent.GetContacts(Nothing).Item(0)), Bitmap)
                                                            ' The thumbnail is sized from the column's
                                                            ' BoundImageSize height, whatever the stored
                                                            ' picture's size.
                                                            bmp = CType(Utilities.Images.CreateThumbNail(bmp, gridCell.Column.BoundImageSize.Height), Bitmap)
                                                            Dim oldImage As Image = gridCell.Image
                                                            gridCell.Image = bmp
                                                            ' The image the cell held before is disposed unless
                                                            ' it is the same object, so reloading a row does not
                                                            ' keep the old bitmap's GDI resources until
                                                            ' collection.
                                                            If oldImage IsNot Nothing AndAlso oldImage IsNot bmp Then oldImage.Dispose()
                                                            ' Both settings apply to the whole column, not just
                                                            ' this cell, so a picture found in any one row turns
                                                            ' the column's buttons on for every row.
                                                            gridCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Always
                                                            gridCell.Column.ButtonDisplayMode = CellButtonDisplayMode.ShowOnMouseOver
                                                        End If
                                                    End If
                                                Case Act.Framework.Database.FieldDataType.RichText
                                                    If cstParent Is Nothing Then
                                                        cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstParent IsNot Nothing Then
                                                        If contactDescriptor.GetValue(cstParent.GetContacts(Nothing).Item(0)) IsNot Nothing Then
                                                            ' As in the picture case, only the first linked
                                                            ' contact is used; its stored rich text is rendered
                                                            ' to plain text through the RTFTextBox control.
                                                            gridCell.Text = RTF.ConvertRTFtoTXT(CStr(contactDescriptor.GetValue(cstParent.GetContacts(Nothing).Item(0))), RTFTextBox)
                                                        End If
                                                    End If
                                                Case Else
                                                    If cstParent Is Nothing Then
                                                        cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstParent IsNot Nothing Then
                                                        Dim concatValue As String = String.Empty
                                                        ' If a lookup fails partway through the linked
                                                        ' contacts, the error is passed on and logged, and
                                                        ' the cell is not written.
                                                        Try
                                                            ' Values from every linked contact are joined with
                                                            ' ", " in the order GetContacts returns them.
                                                            For Each contactRecord As Act.Framework.Contacts.Contact In cstParent.GetContacts(Nothing)
                                                                ' An empty string and a missing value both give
                                                                ' a blank entry. A missing value adds an
                                                                ' empty entry only after something has been written.
                                                                ' For example, "A", missing, "C" gives "A, , C", but
                                                                ' missing, "B", "C" gives "B, C" because leading
                                                                ' blanks are dropped.
                                                                If contactDescriptor.GetValue(contactRecord) IsNot Nothing Then
                                                                    ' With Option Strict Off, the Object result of IIf
                                                                    ' is concatenated with the value's text. IIf
                                                                    ' evaluates both branches, so concatValue & ", " is
                                                                    ' built even when it is discarded.
                                                                    concatValue = IIf(concatValue = String.Empty, "", concatValue & ", ") & contactDescriptor.GetValue(contactRecord).ToString
                                                                Else
                                                                    concatValue = IIf(concatValue = String.Empty, "", concatValue & ", ") & String.Empty
                                                                End If
                                                            Next
                                                        Catch ex As Exception
                                                            Throw
                                                        End Try
                                                        ' An empty result, for example when no contacts are
                                                        ' linked, still writes an empty string to the cell.
                                                        gridCell.Text = concatValue
                                                    End If
                                            End Select
                                        End If
                                    Catch ex As Exception
                                        ' A failure anywhere in the contact branch, including one
                                        ' rethrown from the join above, is logged under its own
                                        ' label and affects only this cell.
                                        Utilities.LogError.Write(ex, "FormatRow:Visible:CONTACT")
                                    End Try
                                ElseIf gridCell.Column.DataMember.ToUpper.StartsWith("COMPANY ") Then
                                    'ATTEMPT TO POPULATE THE COMPANY VALUE
                                    Try
                                        Dim companyDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
                                        ' Mirrors the contact branch with company fields: the full
                                        ' DataMember is looked up, and the first linked company
                                        ' supplies pictures and rich text.
                                        companyDescriptor = Companies.GetCompanyFieldDescriptorByANY(gridCell.Column.DataMember, HostFramework)
                                        If companyDescriptor IsNot Nothing Then
                                            Select Case companyDescriptor.ACTFieldType
                                                Case Act.Framework.Database.FieldDataType.Picture
                                                    If cstParent Is Nothing Then
                                                        cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstParent IsNot Nothing Then
                                                        If companyDescriptor.GetValue(cstParent.GetCompanies(Nothing).Item(0)) IsNot Nothing Then
                                                            Dim bmp As Bitmap = CType(companyDescriptor.GetValue(cstParent.GetCompanies(Nothing).Item(0)), Bitmap)
                                                            bmp = CType(Utilities.Images.CreateThumbNail(bmp, gridCell.Column.BoundImageSize.Height), Bitmap)
                                                            gridCell.Image = bmp
                                                            gridCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Always
                                                            gridCell.Column.ButtonDisplayMode = CellButtonDisplayMode.ShowOnMouseOver
                                                        End If
                                                    End If
                                                Case Act.Framework.Database.FieldDataType.RichText
                                                    If cstParent Is Nothing Then
                                                        cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstParent IsNot Nothing Then
                                                        If companyDescriptor.GetValue(cstParent.GetCompanies(Nothing).Item(0)) IsNot Nothing Then
                                                            ' Rich text comes from the first linked company only
                                                            ' and is flattened through RTFTextBox.
                                                            gridCell.Text = RTF.ConvertRTFtoTXT(CStr(companyDescriptor.GetValue(cstParent.GetCompanies(Nothing).Item(0))), RTFTextBox)
                                                        End If
                                                    End If
                                                Case Else
                                                    If cstParent Is Nothing Then
                                                        cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstParent IsNot Nothing Then
                                                        Dim concatValue As String = String.Empty
                                                        Try
                                                            ' Company values are joined with ", " by the same
                                                            ' rule as the contacts. An error partway through the
                                                            ' list is rethrown to the COMPANY catch, which logs
                                                            ' it and leaves the cell unwritten.
                                                            For Each companyRecord As Act.Framework.Companies.Company In cstParent.GetCompanies(Nothing)
                                                                If companyDescriptor.GetValue(companyRecord) IsNot Nothing Then
                                                                    concatValue = IIf(concatValue = String.Empty, "", concatValue & ", ") & companyDescriptor.GetValue(companyRecord).ToString
                                                                Else
                                                                    concatValue = IIf(concatValue = String.Empty, "", concatValue & ", ") & String.Empty
                                                                End If
                                                            Next
                                                        Catch ex As Exception
                                                            Throw
                                                        End Try
                                                        gridCell.Text = concatValue
                                                    End If
                                            End Select
                                        End If
                                    Catch ex As Exception
                                        Utilities.LogError.Write(ex, "FormatRow:Visible:COMPANY")
                                    End Try
                                ElseIf gridCell.Column.DataMember.ToUpper.StartsWith("GROUP ") Then
                                    Try
                                        Dim groupsFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Nothing
                                        ' The same pattern again for groups: pictures and rich
                                        ' text come from the first linked group, and other types
                                        ' are joined across all linked groups.
                                        groupsFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(gridCell.Column.DataMember, HostFramework)
                                        If groupsFieldDescriptor IsNot Nothing Then
                                            Select Case groupsFieldDescriptor.ACTFieldType
                                                Case Act.Framework.Database.FieldDataType.Picture
                                                    If cstParent Is Nothing Then
                                                        cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstParent IsNot Nothing Then
                                                        If groupsFieldDescriptor.GetValue(cstParent.GetGroups(Nothing).Item(0)) IsNot Nothing Then
                                                            Dim bmp As Bitmap = CType(groupsFieldDescriptor.GetValue(cstParent.GetGroups(Nothing).Item(0)), Bitmap)
                                                            ' The group picture is thumbnailed by the column's
                                                            ' bound image height, as for contacts and companies.
                                                            bmp = CType(Utilities.Images.CreateThumbNail(bmp, gridCell.Column.BoundImageSize.Height), Bitmap)
                                                            gridCell.Image = bmp
                                                            gridCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Always
                                                            gridCell.Column.ButtonDisplayMode = CellButtonDisplayMode.ShowOnMouseOver
                                                        End If
                                                    End If
                                                Case Act.Framework.Database.FieldDataType.RichText
                                                    If cstParent Is Nothing Then
                                                        cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstParent IsNot Nothing Then
                                                        If groupsFieldDescriptor.GetValue(cstParent.GetGroups(Nothing).Item(0)) IsNot Nothing Then
                                                            gridCell.Text = RTF.ConvertRTFtoTXT(CStr(groupsFieldDescriptor.GetValue(cstParent.GetGroups(Nothing).Item(0))), RTFTextBox)
                                                        End If
                                                    End If
                                                Case Else
                                                    If cstParent Is Nothing Then
                                                        cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstParent IsNot Nothing Then
                                                        Dim concatValue As String = String.Empty
                                                        Try
                                                            ' Joined as above: for example, group values "East",
                                                            ' missing, "West" give "East, , West".
                                                            For Each groupRecord As Act.Framework.Groups.Group In cstParent.GetGroups(Nothing)
                                                                If groupsFieldDescriptor.GetValue(groupRecord) IsNot Nothing Then
                                                                    concatValue = IIf(concatValue = String.Empty, "", concatValue & ", ") & groupsFieldDescriptor.GetValue(groupRecord).ToString
                                                                Else
                                                                    concatValue = IIf(concatValue = String.Empty, "", concatValue & ", ") & String.Empty
                                                                End If
                                                            Next
                                                        Catch ex As Exception
                                                            Throw
                                                        End Try
                                                        gridCell.Text = concatValue
                                                    End If
                                            End Select
                                        End If
                                    Catch ex As Exception
                                        ' Group failures are logged under their own label and
                                        ' leave only this cell empty.
                                        Utilities.LogError.Write(ex, "FormatRow:Visible:GROUP")
                                    End Try
                                ElseIf gridCell.Column.DataMember.ToUpper.StartsWith(ACTCustomTable & " ") Then
                                    If gridCell.Text = String.Empty Then
                                        ' This branch has no Try of its own, so its errors fall to
                                        ' the per-cell catch and are logged as "FormatRow".
                                        If cstChild Is Nothing Then
                                            cstChild = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                        End If
                                        ' The prefix is dropped by cutting after the first space,
                                        ' so "TABLE Due Date" yields "Due Date", which is resolved
                                        ' by ANY string against the row's own entity manager. The
                                        ' prefix test required a trailing space, so IndexOf cannot
                                        ' return -1 here.
                                        Dim fieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(gridCell.Column.DataMember.Substring(gridCell.Column.DataMember.IndexOf(" ") + 1), ChildEntityManager)
                                        If fieldDescriptor IsNot Nothing Then
                                            Select Case fieldDescriptor.ACTFieldType
                                                Case Act.Framework.Database.FieldDataType.Picture
                                                    If cstChild Is Nothing Then
                                                        cstChild = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstChild IsNot Nothing Then
                                                        If fieldDescriptor.GetValue(cstChild) IsNot Nothing Then
                                                            ' New Bitmap(Image, Size) stretches the stored
                                                            ' picture to exactly BoundImageSize, so its aspect
                                                            ' ratio is not kept. The linked-record pictures
                                                            ' above are instead given only a height.
                                                            gridCell.Image = New Bitmap(CType(fieldDescriptor.GetValue(cstChild), Image), gridCell.Column.BoundImageSize)
                                                            gridCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Always
                                                            gridCell.Column.ButtonDisplayMode = CellButtonDisplayMode.ShowOnMouseOver
                                                        End If
                                                    End If
                                                Case Act.Framework.Database.FieldDataType.RichText
                                                    If cstChild Is Nothing Then
                                                        cstChild = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstChild IsNot Nothing Then
                                                        If fieldDescriptor.GetValue(cstChild) IsNot Nothing Then
                                                            ' Rich text from the custom table field is flattened
                                                            ' to plain text through RTFTextBox, as for the
                                                            ' linked records.
                                                            gridCell.Text = RTF.ConvertRTFtoTXT(CStr(fieldDescriptor.GetValue(cstChild)), RTFTextBox)
                                                        End If
                                                    End If
                                                Case Else
                                                    If cstChild Is Nothing Then
                                                        cstChild = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                    End If
                                                    If cstChild IsNot Nothing Then
                                                        If fieldDescriptor.GetValue(cstChild) IsNot Nothing Then
                                                            ' Text gets the string form for display, while Value
                                                            ' keeps the raw field value.
                                                            gridCell.Text = CStr(fieldDescriptor.GetValue(cstChild))
                                                            gridCell.Value = fieldDescriptor.GetValue(cstChild)
                                                        End If
                                                        ' Formatting runs only when the column has a
                                                        ' FormatString and the cell text parses as a date.
                                                        ' With no value the text stays empty, IsDate fails
                                                        ' and nothing is formatted.
                                                        If Not gridCell.Column.FormatString = String.Empty AndAlso IsDate(gridCell.Text) Then
                                                            Dim s As String = gridCell.Column.FormatString
                                                            ' FormatString values starting "AGE:" select an age
                                                            ' calculation instead of a date pattern. D, M, MD,
                                                            ' Y, YM and YMD pick the AgeInterval passed to
                                                            ' CalculateAge, and every call passes the same fixed
                                                            ' date literal as its third argument.
                                                            Select Case s
                                                                Case "AGE:D"
                                                                    ' CDate reads the text back with the current
                                                                    ' culture, the same culture CStr used to write it
                                                                    ' above.
                                                                    gridCell.Text = Utilities.DateStrings.CalculateAge(CDate(gridCell.Text), Utilities.DateStrings.AgeInterval.Days, #1/1/1700#)
                                                                Case "AGE:M"
                                                                    gridCell.Text = Utilities.DateStrings.CalculateAge(CDate(gridCell.Text), Utilities.DateStrings.AgeInterval.Months, #1/1/1700#)
                                                                Case "AGE:MD"
                                                                    gridCell.Text = Utilities.DateStrings.CalculateAge(CDate(gridCell.Text), Utilities.DateStrings.AgeInterval.MonthsDays, #1/1/1700#)
                                                                Case "AGE:Y"
                                                                    gridCell.Text = Utilities.DateStrings.CalculateAge(CDate(gridCell.Text), Utilities.DateStrings.AgeInterval.Years, #1/1/1700#)
                                                                Case "AGE:YM"
                                                                    gridCell.Text = Utilities.DateStrings.CalculateAge(CDate(gridCell.Text), Utilities.DateStrings.AgeInterval.YearsMonths, #1/1/1700#)
                                                                Case "AGE:YMD"
                                                                    gridCell.Text = Utilities.DateStrings.CalculateAge(CDate(gridCell.Text), Utilities.DateStrings.AgeInterval.YearsMonthsDays, #1/1/1700#)
                                                                Case Else
                                                                    ' Any other FormatString is used as a .NET date
                                                                    ' format; for example, "dd/MM/yyyy" writes day,
                                                                    ' month and four-digit year in that order.
                                                                    gridCell.Text = Convert.ToDateTime(gridCell.Text.ToString).ToString(gridCell.Column.FormatString)
                                                            End Select
                                                        End If

                                                    End If
                                            End Select
                                        End If
                                    End If
                                ElseIf gridCell.Column.DataMember.ToUpper.StartsWith(ChildEntityManager.ManagedEntity.Name.ToUpper & " ") Then
                                    Try
                                        ' Bound columns of the own entity get their data from the
                                        ' source table, so only unbound ones are filled from the
                                        ' loaded record.
                                        If gridCell.Column.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Unbound Then

                                            ' Unlike the custom table branch, the remainder after
                                            ' the first space is resolved by alias only.
                                            Dim fieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(gridCell.Column.DataMember.Substring(gridCell.Column.DataMember.IndexOf(" ") + 1), ChildEntityManager)
                                            If fieldDescriptor IsNot Nothing Then
                                                Select Case fieldDescriptor.ACTFieldType
                                                    Case Act.Framework.Database.FieldDataType.Picture
                                                        If cstParent Is Nothing Then
                                                            cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                        End If
                                                        If cstParent IsNot Nothing Then
                                                            If fieldDescriptor.GetValue(cstParent) IsNot Nothing Then
                                                                ' Stretched to BoundImageSize, as in the custom
                                                                ' table branch.
                                                                gridCell.Image = New Bitmap(CType(fieldDescriptor.GetValue(cstParent), Image), gridCell.Column.BoundImageSize)
                                                                gridCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Always
                                                                gridCell.Column.ButtonDisplayMode = CellButtonDisplayMode.ShowOnMouseOver
                                                            End If
                                                        End If
                                                    Case Act.Framework.Database.FieldDataType.RichText
                                                        If cstParent Is Nothing Then
                                                            cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                        End If
                                                        If cstParent IsNot Nothing Then
                                                            If fieldDescriptor.GetValue(cstParent) IsNot Nothing Then
                                                                gridCell.Text = RTF.ConvertRTFtoTXT(CStr(fieldDescriptor.GetValue(cstParent)), RTFTextBox)
                                                            End If
                                                        End If
                                                    Case Else
                                                        If cstParent Is Nothing Then
                                                            cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                                        End If
                                                        If cstParent IsNot Nothing Then
                                                            gridCell.Text = CStr(fieldDescriptor.GetValue(cstParent))
                                                        End If
                                                End Select
                                            End If
                                        End If
                                    Catch ex As Exception
                                        ' Errors in this branch are logged with the UnBound label,
                                        ' and the loop continues with the next cell.
                                        Utilities.LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")
                                    End Try
                                Else
                                    'CHECK CST TO SEE IF IT CONTAINS A RELATIONSHIP COLUMN THAT MATCHES THIS COLUMNS MANAGED ENTITY
                                    ' IF TRUE GET THAT PARENT ENTITY AND CONTINUE

                                    If cstParent Is Nothing Then
                                        ' A failed lookup of the row's own record is logged,
                                        ' which leaves every remaining cell in
                                        ' this branch empty.
                                        Try

                                            cstParent = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString), ChildEntityManager)
                                        Catch ex As Exception
                                            Utilities.LogError.Write(ex, "FormatRow:Visible:PARENT")
                                        End Try
                                    End If

                                    ' The parent is found in two steps. ParentEntityID gives the
                                    ' parent record's GUID and ParentEntityName the entity whose
                                    ' manager holds it, and both are read by alias from the row's
                                    ' own record for each such cell.
                                    If cstParent IsNot Nothing Then

                                        Dim parentEntityRecordID As String = String.Empty
                                        Dim parentEntityName As String = String.Empty

                                        Dim fieldDescriptor As CustomEntityFieldDescriptor = Nothing
                                        fieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", ChildEntityManager)
                                        ' A missing ID or name leaves its string empty, which the
                                        ' test below treats as having no parent.
                                        If Not fieldDescriptor.GetValue(cstParent) Is Nothing Then
                                            parentEntityRecordID = fieldDescriptor.GetValue(cstParent).ToString
                                        End If
                                        fieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", ChildEntityManager)
                                        If Not fieldDescriptor.GetValue(cstParent) Is Nothing Then
                                            parentEntityName = CStr(fieldDescriptor.GetValue(cstParent))
                                        End If

                                        ' When either field is empty the cell is left blank and no
                                        ' lookup is attempted.
                                        If parentEntityRecordID = String.Empty Or parentEntityName = String.Empty Then

                                        Else

                                            Dim entityManger As CustomSubEntityManager(Of CustomSubEntityGallanex)
                                            ' The manager for the named entity is fetched again
                                            ' for each parent column in the row; it is not cached
                                            ' the way cstParent is.
                                            entityManger = CustomSubEntity.GetEntityManager(HostFramework, parentEntityName)

                                            Dim cst As CustomSubEntityGallanex
                                            ' ParentEntityRecordID must be GUID text. A malformed
                                            ' one throws, falls to the per-cell catch and leaves
                                            ' the cell empty.
                                            cst = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(parentEntityRecordID), entityManger)
                                            If cst IsNot Nothing Then
                                                ' Replace is case-sensitive and strips the
                                                ' upper-cased entity name followed by a space. For
                                                ' DataMember "PROJECT Budget" with parent name
                                                ' "Project", the alias looked up is "Budget", so
                                                ' only an upper-case prefix is removed.
                                                Dim fieldDescriptor2 As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(gridCell.Column.DataMember.Replace(parentEntityName.ToUpper & " ", ""), entityManger)
                                                If fieldDescriptor2 IsNot Nothing Then

                                                    Select Case fieldDescriptor2.ACTFieldType
                                                        Case Act.Framework.Database.FieldDataType.Picture
                                                            If fieldDescriptor2.GetValue(cst) IsNot Nothing Then
                                                                ' Parent pictures are stretched to the column's
                                                                ' bound image size, like the other entity pictures.
                                                                gridCell.Image = New Bitmap(CType(fieldDescriptor2.GetValue(cst), Image), gridCell.Column.BoundImageSize)
                                                                gridCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Always
                                                                gridCell.Column.ButtonDisplayMode = CellButtonDisplayMode.ShowOnMouseOver
                                                            End If
                                                        Case Act.Framework.Database.FieldDataType.RichText
                                                            If fieldDescriptor2.GetValue(cst) IsNot Nothing Then
                                                                gridCell.Text = RTF.ConvertRTFtoTXT(CStr(fieldDescriptor2.GetValue(cst)), RTFTextBox)
                                                            End If
                                                        Case Else
                                                            If fieldDescriptor2.GetValue(cst) IsNot Nothing Then
                                                                ' Text values from the parent are written as plain
                                                                ' strings; no FormatString or AGE handling is
                                                                ' applied here.
                                                                gridCell.Text = CStr(fieldDescriptor2.GetValue(cst))
                                                            End If
                                                    End Select
                                                End If
                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        Catch ex As Exception
                            ' Logs and swallows the error for this one cell so the remaining cells
                            ' and the row colour are still processed.
                            Utilities.LogError.Write(ex, "FormatRow")
                        End Try
                    Next

                    Try
                        ' The colour step runs only when the grid's table has a
                        ' ColorInListColumnKey column. Its own Try logs a colour failure under its
                        ' own label, apart from the cell errors.
                        If e.Row.Table.Columns.Item(ColorInListColumnKey) IsNot Nothing Then
                            If Not e.Row.DataRow(ColorInListColumnKey) Is System.DBNull.Value Then
                                ' The comparison is late-bound under Option Strict Off. Zero is
                                ' treated as no colour, so an ARGB value of 0, fully transparent
                                ' black, is never applied.
                                If e.Row.DataRow(ColorInListColumnKey) <> 0 Then
                                    ' The stored integer is an ARGB value; for example, -16776961
                                    ' is 0xFF0000FF, which is opaque blue.
                                    Dim fColor As Color = Color.FromArgb(CInt(e.Row.DataRow(ColorInListColumnKey)))
                                    ' A row with no style gets a new one with the colour as its
                                    ' background. A row that already has a style keeps its
                                    ' background, and the colour is applied to its text instead.
                                    If e.Row.RowStyle Is Nothing Then
                                        Dim grdFrmtStyle As New Janus.Windows.GridEX.GridEXFormatStyle
                                        grdFrmtStyle.BackColor = fColor
                                        e.Row.RowStyle = grdFrmtStyle
                                    Else
                                        e.Row.RowStyle.ForeColor = fColor
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        Utilities.LogError.Write(ex, "FormatRow:ColorInListColumnKey")
                    End Try
                End If
            End If
        Catch ex As Exception
            ' Catches anything outside the per-cell and colour handlers, such as a failure reading
            ' the row's cells, and logs it under its own label, so the exception never leaves the
            ' grid event.
            Utilities.LogError.Write(ex, "GridEX1_FormattingRow")
        End Try

    End Sub


#End Region

#End Region



End Class
End Namespace
