' Fills the visible cells of one Janus GridEX record row with values read through the Act
' framework for a single custom sub-entity item and the contacts, companies, groups,
' opportunities, notes and histories related to it. Each cell is routed by the upper-cased prefix
' of its column's DataMember. The field descriptor resolved for a column is stored in that
' column's Tag, so later rows reuse it instead of looking it up again. Related-entity lists come
' from the caller or are loaded from the sub-entity on first need, then reused by the remaining
' cells of the same row. Several related items show as one comma-joined string, images as
' thumbnails and large text as RTF converted to plain text.
Imports Gallanex.Common.Utilities
Imports dcl = Gallanex.Common.Classes
Imports Gallanex.Common.Classes
Imports Act.Framework

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' The lists and DataRows passed in may be Nothing. A list left Nothing is loaded from
    ''' CurrentSubEntityItem when the first cell of its kind needs it. Because the parameters are
    ''' ByVal, the loaded list is shared only by later cells of this same row and is fetched again
    ''' for the next row. cRow is filled in place between BeginEdit and EndEdit.
    ''' </summary>
    Private Sub PopulateGridExRow(ByRef cRow As Janus.Windows.GridEX.GridEXRow, ByVal CurrentSubEntityItem As CustomSubEntityGallanex, ByVal CurrentContactList As Act.Framework.Contacts.ContactList, ByVal CurrentCompanyList As Act.Framework.Companies.CompanyList, ByVal CurrentGroupList As Act.Framework.Groups.GroupList, ByVal CurrentOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal CurrentActivityList As Act.Framework.Activities.ActivityList, ByVal CurrentHistories As DataRow, ByVal CurrentNotes As DataRow, ByVal CurrentRelation As DataRow)
        ' Returns at once only when the sub-entity item, the contact, company, group and
        ' opportunity lists, and the history and note rows are all Nothing. If the item is Nothing
        ' but some list is passed, branches that must load a missing list from the item raise, and
        ' their errors are logged as described below.
        If CurrentSubEntityItem Is Nothing And CurrentContactList Is Nothing And CurrentCompanyList Is Nothing And CurrentGroupList Is Nothing And CurrentOpportunityList Is Nothing And CurrentHistories Is Nothing And CurrentNotes Is Nothing Then Exit Sub

        ' The CONTACT, COMPANY, GROUP, OPPORTUNITY and own-entity branches each log their own
        ' errors and let the loop go on. The NOTE, HISTORY and parent-entity branches have no Try
        ' of their own, so their errors land in the outer Catch.
        Try

            ' Only data records are filled. Group headers, totals and other row types pass through
            ' with no edit started.
            If cRow.RowType = Janus.Windows.GridEX.RowType.Record Then


                ' Every cell write below happens inside this edit. The edit is closed either after
                ' the loop or in the outer handler.
                cRow.BeginEdit()

                ' Declared outside the cell loop, so the parent entity manager and parent record,
                ' once resolved for one column of another sub entity, are reused by every later
                ' such column in this row.
                Dim ChildCustomEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Nothing
                Dim ChildCustomSubEntity As dcl.CustomSubEntityGallanex = Nothing

                ' One descriptor variable per entity kind. Each is overwritten from the column Tag
                ' for every cell of its kind, so it carries nothing from one cell to the next.
                Dim CurrentContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                Dim CurrentCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
                Dim CurrentGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Nothing
                Dim CurrentOpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                Dim CurrentActivityFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor = Nothing
                Dim CurrentCustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing

                ' Hidden columns are skipped entirely, so their cells keep whatever value they
                ' already had.
                For Each cCell As Janus.Windows.GridEX.GridEXCell In cRow.Cells
                    If cCell.Column.Visible Then
                        ' Declared inside the loop, so each cell starts with no value and an empty
                        ' joined string.
                        Dim Value As Object = Nothing
                        Dim cText As String = String.Empty

                        ' The prefix test upper-cases the DataMember, so "contact Name" and
                        ' "CONTACT Name" both land here. The three list columns below, however,
                        ' are matched with exact case.
                        If cCell.Column.DataMember.ToUpper.StartsWith("CONTACT ") Then
                            Try
                                ' These three columns show one field across every related contact
                                ' rather than a single contact's field.
                                If cCell.Column.DataMember = "CONTACT Contacts - All" Or cCell.Column.DataMember = "CONTACT Contacts - No Users" Or cCell.Column.DataMember = "CONTACT Contacts - User Only" Then
                                    Try
                                        ' On a column's first use, the descriptor for "CONTACT
                                        ' Contact" is resolved and stored in the Tag. Every later
                                        ' row finds it there and skips the lookup.
                                        If TypeOf cCell.Column.Tag Is Act.Framework.Contacts.ContactFieldDescriptor Then
                                            CurrentContactFieldDescriptor = cCell.Column.Tag
                                        Else
                                            CurrentContactFieldDescriptor = dcl.Contacts.GetContactFieldDescriptorByANY("CONTACT Contact", HostFramework)
                                            cCell.Column.Tag = CurrentContactFieldDescriptor
                                        End If
                                        If cCell.Column.DataMember = "CONTACT Contacts - All" Then
                                            If CurrentContactList Is Nothing Then
                                                ' GetContacts(Nothing) loads the contacts linked to
                                                ' the sub-entity. The result replaces the parameter,
                                                ' so later CONTACT cells in this row skip the call.
                                                CurrentContactList = CurrentSubEntityItem.GetContacts(Nothing)
                                            End If
                                            For Each cItem As Act.Framework.Contacts.Contact In CurrentContactList
                                                ' Joins with ", " and keeps empty slots for Nothing
                                                ' values after the first one. For values "Ann",
                                                ' Nothing, "Bob", cText goes "Ann", then "Ann, ",
                                                ' then "Ann, , Bob". A leading Nothing adds nothing
                                                ' because cText is still empty. cCell.Value takes
                                                ' only the first non-Nothing value, since later
                                                ' passes no longer find DBNull there.
                                                If Not CurrentContactFieldDescriptor.GetValue(cItem) Is Nothing Then
                                                    cText = IIf(cText = String.Empty, "", cText & ", ") & CurrentContactFieldDescriptor.GetValue(cItem).ToString
                                                    If cCell.Value Is DBNull.Value Then cCell.Value = CurrentContactFieldDescriptor.GetValue(cItem)
                                                Else
                                                    cText = IIf(cText = String.Empty, "", cText & ", ") & String.Empty
                                                End If
                                            Next
                                        End If

                                        ' The same join as above, limited to items whose
                                        ' ContactType is Contact.
                                        If cCell.Column.DataMember = "CONTACT Contacts - No Users" Then
                                            If TypeOf cCell.Column.Tag Is Act.Framework.Contacts.ContactFieldDescriptor Then
                                                CurrentContactFieldDescriptor = cCell.Column.Tag
                                            Else
                                                CurrentContactFieldDescriptor = dcl.Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                                                cCell.Column.Tag = CurrentContactFieldDescriptor
                                            End If
                                            If CurrentContactList Is Nothing Then
                                                CurrentContactList = CurrentSubEntityItem.GetContacts(Nothing)
                                            End If
                                            For Each cItem As Act.Framework.Contacts.Contact In CurrentContactList
                                                ' Items of any other ContactType are skipped and
                                                ' leave no empty slot in the joined text.
                                                If cItem.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                                                    If Not CurrentContactFieldDescriptor.GetValue(cItem) Is Nothing Then
                                                        cText = IIf(cText = String.Empty, "", cText & ", ") & CurrentContactFieldDescriptor.GetValue(cItem).ToString
                                                        If cCell.Value Is DBNull.Value Then cCell.Value = CurrentContactFieldDescriptor.GetValue(cItem)
                                                    Else
                                                        cText = IIf(cText = String.Empty, "", cText & ", ") & String.Empty
                                                    End If
                                                End If
                                            Next
                                        End If

                                        ' Mirror of the previous block that keeps only items whose
                                        ' ContactType is User.
                                        If cCell.Column.DataMember = "CONTACT Contacts - User Only" Then
                                            If TypeOf cCell.Column.Tag Is Act.Framework.Contacts.ContactFieldDescriptor Then
                                                CurrentContactFieldDescriptor = cCell.Column.Tag
                                            Else
                                                CurrentContactFieldDescriptor = dcl.Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                                                cCell.Column.Tag = CurrentContactFieldDescriptor
                                            End If
                                            If CurrentContactList Is Nothing Then
                                                CurrentContactList = CurrentSubEntityItem.GetContacts(Nothing)
                                            End If
                                            For Each cItem As Act.Framework.Contacts.Contact In CurrentContactList
                                                If cItem.ContactType = Act.Framework.Contacts.ContactType.User Then
                                                    If Not CurrentContactFieldDescriptor.GetValue(cItem) Is Nothing Then
                                                        cText = IIf(cText = String.Empty, "", cText & ", ") & CurrentContactFieldDescriptor.GetValue(cItem).ToString
                                                        If cCell.Value Is DBNull.Value Then cCell.Value = CurrentContactFieldDescriptor.GetValue(cItem)
                                                    Else
                                                        cText = IIf(cText = String.Empty, "", cText & ", ") & String.Empty
                                                    End If
                                                End If
                                            Next
                                        End If
                                    Catch ex As Exception
                                        '' Error Getting Field Information
                                    End Try
                                    ' Text is written even when the Try above failed part way, so
                                    ' the cell shows whatever values were joined before the error.
                                    cCell.Text = cText
                                Else

                                    ' Ordinary contact fields use only a descriptor already placed
                                    ' in the Tag; this branch never resolves a new one. A column
                                    ' whose Tag holds no ContactFieldDescriptor falls through to
                                    ' the ContactID check below.
                                    If TypeOf cCell.Column.Tag Is Act.Framework.Contacts.ContactFieldDescriptor Then
                                        CurrentContactFieldDescriptor = cCell.Column.Tag
                                        If CurrentContactList Is Nothing Then
                                            CurrentContactList = CurrentSubEntityItem.GetContacts(Nothing)
                                        End If
                                        If Not CurrentContactList Is Nothing Then
                                            ' Image and large-text fields read only the first
                                            ' contact, Item(0). If the list is empty, Item(0)
                                            ' raises and the error is logged under
                                            ' "FormatRow:Visible:CONTACT".
                                            Select Case CurrentContactFieldDescriptor.ACTFieldType
                                                Case Act.Framework.Database.FieldDataType.Image
                                                    If CurrentContactFieldDescriptor.GetValue(CurrentContactList.Item(0)) IsNot Nothing Then
                                                        ' The bitmap is reduced to a thumbnail matching the
                                                        ' column's BoundImageSize height before it is shown.
                                                        Dim bm As System.Drawing.Bitmap = CType(CurrentContactFieldDescriptor.GetValue(CurrentContactList.Item(0)), System.Drawing.Bitmap)
                                                        bm = Images.CreateThumbNail(bm, cCell.Column.BoundImageSize.Height)
                                                        cCell.Image = bm
                                                        ' ButtonStyle and ButtonDisplayMode belong to the
                                                        ' column, not the cell. One row with an image
                                                        ' therefore turns the button on for every row of
                                                        ' that column.
                                                        cCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Button
                                                        cCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                                                    End If
                                                Case Act.Framework.Database.FieldDataType.LargeText
                                                    If CurrentContactFieldDescriptor.GetValue(CurrentContactList.Item(0)) IsNot Nothing Then
                                                        ' The RTF is converted to plain text through the
                                                        ' control's RTFTextBox, and only Value receives the
                                                        ' result.
                                                        cCell.Value = RTF.ConvertRTFtoTXT(CStr(CurrentContactFieldDescriptor.GetValue(CurrentContactList.Item(0))), RTFTextBox)
                                                    End If
                                                Case Else
                                                    Try
                                                        ' With exactly one contact, the raw value is stored,
                                                        ' with Nothing turned into DBNull. With several,
                                                        ' Text and Value both end up as the joined string,
                                                        ' for example "Ann, Bob".
                                                        If CurrentContactList.Count = 1 Then
                                                            If CurrentContactFieldDescriptor.GetValue(CurrentContactList.Item(0)) Is Nothing Then
                                                                cCell.Value = DBNull.Value
                                                            Else
                                                                cCell.Value = CurrentContactFieldDescriptor.GetValue(CurrentContactList.Item(0))
                                                            End If
                                                        Else
                                                            For Each cItem As Act.Framework.Contacts.Contact In CurrentContactList
                                                                If Not CurrentContactFieldDescriptor.GetValue(cItem) Is Nothing Then
                                                                    If cCell.Value Is Nothing Then
                                                                        cCell.Value = CurrentContactFieldDescriptor.GetValue(cItem)
                                                                    End If

                                                                    If CurrentContactList.Count > 1 Then
                                                                        cText = IIf(cText = String.Empty, "", cText & ", ") & CurrentContactFieldDescriptor.GetValue(cItem).ToString
                                                                    End If
                                                                Else
                                                                    If CurrentContactList.Count > 1 Then
                                                                        cText = IIf(cText = String.Empty, "", cText & ", ") & String.Empty
                                                                    End If
                                                                End If
                                                            Next
                                                            cCell.Text = cText
                                                            ' Replaces the first single value stored during the
                                                            ' loop, so the cell's Value is the whole joined
                                                            ' text.
                                                            cCell.Value = cText
                                                        End If
                                                    Catch Ex As Exception

                                                    End Try
                                            End Select

                                        End If
                                    Else
                                        ' think that this may be a ContactID Field
                                        If CurrentContactList Is Nothing Then
                                            CurrentContactList = CurrentSubEntityItem.GetContacts(Nothing)
                                        End If
                                        If Not CurrentContactList Is Nothing Then
                                            ' Only a DataMember equal to "CONTACT CONTACTID",
                                            ' ignoring case, is filled here, and it gets the ID of
                                            ' the first related contact.
                                            If cCell.Column.DataMember.ToUpper = "CONTACT CONTACTID" Then
                                                cCell.Value = CurrentContactList.Item(0).ID
                                            End If
                                        End If
                                    End If
                                End If

                            Catch ex As Exception
                                ' Logging here keeps the loop going, so the next cell is still
                                ' filled.
                                LogError.Write(ex, "FormatRow:Visible:CONTACT")
                            End Try
                        ElseIf cCell.Column.DataMember.ToUpper.StartsWith("COMPANY ") Then

                            Try
                                ' Company columns resolve their descriptor from the full
                                ' DataMember on first use and store it in the Tag. A Nothing
                                ' result is stored too, but Nothing fails the TypeOf test, so that
                                ' lookup is repeated on every row.
                                If TypeOf cCell.Column.Tag Is Act.Framework.Companies.CompanyFieldDescriptor Then
                                    CurrentCompanyFieldDescriptor = cCell.Column.Tag
                                Else
                                    CurrentCompanyFieldDescriptor = dcl.Companies.GetCompanyFieldDescriptorByANY(cCell.Column.DataMember, HostFramework)
                                    cCell.Column.Tag = CurrentCompanyFieldDescriptor
                                End If

                                If Not CurrentCompanyFieldDescriptor Is Nothing Then
                                    ' The company list is loaded only when a sub-entity item
                                    ' exists. With no item and no list passed in, the cell is left
                                    ' as it was.
                                    If Not CurrentSubEntityItem Is Nothing Then
                                        If CurrentCompanyList Is Nothing Then
                                            CurrentCompanyList = CurrentSubEntityItem.GetCompanies(Nothing)
                                        End If
                                    End If

                                    If Not CurrentCompanyList Is Nothing Then
                                        Select Case CurrentCompanyFieldDescriptor.ACTFieldType
                                            Case Act.Framework.Database.FieldDataType.Image
                                                ' As with contacts, images and large text come from
                                                ' the first company only.
                                                If CurrentCompanyFieldDescriptor.GetValue(CurrentCompanyList.Item(0)) IsNot Nothing Then
                                                    Dim bm As System.Drawing.Bitmap = CType(CurrentCompanyFieldDescriptor.GetValue(CurrentCompanyList.Item(0)), System.Drawing.Bitmap)
                                                    bm = Images.CreateThumbNail(bm, cCell.Column.BoundImageSize.Height)
                                                    cCell.Image = bm
                                                    cCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Button
                                                    cCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                                                End If
                                            Case Act.Framework.Database.FieldDataType.LargeText
                                                If CurrentCompanyFieldDescriptor.GetValue(CurrentCompanyList.Item(0)) IsNot Nothing Then
                                                    ' For large text, both Text and Value receive the
                                                    ' converted plain text.
                                                    cCell.Text = RTF.ConvertRTFtoTXT(CStr(CurrentCompanyFieldDescriptor.GetValue(CurrentCompanyList.Item(0))), RTFTextBox)
                                                    cCell.Value = cCell.Text
                                                End If
                                            Case Else
                                                Try
                                                    ' A single company stores its raw value, which may
                                                    ' be Nothing. Several companies are joined through
                                                    ' the Value temporary in the same way as contacts,
                                                    ' and the joined string finally replaces the first
                                                    ' value kept in the cell.
                                                    If CurrentCompanyList.Count = 1 Then
                                                        cCell.Value = CurrentCompanyFieldDescriptor.GetValue(CurrentCompanyList.Item(0))
                                                    Else
                                                        For Each cItem As Act.Framework.Companies.Company In CurrentCompanyList
                                                            Value = CurrentCompanyFieldDescriptor.GetValue(cItem)
                                                            If Not Value Is Nothing Then
                                                                cText = IIf(cText = String.Empty, "", cText & ", ") & Value.ToString
                                                                If cCell.Value Is DBNull.Value Then
                                                                    cCell.Value = Value
                                                                End If
                                                            Else
                                                                cText = IIf(cText = String.Empty, "", cText & ", ") & String.Empty
                                                            End If
                                                        Next
                                                        cCell.Text = cText
                                                        cCell.Value = cText
                                                    End If
                                                Catch ex As Exception
                                                End Try
                                        End Select
                                    End If
                                End If
                            Catch ex As Exception
                                ' Tagged separately so a log entry shows which category of column
                                ' failed.
                                LogError.Write(ex, "FormatRow:Visible:COMPANY")
                            End Try
                        ElseIf cCell.Column.DataMember.ToUpper.StartsWith("GROUP ") Then
                            Try
                                If TypeOf cCell.Column.Tag Is Act.Framework.Groups.GroupFieldDescriptor Then
                                    CurrentGroupFieldDescriptor = cCell.Column.Tag
                                Else
                                    ' Group descriptors are looked up by the full DataMember,
                                    ' prefix included, and cached in the Tag just like company
                                    ' ones.
                                    CurrentGroupFieldDescriptor = dcl.Groups.GetGroupFieldDescriptorByANY(cCell.Column.DataMember, HostFramework)
                                    cCell.Column.Tag = CurrentGroupFieldDescriptor
                                End If

                                If Not CurrentGroupFieldDescriptor Is Nothing Then
                                    If CurrentGroupList Is Nothing Then
                                        ' With CurrentSubEntityItem set to Nothing, this call
                                        ' raises and the error is logged under
                                        ' "FormatRow:Visible:GROUP".
                                        CurrentGroupList = CurrentSubEntityItem.GetGroups(Nothing)
                                    End If

                                    If Not CurrentGroupList Is Nothing Then
                                        Select Case CurrentGroupFieldDescriptor.ACTFieldType
                                            Case Act.Framework.Database.FieldDataType.Image
                                                If CurrentGroupFieldDescriptor.GetValue(CurrentGroupList.Item(0)) IsNot Nothing Then
                                                    Dim bm As System.Drawing.Bitmap = CType(CurrentGroupFieldDescriptor.GetValue(CurrentGroupList.Item(0)), System.Drawing.Bitmap)
                                                    bm = Images.CreateThumbNail(bm, cCell.Column.BoundImageSize.Height)
                                                    cCell.Image = bm
                                                    cCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Button
                                                    cCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                                                End If
                                            Case Act.Framework.Database.FieldDataType.LargeText
                                                If CurrentGroupFieldDescriptor.GetValue(CurrentGroupList.Item(0)) IsNot Nothing Then
                                                    ' Large text goes only into Text here, and Value is
                                                    ' left unchanged.
                                                    cCell.Text = RTF.ConvertRTFtoTXT(CStr(CurrentGroupFieldDescriptor.GetValue(CurrentGroupList.Item(0))), RTFTextBox)
                                                End If
                                            Case Else
                                                Try
                                                    ' One group stores its raw value. Several groups are
                                                    ' joined with ", " and both Text and Value get the
                                                    ' joined string.
                                                    If CurrentGroupList.Count = 1 Then
                                                        cCell.Value = CurrentGroupFieldDescriptor.GetValue(CurrentGroupList.Item(0))
                                                    Else
                                                        For Each cItem As Act.Framework.Groups.Group In CurrentGroupList
                                                            If Not CurrentGroupFieldDescriptor.GetValue(cItem) Is Nothing Then
                                                                cText = IIf(cText = String.Empty, "", cText & ", ") & CurrentGroupFieldDescriptor.GetValue(cItem).ToString
                                                                If cCell.Value Is DBNull.Value Then cCell.Value = CurrentGroupFieldDescriptor.GetValue(cItem)
                                                            Else
                                                                cText = IIf(cText = String.Empty, "", cText & ", ") & String.Empty
                                                            End If
                                                        Next
                                                        cCell.Text = cText
                                                        cCell.Value = cText
                                                    End If
                                                Catch ex As Exception
                                                End Try
                                        End Select
                                    End If
                                End If
                            Catch ex As Exception
                                LogError.Write(ex, "FormatRow:Visible:GROUP")
                            End Try
                        ElseIf cCell.Column.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then
                            Try
                                ' Opportunity descriptors are the mutable-entity kind and are
                                ' cached in the Tag like the others.
                                If TypeOf cCell.Column.Tag Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor Then
                                    CurrentOpportunityFieldDescriptor = cCell.Column.Tag
                                Else
                                    ' The lookup receives the DataMember with "OPPORTUNITY "
                                    ' removed, so a column "OPPORTUNITY Stage" is looked up as
                                    ' "Stage".
                                    CurrentOpportunityFieldDescriptor = dcl.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, cCell.Column.DataMember.Replace("OPPORTUNITY ", ""))
                                    cCell.Column.Tag = CurrentOpportunityFieldDescriptor
                                End If

                                If Not CurrentOpportunityFieldDescriptor Is Nothing Then
                                    If CurrentOpportunityList Is Nothing Then
                                        ' Loaded once per row and shared by every later
                                        ' opportunity column.
                                        CurrentOpportunityList = CurrentSubEntityItem.GetOpportunities(Nothing)
                                    End If

                                    If Not CurrentOpportunityList Is Nothing Then
                                        Select Case CurrentOpportunityFieldDescriptor.ACTFieldType
                                            Case Act.Framework.Database.FieldDataType.Image
                                                If CurrentOpportunityFieldDescriptor.GetValue(CurrentOpportunityList.Item(0)) IsNot Nothing Then
                                                    Dim bm As System.Drawing.Bitmap = CType(CurrentOpportunityFieldDescriptor.GetValue(CurrentOpportunityList.Item(0)), System.Drawing.Bitmap)
                                                    bm = Images.CreateThumbNail(bm, cCell.Column.BoundImageSize.Height)
                                                    cCell.Image = bm
                                                    cCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Button
                                                    cCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                                                End If
                                            Case Act.Framework.Database.FieldDataType.LargeText
                                                If CurrentOpportunityFieldDescriptor.GetValue(CurrentOpportunityList.Item(0)) IsNot Nothing Then
                                                    ' Large text again fills only Text, with Value
                                                    ' untouched.
                                                    cCell.Text = RTF.ConvertRTFtoTXT(CStr(CurrentOpportunityFieldDescriptor.GetValue(CurrentOpportunityList.Item(0))), RTFTextBox)
                                                End If
                                            Case Else
                                                Try
                                                    ' The same single-or-joined rule as for groups and
                                                    ' companies.
                                                    If CurrentOpportunityList.Count = 1 Then
                                                        cCell.Value = CurrentOpportunityFieldDescriptor.GetValue(CurrentOpportunityList.Item(0))
                                                    Else
                                                        For Each cItem As Act.Framework.Opportunities.Opportunity In CurrentOpportunityList
                                                            If Not CurrentOpportunityFieldDescriptor.GetValue(cItem) Is Nothing Then
                                                                cText = IIf(cText = String.Empty, "", cText & ", ") & CurrentOpportunityFieldDescriptor.GetValue(cItem).ToString
                                                                If cCell.Value Is DBNull.Value Then cCell.Value = CurrentOpportunityFieldDescriptor.GetValue(cItem)
                                                            Else
                                                                cText = IIf(cText = String.Empty, "", cText & ", ") & String.Empty
                                                            End If
                                                        Next
                                                        cCell.Text = cText
                                                        cCell.Value = cText
                                                    End If
                                                Catch ex As Exception
                                                End Try
                                        End Select
                                    End If
                                End If
                            Catch ex As Exception
                                LogError.Write(ex, "FormatRow:Visible:OPPORTUNITY")
                            End Try
                        ElseIf cCell.Column.DataMember.ToUpper.StartsWith("NOTE ") Then
                            ' Note cells are made unbound so the grid shows the text set here. The
                            ' DataRow column is the DataMember after the prefix, so "NOTE
                            ' Regarding" reads column "Regarding". A DBNull there shows as an
                            ' empty string, since DBNull.ToString returns "".
                            cCell.Column.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.UnBound
                            cCell.Text = CurrentNotes(cCell.Column.DataMember.Replace("NOTE ", "")).ToString
                        ElseIf cCell.Column.DataMember.ToUpper.StartsWith("HISTORY ") Then
                            ' The same for history rows. A Nothing row or a missing column raises
                            ' outside any per-cell Try and is handled by the outer Catch.
                            cCell.Column.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.UnBound
                            cCell.Text = CurrentHistories(cCell.Column.DataMember.Replace("HISTORY ", "")).ToString
                        ElseIf cCell.Column.DataMember.ToUpper.StartsWith(EntityName.ToUpper & " ") Then
                            ' the custom entities fields
                            Try
                                ' Columns of the grid's own entity resolve their descriptor
                                ' through EntityManager from the full DataMember and cache it in
                                ' the Tag.
                                If TypeOf cCell.Column.Tag Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                                    CurrentCustomEntityFieldDescriptor = cCell.Column.Tag
                                Else
                                    CurrentCustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(cCell.Column.DataMember, EntityManager)
                                    cCell.Column.Tag = CurrentCustomEntityFieldDescriptor
                                End If
                                If Not CurrentCustomEntityFieldDescriptor Is Nothing Then
                                    Select Case CurrentCustomEntityFieldDescriptor.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.Image
                                            If CurrentCustomEntityFieldDescriptor.GetValue(CurrentSubEntityItem) IsNot Nothing Then
                                                ' The image is scaled to the column's full
                                                ' BoundImageSize through the Bitmap(Image, Size)
                                                ' constructor rather than thumbnailed. The column
                                                ' gets a text-box style whose button appears on
                                                ' mouse enter.
                                                cCell.Image = New System.Drawing.Bitmap(CType(CurrentCustomEntityFieldDescriptor.GetValue(CurrentSubEntityItem), System.Drawing.Image), cCell.Column.BoundImageSize)
                                                cCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.TextBox
                                                cCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.MouseEnter
                                            End If
                                        Case Act.Framework.Database.FieldDataType.LargeText
                                            ' The RTF value is converted to plain text, and a
                                            ' Nothing value becomes DBNull so the grid treats the
                                            ' cell as empty.
                                            Value = CurrentCustomEntityFieldDescriptor.GetValue(CurrentSubEntityItem)
                                            If Not Value Is Nothing Then
                                                cCell.Value = RTF.ConvertRTFtoTXT(CType(Value, String), RTFTextBox)
                                            Else
                                                cCell.Value = DBNull.Value
                                            End If
                                        Case Else
                                            ' Other field types are stored as read, with Nothing
                                            ' turned into DBNull.
                                            Value = CurrentCustomEntityFieldDescriptor.GetValue(CurrentSubEntityItem)
                                            If Not Value Is Nothing Then
                                                cCell.Value = Value
                                            Else
                                                cCell.Value = DBNull.Value
                                            End If
                                    End Select
                                Else

                                    ' With no descriptor, only the ID column is filled. For an
                                    ' entity named "Project", the DataMember must equal "PROJECT
                                    ' PROJECTID" ignoring case, and the cell then receives the
                                    ' item's ID as a string.
                                    If cCell.Column.DataMember.ToUpper = EntityManager.ManagedEntity.Name.ToUpper & " " & EntityManager.ManagedEntity.Name.ToUpper & "ID" Then
                                        cCell.Value = CurrentSubEntityItem.ID.ToString
                                    End If


                                End If
                            Catch ex As Exception
                                ' Errors in this entity's own fields are logged, and the loop
                                ' moves on to the next cell.
                                LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")
                            End Try

                        Else
                            ' this is a column probably belonging to another sub entity
                            ' so we will try firstly to get the ManagedEntity to which
                            ' it belongs


                            Dim pEntityID As String = String.Empty
                            ' Columns that match no prefix are read from the parent record named
                            ' by the item's "ParentEntityID" and "ParentEntityName" alias fields.
                            Dim pEntityName As String = String.Empty

                            ' If GetFieldDescriptorByAlias returns Nothing, calling GetValue on it
                            ' raises, and with no local Try the error goes to the outer Catch.
                            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(CurrentSubEntityItem) Is Nothing Then
                                pEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(CurrentSubEntityItem).ToString
                            End If

                            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(CurrentSubEntityItem) Is Nothing Then
                                pEntityName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(CurrentSubEntityItem)
                            End If

                            ' Both the parent ID and the parent name must be non-empty; otherwise
                            ' the cell is left as it was.
                            If pEntityID = String.Empty Or pEntityName = String.Empty Then

                            Else

                                If ChildCustomEntityManager Is Nothing Then
                                    ' Resolved from the parent entity name for the first such
                                    ' column and kept for the rest of the row.
                                    ChildCustomEntityManager = CustomSubEntity.GetEntityManager(HostFramework, pEntityName)
                                End If

                                If Not ChildCustomEntityManager Is Nothing Then

                                    If ChildCustomSubEntity Is Nothing Then
                                        ' pEntityID must be in a Guid format. Any other text makes
                                        ' New Guid throw a FormatException, which reaches the
                                        ' outer Catch. The found record is kept for later cells of
                                        ' this row.
                                        ChildCustomSubEntity = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(pEntityID), ChildCustomEntityManager)
                                    End If

                                    If Not ChildCustomSubEntity Is Nothing Then

                                        ' This descriptor is looked up in the parent's manager by
                                        ' the full DataMember on every cell and is not cached in
                                        ' the Tag.
                                        Dim cFieldDesc As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(cCell.Column.DataMember, ChildCustomEntityManager)
                                        If Not cFieldDesc Is Nothing Then
                                            Select Case cFieldDesc.ACTFieldType
                                                Case Act.Framework.Database.FieldDataType.Image
                                                    If cFieldDesc.GetValue(ChildCustomSubEntity) IsNot Nothing Then
                                                        ' Unlike this entity's own images, parent images
                                                        ' give the column a button that is always shown.
                                                        cCell.Image = New System.Drawing.Bitmap(CType(cFieldDesc.GetValue(ChildCustomSubEntity), System.Drawing.Image), cCell.Column.BoundImageSize)
                                                        cCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Button
                                                        cCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                                                    End If
                                                Case Act.Framework.Database.FieldDataType.LargeText
                                                    If Not cFieldDesc.GetValue(ChildCustomSubEntity) Is Nothing Then
                                                        ' The converted text is stored in Value and then
                                                        ' copied to Text.
                                                        cCell.Value = RTF.ConvertRTFtoTXT(cFieldDesc.GetValue(ChildCustomSubEntity), RTFTextBox)
                                                        cCell.Text = CStr(cCell.Value)
                                                    End If
                                                Case Else
                                                    ' Any other type is stored as read, including
                                                    ' Nothing.
                                                    cCell.Value = cFieldDesc.GetValue(ChildCustomSubEntity)

                                            End Select

                                        End If

                                    End If

                                End If
                            End If
                        End If
                    End If
                Next

                ' Closes the edit opened before the loop once every visible cell has been handled.
                cRow.EndEdit()
            End If
        Catch ex As Exception
            ' An exception that reaches here leaves the remaining cells of this row unfilled,
            ' and the row edit is ended here.
            LogError.Write(ex, "FormatRow")
            Try
                ' Ends the edit only on an existing record row, since BeginEdit is only issued for
                ' records. A failure here is logged on its own, so nothing escapes the handler.
                If cRow IsNot Nothing AndAlso cRow.RowType = Janus.Windows.GridEX.RowType.Record Then cRow.EndEdit()
            Catch exEnd As Exception
                LogError.Write(exEnd, "FormatRow:EndEdit")
            End Try
        End Try


    End Sub


End Class
