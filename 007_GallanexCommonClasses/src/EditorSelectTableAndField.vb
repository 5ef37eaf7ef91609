' Lets the user pick an Act! entity view and then one of that entity's fields that has a chosen
' data type. The constructor fills the view grid with four standard views plus one row for the
' entity name it receives. It then fills the field-type combo, applies the caller's default type
' and builds the field list. Any change of grid selection or field type runs RefreshList, which
' records the selected view's name and, by the row's ViewKey, calls one Populate method that fills
' lstFields with the matching field descriptors. Callers then read GetEntityName and GetFieldName.
Imports Gallanex.Common.Utilities
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Shared
Imports System.Collections.Generic
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Histories

Imports Act.Framework.Notes
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Act.Framework.ComponentModel
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities

Public Class EditorSelectTableAndField

    ''' <summary>
    ''' Framework connection from which the entity Populate methods read field descriptors; set once
    ''' in the constructor.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Table kind of the view currently listed, overwritten by PopulateFieldList on each refresh:
    ''' TBL_CONTACT for the Contacts row, NONE for documents, TBL_CUSTOM for any key it does not
    ''' recognise.
    ''' </summary>
    Private ACTDatabasesTypes As ACTData.ACTTableName
    ''' <summary>
    ''' Starts as the caller's entity name, which becomes the fifth grid row, then is overwritten by
    ''' RefreshList with the selected row's ViewName, so after choosing the Company row it holds
    ''' "Company" rather than the original argument.
    ''' </summary>
    Private Entityname As String
    Private oDSSubEntities As DataSet = New DataSet()

    Public ReadOnly Property GetEntityName() As String
        Get
            Return Entityname
        End Get
    End Property
    Public ReadOnly Property GetFieldName() As String
        Get
            ' Requires a selected field. IIf evaluates both branches, and in VB comparing a String
            ' with Nothing also matches an empty string, so an alias of "" or Nothing returns
            ' DisplayName and any other alias is returned as is.
            Return IIf(lstFields.SelectedItem.Alias = Nothing, lstFields.SelectedItem.DisplayName, lstFields.SelectedItem.Alias)
        End Get
    End Property

    ''' <summary>
    ''' Order matters: the grid is built before the combo, because selecting a type raises
    ''' cboFieldTypes.SelectedIndexChanged, which calls RefreshList and reads the grid.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As ACTData.ACTTableName, ByVal DefautlACTFieldType As String, ByVal Entityname As String)
        MyBase.New()
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Me.Entityname = Entityname

        'Copy the Views acrosss
        PopulateGridExList()
        'Populate the field type list for ACT fields
        PopulateFieldTypes()

        ' Maps the caller's type name onto the enum; a name with no Case, e.g. "Boolean", falls to
        ' Case Else and keeps the Number default chosen by PopulateFieldTypes. Each assignment
        ' that changes the selection raises SelectedIndexChanged and rebuilds the field list.
        Select Case DefautlACTFieldType
            Case "AnnualEvent" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.AnnualEvent
            Case "Calculated" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Calculated
            Case "Character" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Character
            Case "Currency" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Currency
            Case "Date" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Date
            Case "DateTime" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.DateTime
            Case "Decimal" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Decimal
            Case "Email" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Email
            Case "InitialCaps" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.InitialCaps
            Case "Lowercase" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Lowercase
            Case "Memo" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Memo
            Case "Number" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Number
            Case "Phone" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Phone
            Case "Picture" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Picture
            Case "Time" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Time
            Case "TinyInt" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.TinyInt
            Case "Uppercase" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Uppercase
            Case "Url" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Url
            Case "YesNo" : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.YesNo
            Case Else

        End Select

        ' Explicit refresh so the list reflects the final type and grid selection even when no
        ' selection event fired, e.g. when the default stays Number.
        RefreshList()

    End Sub

#Region "UI Buttons and Events"

    ''' <summary>
    ''' Shared refresh for the constructor and the selection handlers; when the grid has no selected
    ''' row it does nothing, leaving the previous Entityname and field list in place.
    ''' </summary>
    Private Sub RefreshList()
        Try
            ' Count is used as a Boolean, so any non-zero count passes.
            If GridEXToolbar.SelectedItems.Count Then
                ' Stores the display name, not the ViewKey; for the standard rows these differ,
                ' e.g. "Contacts" against "Act.UI.IContactListView".
                Entityname = GridEXToolbar.SelectedItems(0).GetRow.DataRow("ViewName")
                PopulateFieldList(HostFramework)
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshList")
        End Try
    End Sub

    ''' <summary>
    ''' Runs for each row the grid loads; the table stores System.Drawing.Icon objects, so each
    ''' record row's icon is converted to a Bitmap for its cell. Rows are built with column "Icon"
    ''' and read here as "icon", which works because DataTable column lookup ignores case when the
    ''' name is unambiguous.
    ''' </summary>
    Private Sub GridEX1_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXToolbar.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.Cells("icon").Image = CType(e.Row.DataRow.Item("icon"), System.Drawing.Icon).ToBitmap
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_LoadingRow")
        End Try
    End Sub

    Private Sub cboTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshList()
    End Sub
    Private Sub GridEXToolbar_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEXToolbar.SelectionChanged
        RefreshList()
    End Sub

    ''' <summary>
    ''' Changing the type refilters the current view; each Populate method compares against
    ''' cboFieldTypes.SelectedItem as it stands when it runs.
    ''' </summary>
    Private Sub cboFieldTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldTypes.SelectedIndexChanged
        RefreshList()
    End Sub

#End Region

#Region "Populate ... (xControlList or Tables)"

    ''' <summary>
    ''' Rebuilds the view grid from scratch: it remembers the current row index, clears the
    ''' ViewNames table, adds the Contacts, Company, Groups and Opportunities rows plus a fifth row
    ''' whose ViewName and ViewKey are both the current Entityname, rebinds, and then tries to
    ''' return to the remembered row.
    ''' </summary>
    Public Sub PopulateGridExList()
        Try

            Dim intRow As Integer = GridEXToolbar.Row

            'Kill the current contents
            odsViewNames.Tables("ViewNames").Rows.Clear()
            GridEXToolbar.DataSource = Nothing

            Dim sEntityname As String = String.Empty

            'Standard views
            Dim dRow As DataRow = odsViewNames.Tables("ViewNames").NewRow
            dRow("Visible") = True
            dRow("Icon") = Images.GetEmbeddedIcon("Act.UI.IContactListView.ico")
            dRow("ViewName") = "Contacts"
            dRow("ViewKey") = "Act.UI.IContactListView"
            dRow("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            odsViewNames.Tables("ViewNames").Rows.Add(dRow)

            dRow = odsViewNames.Tables("ViewNames").NewRow
            dRow("Visible") = True
            dRow("Icon") = Images.GetEmbeddedIcon("Act.UI.ICompanyListView.ico")
            dRow("ViewName") = "Company"
            dRow("ViewKey") = "Act.UI.ICompanyListView"
            dRow("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            odsViewNames.Tables("ViewNames").Rows.Add(dRow)

            dRow = odsViewNames.Tables("ViewNames").NewRow
            dRow("Visible") = True
            dRow("Icon") = Images.GetEmbeddedIcon("Act.UI.IGroupListView.ico")
            dRow("ViewName") = "Groups"
            dRow("ViewKey") = "Act.UI.IGroupListView"
            dRow("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            odsViewNames.Tables("ViewNames").Rows.Add(dRow)

            dRow = odsViewNames.Tables("ViewNames").NewRow
            dRow("Visible") = True
            dRow("Icon") = Images.GetEmbeddedIcon("Act.UI.IOpportunityView.ico")
            dRow("ViewName") = "Opportunities"
            dRow("ViewKey") = "Act.UI.IOpportunityView"
            dRow("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            odsViewNames.Tables("ViewNames").Rows.Add(dRow)

            dRow = odsViewNames.Tables("ViewNames").NewRow
            dRow("Visible") = True
            ' The entity row has no embedded .ico, so a transparent bitmap is converted to an
            ' Icon, keeping the Icon column uniform for GridEX1_LoadingRow.
            dRow("Icon") = Images.ConvertBitmaptoIcon(Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp"))
            dRow("ViewName") = Entityname
            ' With the entity name as ViewKey, this row reaches PopulateFieldList's Case Else
            ' unless the name equals one of its keys; an entity named "History" would list history
            ' fields.
            dRow("ViewKey") = Entityname
            dRow("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            odsViewNames.Tables("ViewNames").Rows.Add(dRow)


            GridEXToolbar.SetDataBinding(odsViewNames.Tables("ViewNames"), "")
            GridEXToolbar.Refetch()
            GridEXToolbar.Refresh()

            ' Row height and icon column width are applied only after the data has been bound and
            ' refetched.
            GridEXToolbar.RootTable.RowHeight = 34
            GridEXToolbar.RootTable.Columns("icon").Width = 28


            ' Restoring the row is best effort: if the old index no longer exists, the exception
            ' is swallowed and the grid keeps whatever row it has.
            Try
                'readjust to the current item
                GridEXToolbar.Row = intRow
                GridEXToolbar.EnsureVisible()
            Catch ex As Exception

            End Try


        Catch ex As Exception
            LogError.Write(ex, "frmIntellFind:PopulateGridExList")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the combo with sixteen field types and preselects Number; that selection raises
    ''' SelectedIndexChanged, so the field list is rebuilt as soon as this runs.
    ''' </summary>
    Friend Sub PopulateFieldTypes()
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.AnnualEvent)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Character)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Currency)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Date)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.DateTime)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Decimal)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Email)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.InitialCaps)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Lowercase)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Memo)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Number)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Phone)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Time)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.YesNo)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Url)
        Me.cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Uppercase)
        Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Number
        Me.cboFieldTypes.SelectedValue = Act.Framework.Database.FieldDataType.Number
    End Sub


    ''' <summary>
    ''' Dispatches on the current grid row's ViewKey, compared in upper case so that case is
    ''' ignored, to the Populate method for that entity, then records the matching table kind in
    ''' ACTDatabasesTypes. The HostFramework parameter is passed on only to the documents path; the
    ''' other Populate methods use the field of the same name.
    ''' </summary>
    Private Sub PopulateFieldList(ByVal HostFramework As Act.Framework.ActFramework)
        Try
            ' DataSource is cleared before Items.Clear because WinForms will not let Items be
            ' modified while a data source is bound, and the documents path binds one.
            lstFields.DataSource = Nothing
            lstFields.Items.Clear()

            'Because we have used replacement icons.. We do not know the ViewKey
            'We must return 1) The Entity Name 4) The Table Name
            'Once we have that we can populate the correct field list
            If GridEXToolbar.GetRow IsNot Nothing Then
                Select Case GridEXToolbar.GetRow.DataRow.Item("ViewKey").ToString.ToUpper
                    Case "Activity".ToUpper
                        PopulateActivityFields()
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_ACTIVITY


                    Case "Act.UI.IContactListView".ToString.ToUpper
                        PopulateContactFields()
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_CONTACT

                    Case "Act.UI.ICompanyListView".ToString.ToUpper
                        PopulateCompanyFields()
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_COMPANY


                    Case "Document".ToUpper
                        PopulateDocumentsFields(HostFramework)

                        'Documents do not have a table name - so pass NONE
                        ACTDatabasesTypes = ACTData.ACTTableName.NONE

                    Case "Act.UI.IGroupListView".ToString.ToUpper
                        PopulateGroupFields()
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_GROUP


                    Case "History".ToUpper
                        PopulateHistoryFields()
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_HISTORY

                    Case "Note".ToUpper
                        PopulateNoteFields()
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_NOTE

                    Case "Act.UI.IOpportunityView".ToString.ToUpper
                        PopulateOpportunityFields()
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_OPPORTUNITY

                    ' Any key not matched above, such as the entity row from PopulateGridExList,
                    ' is treated as a custom entity and passed in upper case, e.g. "Projects"
                    ' arrives as "PROJECTS".
                    Case Else
                        PopulateCustomFields(GridEXToolbar.GetRow.DataRow.Item("ViewKey").ToString.ToUpper)
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_CUSTOM

                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:RefreshFieldList")
        End Try
    End Sub

    ''' <summary>
    ''' Pattern shared by the entity methods: fetch the manager's descriptors, keep those whose
    ''' ACTFieldType equals the enum chosen in cboFieldTypes, and add the descriptor objects
    ''' themselves to lstFields so that GetFieldName can read Alias and DisplayName from them.
    ''' </summary>
    Public Sub PopulateActivityFields()
        Try
            lstFields.DataSource = Nothing
            Dim objActivityField As Act.Framework.Activities.ActivityFieldDescriptor
            Dim FDescriptors() As DBFieldDescriptor = HostFramework.Activities.GetFieldDescriptors
            For i As Integer = 0 To FDescriptors.Length - 1
                ' Narrowing cast from DBFieldDescriptor; a descriptor of another type raises
                ' InvalidCastException, which the Catch logs, and the items added before it stay
                ' in the list.
                objActivityField = FDescriptors(i)
                If objActivityField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(objActivityField)
                End If
            Next

            ' Set after the items are added; DisplayMember controls how each descriptor is shown
            ' and applies to the Items collection as well as to a bound source.
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ActivityFields")
        End Try

    End Sub

    ''' <summary>
    ''' Company descriptors, filtered by the combo's type exactly as in PopulateActivityFields.
    ''' </summary>
    Public Sub PopulateCompanyFields()
        Try
            lstFields.DataSource = Nothing
            Dim objCompanyField As Act.Framework.Companies.CompanyFieldDescriptor
            Dim FDescriptors() As DBFieldDescriptor = HostFramework.Companies.GetFieldDescriptors
            For i As Integer = 0 To FDescriptors.Length - 1
                objCompanyField = FDescriptors(i)
                If objCompanyField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(objCompanyField)
                End If

            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CompanyFields")
        End Try

    End Sub

    ''' <summary>
    ''' Contact descriptors, filtered by the combo's type; this is the method the Contacts row
    ''' reaches.
    ''' </summary>
    Public Sub PopulateContactFields()
        Try
            lstFields.DataSource = Nothing
            Dim objContactField As Act.Framework.Contacts.ContactFieldDescriptor
            Dim FDescriptors() As DBFieldDescriptor = HostFramework.Contacts.GetFieldDescriptors
            For i As Integer = 0 To FDescriptors.Length - 1
                objContactField = FDescriptors(i)
                If objContactField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(objContactField)
                End If

            Next
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ContactFields")
        End Try

    End Sub

    ''' <summary>
    ''' Lists a custom entity's fields: the name is resolved to a descriptor, a sub-entity manager
    ''' typed to CustomSubEntityGallanex is obtained for it, and that manager's field descriptors
    ''' are filtered by the combo's type. A Nothing name adds nothing and leaves the display
    ''' settings unchanged; an unknown name or a missing manager leaves the list empty.
    ''' </summary>
    Public Sub PopulateCustomFields(ByVal sEntityname As String)

        Try
            lstFields.DataSource = Nothing

            If sEntityname IsNot Nothing Then

                'Add subentities
                Dim oSubEntity As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityname)

                'If there are subentities... Add them to the list
                If oSubEntity IsNot Nothing Then
                    'Place as many levels of subentities
                    Dim submgr As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(oSubEntity)
                    If submgr IsNot Nothing Then
                        For Each FieldDescriptor As CustomEntityFieldDescriptor In submgr.GetCustomEntityFieldDescriptors
                            If FieldDescriptor.ACTFieldType = cboFieldTypes.SelectedItem Then
                                lstFields.Items.Add(FieldDescriptor)
                            End If
                        Next
                    End If
                End If

                lstFields.DisplayMember = "DisplayName"
                lstFields.ValueMember = "Value"

            End If

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CustomFields")
        End Try

    End Sub

    ''' <summary>
    ''' Documents are bound through DataSource instead of Items and are not filtered by field type,
    ''' so the whole merge-field list appears whatever type the combo shows; each item is shown by
    ''' its Name.
    ''' </summary>
    Public Sub PopulateDocumentsFields(ByVal HostFramework As Act.Framework.ActFramework)
        Try
            lstFields.DataSource = Nothing
            lstFields.DataSource = Documents.GetDocumentMergeFields(HostFramework, False)
            lstFields.DisplayMember = "Name"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_DocumentsFields")
        End Try
    End Sub

    ''' <summary>
    ''' Group descriptors, filtered by the combo's type as in the other entity methods.
    ''' </summary>
    Public Sub PopulateGroupFields()
        Try
            lstFields.DataSource = Nothing
            Dim objGroupField As Act.Framework.Groups.GroupFieldDescriptor
            Dim FDescriptors() As DBFieldDescriptor = HostFramework.Groups.GetFieldDescriptors()
            For i As Integer = 0 To FDescriptors.Length - 1
                objGroupField = FDescriptors(i)
                If objGroupField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(objGroupField)
                End If
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_GroupFields")
        End Try

    End Sub

    ''' <summary>
    ''' History descriptors, filtered by the combo's type; reached when the selected row's key is
    ''' "History" in any case.
    ''' </summary>
    Public Sub PopulateHistoryFields()
        Try
            lstFields.DataSource = Nothing
            Dim objHistoryField As Act.Framework.Histories.HistoryFieldDescriptor
            Dim FDescriptors() As DBFieldDescriptor = HostFramework.Histories.GetFieldDescriptors
            For i As Integer = 0 To FDescriptors.Length - 1
                objHistoryField = FDescriptors(i)
                If objHistoryField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(objHistoryField)
                End If
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_HistoryFields")
        End Try

    End Sub

    ''' <summary>
    ''' Note descriptors, filtered by the combo's type; reached when the selected row's key is
    ''' "Note" in any case.
    ''' </summary>
    Public Sub PopulateNoteFields()
        Try
            lstFields.DataSource = Nothing
            Dim objNoteField As Act.Framework.Notes.NoteFieldDescriptor
            Dim FDescriptors() As DBFieldDescriptor = HostFramework.Notes.GetFieldDescriptors()

            For i As Integer = 0 To FDescriptors.Length - 1
                objNoteField = FDescriptors(i)
                If objNoteField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(objNoteField)
                End If
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_NoteFields")
        End Try

    End Sub

    ''' <summary>
    ''' Opportunity descriptors are held through MutableEntityFieldDescriptor rather than an
    ''' opportunity-specific type; the cast, filter and display settings otherwise match the other
    ''' entity methods.
    ''' </summary>
    Public Sub PopulateOpportunityFields()
        Try
            lstFields.DataSource = Nothing
            Dim objOpportunityField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
            Dim FDescriptors() As DBFieldDescriptor = HostFramework.Opportunities.GetFieldDescriptors
            For i As Integer = 0 To FDescriptors.Length - 1
                objOpportunityField = FDescriptors(i)
                If objOpportunityField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(objOpportunityField)
                End If
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_OpportunityFields")
        End Try

    End Sub

#End Region

End Class
