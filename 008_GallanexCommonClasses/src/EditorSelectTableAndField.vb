' A Windows dialog that lets the user pick an entity in a grid and then one of that entity's
' fields whose data type matches the type chosen in a combo box. The constructor fills the grid
' with one row for the caller's entity followed by Contacts, Company, Groups and Opportunities
' rows. It then fills the type combo, preselects a type from a string and loads the field list.
' Any change of grid selection or field type calls RefreshList, which copies the selected row's
' ViewName into Entityname and lets PopulateFieldList dispatch on that row's ViewKey to one
' per-entity loader. Callers read the result through GetEntityName and GetFieldName.
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Behaviors
Imports Act.Framework.Documents
Imports System.IO

Public Class EditorSelectTableAndField
    Inherits FormGallanex

#Region " Private members "

    ''' <summary>
    ''' Supplies the field descriptors for every entity and the workgroup path used to find the
    ''' first row's picture.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Starts as the caller's value and is overwritten by PopulateFieldList with the table matching
    ''' the row just loaded, for example TBL_COMPANY for the Company row and TBL_CUSTOM for a custom
    ''' entity.
    ''' </summary>
    Private ACTDatabasesTypes As ACTData.ACTTableName
    ''' <summary>
    ''' Before any row is selected this is the caller's entity name, which PopulateGridExList uses
    ''' to name and picture the first grid row; afterwards RefreshList replaces it with the selected
    ''' row's ViewName.
    ''' </summary>
    Private Entityname As String
    Private oDSSubEntities As New DataSet

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' For the built-in rows this is the stored ViewName text ("Contacts", "Company", "Groups",
    ''' "Opportunities"), so callers comparing against it depend on those exact spellings.
    ''' </summary>
    Public ReadOnly Property GetEntityName() As String
        Get
            Return Entityname
        End Get
    End Property

    Public ReadOnly Property GetFieldName() As String
        Get
            ' SelectedItem is read late-bound, so a field must be selected and the item must
            ' expose Alias and DisplayName; IIf evaluates both arguments, so both members are read
            ' whichever one wins. A String compared with = Nothing is also true for "", so Alias
            ' "" with DisplayName "Phone" returns "Phone".
            Return IIf(lstFields.SelectedItem.Alias = Nothing, lstFields.SelectedItem.DisplayName, lstFields.SelectedItem.Alias)
        End Get
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' The steps run in a set order. The grid rows must exist before RefreshList can read a
    ''' selection, and the type combo must be filled before a type can be selected. Selecting a type
    ''' raises SelectedIndexChanged, which already refreshes the list. When the requested type is
    ''' the Number that PopulateFieldTypes preselected, no change event fires, so the closing
    ''' RefreshList call still loads the fields.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As ACTData.ACTTableName, ByVal DefautlACTFieldType As String, ByVal Entityname As String)
        ' constructor
        ' ------------------------------------------------------------------------------------------
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Stored before the populate calls because PopulateGridExList reads both HostFramework and
        ' Entityname.
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Me.Entityname = Entityname

        ' Populate grid view list 
        PopulateGridExList()

        ' Populate field types
        PopulateFieldTypes()

        ' Set local field type
        Select Case DefautlACTFieldType
            ' Each name maps to an enum value that PopulateFieldTypes has already added, so the
            ' selection takes; e.g. "Currency" selects Currency.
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
            ' Any unlisted text, including "" or Nothing, selects Character rather than keeping
            ' the preselected Number.
            Case Else : cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Character
        End Select

        ' Populate tables and first field
        RefreshList()


    End Sub

#End Region

#Region " Private Widgets and procedures for current instance "

    ''' <summary>
    ''' Reloads the field list for the selected grid row; with no selection, Entityname and the list
    ''' are left as they were. Errors are logged and swallowed.
    ''' </summary>
    Private Sub RefreshList()
        ' ------------------------------------------------------------------------------------------
        Try
            If GridEXToolbar.SelectedItems.Count <> 0 Then
                ' Entityname takes the row's display name ("Contacts", "Company", ...), while
                ' PopulateFieldList dispatches on the separate ViewKey column of the grid's
                ' current row.
                Entityname = GridEXToolbar.SelectedItems(0).GetRow.DataRow("ViewName")
                Me.PopulateFieldList()
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshList")
        End Try
    End Sub

    ''' <summary>
    ''' The rows store a System.Drawing.Icon but the cell shows a Bitmap, so each record row
    ''' converts its icon as it loads; other row types are skipped.
    ''' </summary>
    Private Sub GridEX1_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXToolbar.LoadingRow
        ' ------------------------------------------------------------------------------------------
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                ' The cast requires the row's icon column to hold an Icon; any other value throws,
                ' is only logged, and leaves the cell without an image.
                e.Row.Cells("icon").Image = DirectCast(e.Row.DataRow.item("icon"), System.Drawing.Icon).ToBitmap
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_LoadingRow")
        End Try

    End Sub

    Private Sub cboTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' ------------------------------------------------------------------------------------------
        RefreshList()
    End Sub


    ''' <summary>
    ''' Picking another entity row reloads that entity's fields.
    ''' </summary>
    Private Sub GridEXToolbar_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXToolbar.SelectionChanged
        ' ------------------------------------------------------------------------------------------
        RefreshList()
    End Sub

    ''' <summary>
    ''' Changing the wanted data type re-filters the current entity's fields.
    ''' </summary>
    Private Sub cboFieldTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldTypes.SelectedIndexChanged
        ' ------------------------------------------------------------------------------------------
        RefreshList()
    End Sub

    ''' <summary>
    ''' Rebuilds the ViewNames table from scratch, rebinds the grid and then tries to return to the
    ''' row index held before, so a repeat call keeps the user's position when that index still
    ''' exists.
    ''' </summary>
    Public Sub PopulateGridExList()
        ' ------------------------------------------------------------------------------------------

        Try
            ' obtain current select position
            Dim CurrentItem As Integer = GridEXToolbar.Row

            ' reset data
            Me.odsViewNames.Tables("ViewNames").Rows.Clear()
            ' The grid stays detached until SetDataBinding reattaches it once all five rows exist.
            GridEXToolbar.DataSource = Nothing

            Dim sViewName As String = String.Empty

            Dim oDataRow As DataRow
            Dim ItemImage As Bitmap
            oDataRow = Me.odsViewNames.Tables("ViewNames").NewRow

            oDataRow = Me.odsViewNames.Tables("ViewNames").NewRow
            oDataRow.Item("Visible") = True
            ' The first row's default picture is the embedded custom-table bitmap, converted to an
            ' Icon because LoadingRow casts this column to Icon.
            oDataRow.Item("Icon") = Images.ConvertBitmaptoIcon(Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp"))

            ItemImage = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable32.bmp")
            Try
                ' Entityname here is whatever RefreshList last stored. Calling this method again
                ' after another row was picked would give the first row that row's name. For
                ' example, Entityname "Projects" looks for "<workgroup
                ' path>\Gallanex\Toolkit\Projects.jpg".
                Dim sFilename As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Entityname & ".jpg"
                ' A picture in the workgroup named after the entity replaces the embedded icon; if
                ' the file is missing, or reading or decoding it throws, the empty Catch keeps the
                ' embedded one.
                If File.Exists(sFilename) Then
                    Using fs As New FileStream(sFilename, FileMode.Open, FileAccess.Read)
                        ' Image.FromStream needs its stream open for the image's lifetime, so the
                        ' picture is copied into a new Bitmap that stays usable after both Using
                        ' blocks close the file.
                        Using img As Image = Image.FromStream(fs)
                            ItemImage = New Bitmap(img)
                        End Using
                    End Using

                    oDataRow.Item("Icon") = Images.ConvertBitmaptoIcon(ItemImage)
                End If
            Catch ex As Exception
            End Try

            ' ViewName and ViewKey both hold the entity name, so PopulateFieldList sends this row
            ' to its custom-entity branch unless the name equals another key there, e.g. "Note" or
            ' "history" in any case.
            oDataRow.Item("ViewName") = Entityname
            oDataRow.Item("ViewKey") = Entityname
            oDataRow.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            ' The caller's entity is always the first row, ahead of the four built-in ones.
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oDataRow)

            ' Contact 
            oDataRow = Me.odsViewNames.Tables("ViewNames").NewRow
            oDataRow.Item("Visible") = True
            oDataRow.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.IContactListView.ico")
            oDataRow.Item("ViewName") = "Contacts"
            ' The ViewKey values of the built-in rows are the strings PopulateFieldList matches
            ' after upper-casing; the ViewName is what GetEntityName returns once the row is
            ' chosen.
            oDataRow.Item("ViewKey") = "Act.UI.IContactListView"
            oDataRow.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oDataRow)

            ' Company 
            oDataRow = Me.odsViewNames.Tables("ViewNames").NewRow
            oDataRow.Item("Visible") = True
            oDataRow.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.ICompanyListView.ico")
            oDataRow.Item("ViewName") = "Company"
            oDataRow.Item("ViewKey") = "Act.UI.ICompanyListView"
            oDataRow.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oDataRow)

            ' Group 
            oDataRow = Me.odsViewNames.Tables("ViewNames").NewRow
            oDataRow.Item("Visible") = True
            oDataRow.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.IGroupListView.ico")
            oDataRow.Item("ViewName") = "Groups"
            oDataRow.Item("ViewKey") = "Act.UI.IGroupListView"
            oDataRow.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oDataRow)


            ' Opportunties 
            oDataRow = Me.odsViewNames.Tables("ViewNames").NewRow
            oDataRow.Item("Visible") = True
            oDataRow.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.IOpportunityView.ico")
            oDataRow.Item("ViewName") = "Opportunities"
            oDataRow.Item("ViewKey") = "Act.UI.IOpportunityView"
            oDataRow.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oDataRow)

            ' Add to grid and refresh
            GridEXToolbar.SetDataBinding(Me.odsViewNames.Tables("ViewNames"), "")
            GridEXToolbar.Refetch()
            GridEXToolbar.Refresh()

            ' Set new attributes
            GridEXToolbar.RootTable.RowHeight = 34
            GridEXToolbar.RootTable.Columns("icon").Width = 28

            ' set current select position
            Try
                ' If the saved index cannot be restored, the exception is swallowed and the grid
                ' keeps whatever row the new binding chose.
                GridEXToolbar.Row = CurrentItem
                GridEXToolbar.EnsureVisible()
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' Any other error is logged, leaving the grid in whatever state it reached.
            LogError.Write(ex, "frmIntellFind:PopulateGridExList")
        End Try
    End Sub


    ''' <summary>
    ''' Populeate the field type
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub PopulateFieldTypes()
        ' Adds the same nineteen FieldDataType values that the constructor's Select Case
        ' recognises; the items are boxed enum values that the loaders compare with each
        ' descriptor's ACTFieldType.
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.AnnualEvent)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Character)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Currency)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Date)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.DateTime)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Decimal)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Email)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.InitialCaps)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Lowercase)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Memo)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Number)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Phone)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Time)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.YesNo)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Url)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Uppercase)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Calculated)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.Picture)
        cboFieldTypes.Items.Add(Act.Framework.Database.FieldDataType.TinyInt)

        ' Number is the starting type; the constructor then selects the caller's type, and
        ' SelectedIndexChanged fires only when that type differs.
        cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Number
        cboFieldTypes.SelectedValue = Act.Framework.Database.FieldDataType.Number


    End Sub

    ''' <summary>
    ''' Populeate the field from Table
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateFieldList()
        Try

            ' DataSource must be released before Items.Clear, because WinForms does not allow
            ' Items of a bound list to change, and the Documents loader leaves the list bound.
            lstFields.DataSource = Nothing
            lstFields.Items.Clear()

            ' GetRow is the grid's current row; with none, the list stays empty.
            If Not (GridEXToolbar.GetRow Is Nothing) Then
                ' Both sides are upper-cased, so matching ignores case. The built-in rows carry
                ' the Act.UI keys, while "Activity", "Document", "History" and "Note" can only
                ' match a first row whose entity has one of those names.
                Select Case GridEXToolbar.GetRow.DataRow("ViewKey").ToString.ToUpper
                    Case "Activity".ToUpper()
                        PopulateActivityFields()
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_ACTIVITY

                    Case "Act.UI.IContactListView".ToString.ToUpper
                        PopulateContactFields()
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_CONTACT

                    Case "Act.UI.ICompanyListView".ToString.ToUpper
                        PopulateCompanyFields()
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_COMPANY

                    Case "Document".ToUpper
                        PopulateDocumentsFields()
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

                    Case Else
                        ' Every other key is treated as a custom entity and passed upper-cased,
                        ' e.g. a first row named "Projects" arrives as "PROJECTS".
                        PopulateCustomFields(GridEXToolbar.GetRow.DataRow("ViewKey").ToString.ToUpper)
                        ACTDatabasesTypes = ACTData.ACTTableName.TBL_CUSTOM

                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:RefreshFieldList")
        End Try

    End Sub

    ''' <summary>
    ''' Populate Activity field from table
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateActivityFields()
        Try
            lstFields.DataSource = Nothing

            For Each ofield As Act.Framework.Activities.ActivityFieldDescriptor In HostFramework.Activities.GetFieldDescriptors
                ' Only descriptors whose ACTFieldType equals the combo's type are listed, so an
                ' entity with no field of that type gives an empty list. The items are the
                ' descriptor objects themselves, which GetFieldName reads.
                If ofield.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(ofield)
                End If
            Next

            ' DisplayName is shown; ValueMember is set, but the list is filled through Items
            ' rather than a DataSource.
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ActivityFields")
        End Try

    End Sub

    ''' <summary>
    ''' Populate Company fields from table
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateCompanyFields()

        Try
            lstFields.DataSource = Nothing

            For Each ofield As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                If ofield.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(ofield)
                End If
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CompanyFields")
        End Try

    End Sub

    ''' <summary>
    ''' Populate Contact fields from table
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateContactFields()

        Try

            lstFields.DataSource = Nothing

            For Each ofield As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                If ofield.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(ofield)
                End If
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ContactFields")
        End Try

    End Sub


    ''' <summary>
    ''' Looks up the custom entity's descriptor by name, obtains its sub-entity manager and lists
    ''' that entity's fields of the selected type. A Nothing name leaves the list empty without
    ''' setting its members. An unknown name or a missing manager leaves it empty but still sets
    ''' them.
    ''' </summary>
    Public Sub PopulateCustomFields(ByVal sEntityname As String)
        ' ------------------------------------------------------------------------------------------

        Try

            lstFields.DataSource = Nothing

            Dim oVWLookup As Object
            Dim oCSUM As CustomSubEntityManager(Of CustomSubEntityGallanex)

            ' list field name for value 
            If Not sEntityname Is Nothing Then

                oVWLookup = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityname)

                ' get subentity manager
                If Not oVWLookup Is Nothing Then
                    ' The manager is typed to CustomSubEntityGallanex and supplies this entity's
                    ' field descriptors.
                    oCSUM = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(oVWLookup)
                    If Not oCSUM Is Nothing Then
                        For Each oField As CustomEntityFieldDescriptor In oCSUM.GetCustomEntityFieldDescriptors
                            If oField.ACTFieldType = cboFieldTypes.SelectedItem Then
                                lstFields.Items.Add(oField)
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
    ''' Populate Documents fields from table
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateDocumentsFields()
        Try
            lstFields.DataSource = Nothing

            ' Documents fields come from a different class
            ' we could create our own embedded DocumentFieldDescriptor 
            lstFields.DataSource = Documents.GetDocumentMergeFields(HostFramework, False)
            ' Document merge fields are bound as a DataSource instead of being added to Items, are
            ' shown by Name, and are not filtered by the selected data type.
            lstFields.DisplayMember = "Name"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_DocumentsFields")
        End Try

    End Sub

    ''' <summary>
    ''' Populate Group fields from table
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateGroupFields()
        Try
            lstFields.DataSource = Nothing

            For Each ofield As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                If ofield.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(ofield)
                End If
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_GroupFields")
        End Try
    End Sub

    ''' <summary>
    ''' Populate Histories fields from table
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateHistoryFields()
        Try
            lstFields.DataSource = Nothing

            For Each ofield As Act.Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
                If ofield.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(ofield)
                End If
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_HistoryFields")
        End Try
    End Sub

    ''' <summary>
    ''' Populate Notes fields from table
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateNoteFields()

        Try
            lstFields.DataSource = Nothing

            For Each ofield As Act.Framework.Notes.NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors
                If ofield.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(ofield)
                End If
            Next

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_NoteFields")
        End Try
    End Sub

    ''' <summary>
    ''' Populate Opportunity fields from table
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateOpportunityFields()
        Try

            lstFields.DataSource = Nothing

            ' Opportunity descriptors are iterated as the general mutable-entity descriptor type
            ' but are filtered the same way as the other entities.
            For Each ofield As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                If ofield.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(ofield)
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
