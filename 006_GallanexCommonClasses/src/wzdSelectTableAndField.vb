' Dialog that lets the user pick an entity from a small icon grid, then pick one of that entity's
' fields, optionally narrowed to one Act field data type. The constructor fills the grid with a
' row for the caller's entity followed by fixed rows for contacts, companies, groups and
' opportunities. It then fills the type combo and preselects the caller's default type. Any change
' of grid selection or of type calls RefreshList, which records the selected row's ViewName and
' calls PopulateFieldList. That method dispatches on the row's ViewKey to one of the Populate
' methods and records the matching ACTData table, and the caller reads the choice back through
' GetEntityName and GetFieldName.
#Region "	Imports..."

Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Globals
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Utilities

Imports System.Data.SqlClient

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Controls
Imports Gallanex.Common.Classes.CustomControls

#End Region

Public Class wzdSelectTableAndField : Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Private Variables"
    ''' <summary>
    ''' Act framework session used for the field descriptors, the custom entity managers and the
    ''' workgroup supplemental file path.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Starts as the caller's table type and is overwritten by PopulateFieldList with the table
    ''' matching the view row last loaded; custom rows give TBL_CUSTOM and the Document key gives
    ''' NONE.
    ''' </summary>
    Private ACTDatabasesTypes As ACTData.ACTTableName
    ''' <summary>
    ''' Initially the caller's entity name, used for the first grid row and its icon file name.
    ''' RefreshList replaces it with the ViewName of the selected row, so after the user picks the
    ''' contacts row it holds Contacts.
    ''' </summary>
    Private Entityname As String
    Private oDSSubEntities As New System.Data.DataSet()
#End Region

#Region " Constructor "
    ''' <summary>
    ''' The grid is filled before the type combo because setting the combo's index raises
    ''' cboFieldTypes_SelectedIndexChanged. The RefreshList that follows reads the grid's selected
    ''' row.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As ACTData.ACTTableName, _
                            ByVal DefautlACTFieldType As String, ByVal Entityname As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Me.Entityname = Entityname
        PopulateGridExList()
        PopulateFieldTypes()
        cboFieldTypes.SelectedIndex = 0

        ' Maps the caller's type name to the FieldDataType value to preselect. For example,
        ' "Email" selects FieldDataType.Email, while a name matching no case, such as "Phone
        ' number", falls back to Character.
        Select Case DefautlACTFieldType
            Case "AnnualEvent"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.AnnualEvent
            Case "Calculated"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Calculated
            Case "Character"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Character
            Case "Currency"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Currency
            Case "Date"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Date
            Case "DateTime"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.DateTime
            Case "Decimal"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Decimal
            Case "Email"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Email
            Case "InitialCaps"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.InitialCaps
            Case "Lowercase"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Lowercase
            Case "Memo"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Memo
            Case "Number"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Number
            Case "Phone"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Phone
            Case "Picture"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Picture
            Case "Time"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Time
            Case "TinyInt"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.TinyInt
            Case "Uppercase"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Uppercase
            Case "Url"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Url
            Case "YesNo"
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.YesNo
            Case Else
                Me.cboFieldTypes.SelectedItem = Act.Framework.Database.FieldDataType.Character
        End Select
        ' Explicit refresh so the field list matches the final type selection even when assigning
        ' SelectedItem raised no change event, for instance when that item was already selected.
        RefreshList()
    End Sub
#End Region

#Region " Private Subs "
    ''' <summary>
    ''' Rebuilds the field list for the first selected grid row; with no selection it does nothing
    ''' and the list keeps its contents. Exceptions are logged rather than rethrown, so the dialog
    ''' stays open with whatever the list holds.
    ''' </summary>
    Private Sub RefreshList()
        Try
            If Me.GridEXToolbar.SelectedItems.Count = 0 Then 

            Else
                ' ViewName, not ViewKey, is stored, so GetEntityName reports the grid caption
                ' (Company, Groups, Opportunties) rather than the Act.UI view key.
                Entityname = GridEXToolbar.SelectedItems(0).GetRow.DataRow("ViewName")
                Me.PopulateFieldList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshList")
        End Try
    End Sub
    ''' <summary>
    ''' Icons are kept in the data table as Icon objects, but the grid cell takes an Image, so each
    ''' record row converts its icon to a bitmap as it loads. Rows of other types are left alone.
    ''' </summary>
    Private Sub GridEX1_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXToolbar.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.Cells("icon").Image = CType(e.Row.DataRow.item("icon"), Icon).ToBitmap
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_LoadingRow")
        End Try

    End Sub
    Private Sub cboTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.RefreshList()
    End Sub
    ''' <summary>
    ''' Selecting a different entity row reloads the list with that entity's fields.
    ''' </summary>
    Private Sub GridEXToolbar_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXToolbar.SelectionChanged
        Me.RefreshList()
    End Sub
    ''' <summary>
    ''' Reloads the list for the current entity under the new filter. This also fires while
    ''' PopulateFieldTypes and the constructor set the index.
    ''' </summary>
    Private Sub cboFieldTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldTypes.SelectedIndexChanged
        Me.RefreshList()
    End Sub
#End Region

#Region " Populate Methods"
    ''' <summary>
    ''' Rebuilds the ViewNames table from scratch and rebinds the grid, trying to keep the previous
    ''' current row position. Row order is fixed: position 0 is the caller's entity, then Contacts,
    ''' Company, Groups and Opportunties.
    ''' </summary>
    Public Sub PopulateGridExList()
        Dim oDR As System.Data.DataRow

        Try
            ' Captured before the data source is cleared so the same position can be restored
            ' after rebinding.
            Dim SelectedRow As Integer = GridEXToolbar.Row
            odsViewNames.Tables("ViewNames").Rows.Clear()
            GridEXToolbar.DataSource = Nothing
            oDR = odsViewNames.Tables("ViewNames").NewRow
            oDR = odsViewNames.Tables("ViewNames").NewRow
            oDR.Item("Visible") = True
            ' Default icon for the caller's entity row, replaced below when a matching picture
            ' file exists.
            oDR.Item("Icon") = Images.ConvertBitmaptoIcon(Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp"))
            Dim oBitmap As Bitmap
            oBitmap = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Custom_32x32.png")
            Try
                ' Looks for a picture named after the entity under the workgroup's supplemental
                ' folder; for an entity named Projects the path ends in
                ' \Gallanex\Toolkit\Projects.jpg. Any failure in this block is swallowed, so the
                ' default icon remains.
                Dim sIcon As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.Entityname & ".jpg"
                If IO.File.Exists(sIcon) = True Then
                    Using stream As New System.IO.FileStream(sIcon, IO.FileMode.Open)
                        Using oImage As System.Drawing.Image = System.Drawing.Image.FromStream(stream)
                            ' Copying into a new Bitmap detaches the picture from the stream,
                            ' since an image read with Image.FromStream needs its stream open.
                            ' Both Using blocks close here, and the copy is what survives them.
                            oBitmap = New Bitmap(oImage)
                        End Using
                    End Using
                    oDR.Item("Icon") = Images.ConvertBitmaptoIcon(oBitmap)
                End If

            Catch ex As Exception
            End Try
            oDR.Item("ViewName") = Me.Entityname
            ' ViewKey equals the entity name for this row, so PopulateFieldList sends it to
            ' PopulateCustomFields unless the name matches a built-in key such as Activity or
            ' Note.
            oDR.Item("ViewKey") = Entityname
            oDR.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oDR)
            oDR = odsViewNames.Tables("ViewNames").NewRow
            oDR.Item("Visible") = True
            oDR.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.IContactListView.ico")
            oDR.Item("ViewName") = "Contacts"
            ' The fixed rows' ViewKey values are the strings PopulateFieldList compares against
            ' after upper-casing both sides, so a key changed here must change there too.
            oDR.Item("ViewKey") = "Act.UI.IContactListView"
            oDR.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oDR)
            oDR = odsViewNames.Tables("ViewNames").NewRow
            oDR.Item("Visible") = True
            oDR.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.ICompanyListView.ico")
            oDR.Item("ViewName") = "Company"
            oDR.Item("ViewKey") = "Act.UI.ICompanyListView"
            oDR.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oDR)
            oDR = odsViewNames.Tables("ViewNames").NewRow
            oDR.Item("Visible") = True
            oDR.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.IGroupListView.ico")
            oDR.Item("ViewName") = "Groups"
            oDR.Item("ViewKey") = "Act.UI.IGroupListView"
            oDR.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oDR)
            oDR = odsViewNames.Tables("ViewNames").NewRow
            oDR.Item("Visible") = True
            oDR.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.IOpportunityView.ico")
            oDR.Item("ViewName") = "Opportunties"
            oDR.Item("ViewKey") = "Act.UI.IOpportunityView"
            oDR.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oDR)

            ' Rebinding with the rebuilt table and refetching reloads the rows, so LoadingRow
            ' converts each stored icon again.
            GridEXToolbar.SetDataBinding(odsViewNames.Tables("ViewNames"), "")
            GridEXToolbar.Refetch()
            GridEXToolbar.Refresh()
            GridEXToolbar.RootTable.RowHeight = 34
            GridEXToolbar.RootTable.Columns("icon").Width = 28

            ' Restoring the saved position can fail when it is not valid for the new rows. Errors
            ' are ignored so the grid keeps its default row.
            Try
                GridEXToolbar.Row = SelectedRow
                GridEXToolbar.EnsureVisible()
            Catch ex As Exception

            End Try

        Catch ex As Exception
            LogError.Write(ex, "frmIntellFind:PopulateGridExList")
        End Try
    End Sub
    ''' <summary>
    ''' Item 0 is the string All and the rest are FieldDataType values. Every field-descriptor
    ''' Populate method treats SelectedIndex 0 as no filter and otherwise compares each field's
    ''' ACTFieldType with SelectedItem.
    ''' </summary>
    Friend Sub PopulateFieldTypes()
        Me.cboFieldTypes.Items.Add("All")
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
        ' Setting the index raises SelectedIndexChanged, which refreshes the field list under the
        ' All filter.
        Me.cboFieldTypes.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Dispatches on the current grid row's ViewKey, upper-cased so the match ignores case. The
    ''' Company row's key becomes ACT.UI.ICOMPANYLISTVIEW, which selects PopulateCompanyFields and
    ''' TBL_COMPANY. A custom row keyed Projects becomes PROJECTS, matches nothing and goes to
    ''' PopulateCustomFields.
    ''' </summary>
    Private Sub PopulateFieldList()
        Dim sEntityname As String

        Try
            ' The data source is released before the items are cleared. PopulateDocumentsFields
            ' binds a data source while the other Populate methods add items directly, so each
            ' load starts from an unbound, empty list.
            Me.lstFields.DataSource = Nothing
            Me.lstFields.Items.Clear()

            ' With no current row the list stays empty and the table type keeps its previous
            ' value.
            If GridEXToolbar.GetRow Is Nothing Then

            Else
                sEntityname = GridEXToolbar.GetRow().DataRow("ViewKey").ToString().ToUpper()
                ' The Activity, Document, History and Note keys are not among the fixed grid rows.
                ' These branches are reached only when the caller's entity name equals one of
                ' those words, ignoring case.
                If sEntityname = "Activity".ToUpper() Then
                    PopulateActivityFields()
                    Me.ACTDatabasesTypes = ACTData.ACTTableName.TBL_ACTIVITY
                ElseIf sEntityname = "Act.UI.IContactListView".ToString().ToUpper() Then
                    Me.PopulateContactFields()
                    Me.ACTDatabasesTypes = ACTData.ACTTableName.TBL_CONTACT
                ElseIf sEntityname = "Act.UI.ICompanyListView".ToString().ToUpper() Then
                    Me.PopulateCompanyFields()
                    Me.ACTDatabasesTypes = ACTData.ACTTableName.TBL_COMPANY
                ElseIf sEntityname = "Document".ToUpper() Then
                    Me.PopulateDocumentsFields()
                    Me.ACTDatabasesTypes = ACTData.ACTTableName.NONE
                ElseIf sEntityname = "Act.UI.IGroupListView".ToString().ToUpper() Then
                    Me.PopulateGroupFields()
                    Me.ACTDatabasesTypes = ACTData.ACTTableName.TBL_GROUP
                ElseIf sEntityname = "History".ToUpper() Then
                    Me.PopulateHistoryFields()
                    Me.ACTDatabasesTypes = ACTData.ACTTableName.TBL_HISTORY
                ElseIf sEntityname = "Note".ToUpper() Then
                    Me.PopulateNoteFields()
                    Me.ACTDatabasesTypes = ACTData.ACTTableName.TBL_NOTE
                ElseIf sEntityname = "Act.UI.IOpportunityView".ToString().ToUpper() Then
                    Me.PopulateOpportunityFields()
                    Me.ACTDatabasesTypes = ACTData.ACTTableName.TBL_OPPORTUNITY
                Else
                    ' The key is passed on upper-cased, so the custom entity lookup receives the
                    ' name in capitals.
                    PopulateCustomFields(GridEXToolbar.GetRow().DataRow("ViewKey").ToString().ToUpper())
                    Me.ACTDatabasesTypes = ACTData.ACTTableName.TBL_CUSTOM
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:RefreshFieldList")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the activity field descriptors from the framework and adds either all of them or, when
    ''' the filter is not All, only those whose ACTFieldType equals the selected type. With Date
    ''' selected, only descriptors of type Date are added.
    ''' </summary>
    Public Sub PopulateActivityFields()
        Dim oFieldList As DBFieldDescriptor()
        Dim i As Integer

        Try
            Me.lstFields.DataSource = Nothing

            oFieldList = Me.HostFramework.Activities.GetFieldDescriptors
            For i = 0 To oFieldList.Length - 1 Step 1
                Dim ofield As ActivityFieldDescriptor = oFieldList(i)
                If Me.cboFieldTypes.SelectedIndex = 0 Then
                    lstFields.Items.Add(ofield)
                Else
                    ' SelectedItem is an Object holding a FieldDataType, so this compares enum
                    ' values through late binding.
                    If ofield.ACTFieldType = Me.cboFieldTypes.SelectedItem Then
                        lstFields.Items.Add(ofield)
                    End If
                End If
            Next
            ' Display and value members name properties of the descriptor objects added above;
            ' DisplayName is what the user sees.
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ActivityFields")
        End Try
    End Sub
    ''' <summary>
    ''' Same filtering as the activity list, applied to the company field descriptors.
    ''' </summary>
    Public Sub PopulateCompanyFields()
        Dim oFieldList As DBFieldDescriptor()
        Dim i As Integer

        Try
            Me.lstFields.DataSource = Nothing

            oFieldList = Me.HostFramework.Companies().GetFieldDescriptors
            For i = 0 To oFieldList.Length - 1 Step 1
                Dim ofield As CompanyFieldDescriptor = oFieldList(i)
                If Me.cboFieldTypes.SelectedIndex = 0 Then
                    Me.lstFields.Items.Add(ofield)
                Else
                    If ofield.ACTFieldType = Me.cboFieldTypes.SelectedItem Then
                        lstFields.Items.Add(ofield)
                    End If
                End If
            Next

            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CompanyFields")
        End Try
    End Sub
    ''' <summary>
    ''' Same filtering as the activity list, applied to the contact field descriptors.
    ''' </summary>
    Public Sub PopulateContactFields()
        Dim oFieldList As DBFieldDescriptor()
        Dim i As Integer

        Try
            Me.lstFields.DataSource = Nothing

            oFieldList = Me.HostFramework.Contacts().GetFieldDescriptors
            For i = 0 To oFieldList.Length - 1 Step 1
                Dim ofield As ContactFieldDescriptor = oFieldList(i)
                If Me.cboFieldTypes.SelectedIndex = 0 Then
                    Me.lstFields.Items.Add(ofield)
                Else
                    If ofield.ACTFieldType = Me.cboFieldTypes.SelectedItem Then
                        lstFields.Items.Add(ofield)
                    End If
                End If
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ContactFields")
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a custom entity descriptor by name, then its sub-entity manager typed with
    ''' CustomSubEntityGallanex, and lists that manager's field descriptors under the same type
    ''' filter. A Nothing name, a missing descriptor or a missing manager each leave the list empty.
    ''' The display and value members are still set unless the name is Nothing.
    ''' </summary>
    Public Sub PopulateCustomFields(ByVal sEntityname As String)
        Dim oEntityDescriptor As Object

        Try
            Me.lstFields.DataSource = Nothing

            If sEntityname Is Nothing Then

            Else
                oEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, sEntityname)
                If oEntityDescriptor Is Nothing = False Then

                    Dim oCustomEtities As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(oEntityDescriptor)
                    If oCustomEtities Is Nothing = False Then

                        Dim oFields As Act.Framework.CustomEntities.CustomEntityFieldDescriptor() = oCustomEtities.GetCustomEntityFieldDescriptors()

                        For i As Integer = 0 To oFields.Length - 1
                            Dim oField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = oFields(i)

                            If Me.cboFieldTypes.SelectedIndex = 0 Then
                                Me.lstFields.Items.Add(oField)
                            Else
                                If oField.ACTFieldType = Me.cboFieldTypes.SelectedItem Then
                                    Me.lstFields.Items.Add(oField)
                                End If
                            End If
                        Next

                    End If

                End If
                Me.lstFields.DisplayMember = "DisplayName"
                Me.lstFields.ValueMember = "Value"
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CustomFields")
        End Try
    End Sub
    ''' <summary>
    ''' Binds the merge fields from Documents.GetDocumentMergeFields directly as the data source and
    ''' shows their Name. The type filter is not applied to this list.
    ''' </summary>
    Public Sub PopulateDocumentsFields()
        Try
            Me.lstFields.DataSource = Nothing

            Me.lstFields.DataSource = Documents.GetDocumentMergeFields(Me.HostFramework, False)
            Me.lstFields.DisplayMember = "Name"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_DocumentsFields")
        End Try
    End Sub
    ''' <summary>
    ''' Same filtering as the activity list, applied to the group field descriptors.
    ''' </summary>
    Public Sub PopulateGroupFields()
        Dim oFieldList As DBFieldDescriptor()
        Dim i As Integer

        Try
            Me.lstFields.DataSource = Nothing

            oFieldList = Me.HostFramework.Groups.GetFieldDescriptors
            For i = 0 To oFieldList.Length - 1 Step 1
                Dim ofield As GroupFieldDescriptor = oFieldList(i)
                If Me.cboFieldTypes.SelectedIndex = 0 Then
                    Me.lstFields.Items.Add(ofield)
                Else

                    If ofield.ACTFieldType = Me.cboFieldTypes.SelectedItem Then
                        lstFields.Items.Add(ofield)
                    End If
                End If
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_GroupFields")
        End Try
    End Sub
    ''' <summary>
    ''' Same filtering as the activity list, applied to the history field descriptors.
    ''' </summary>
    Public Sub PopulateHistoryFields()
        Dim oFieldList As DBFieldDescriptor()
        Dim i As Integer

        Try
            Me.lstFields.DataSource = Nothing

            oFieldList = Me.HostFramework.Histories.GetFieldDescriptors
            For i = 0 To oFieldList.Length - 1 Step 1
                Dim ofield As HistoryFieldDescriptor = oFieldList(i)
                If Me.cboFieldTypes.SelectedIndex = 0 Then
                    Me.lstFields.Items.Add(ofield)
                Else
                    If ofield.ACTFieldType = Me.cboFieldTypes.SelectedItem Then
                        lstFields.Items.Add(ofield)
                    End If
                End If
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_HistoryFields")
        End Try
    End Sub
    ''' <summary>
    ''' Same filtering as the activity list, applied to the note field descriptors.
    ''' </summary>
    Public Sub PopulateNoteFields()
        Dim oFieldList As DBFieldDescriptor()
        Dim i As Integer

        Try
            Me.lstFields.DataSource = Nothing

            oFieldList = Me.HostFramework.Notes.GetFieldDescriptors
            For i = 0 To oFieldList.Length - 1 Step 1
                Dim ofield As NoteFieldDescriptor = oFieldList(i)
                If Me.cboFieldTypes.SelectedIndex = 0 Then
                    Me.lstFields.Items.Add(ofield)
                Else
                    If ofield.ACTFieldType = Me.cboFieldTypes.SelectedItem Then
                        lstFields.Items.Add(ofield)
                    End If
                End If
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_NoteFields")
        End Try
    End Sub
    ''' <summary>
    ''' Opportunity descriptors are read as MutableEntityFieldDescriptor; the filtering matches the
    ''' other lists.
    ''' </summary>
    Public Sub PopulateOpportunityFields()
        Dim oFieldList As DBFieldDescriptor()
        Dim i As Integer

        Try
            Me.lstFields.DataSource = Nothing

            oFieldList = Me.HostFramework.Opportunities.GetFieldDescriptors
            For i = 0 To oFieldList.Length - 1 Step 1
                Dim ofield As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = oFieldList(i)
                If Me.cboFieldTypes.SelectedIndex = 0 Then
                    Me.lstFields.Items.Add(ofield)
                Else
                    If ofield.ACTFieldType = Me.cboFieldTypes.SelectedItem Then
                        lstFields.Items.Add(ofield)
                    End If
                End If
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_OpportunityFields")
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Returns the ViewName of the row last loaded by RefreshList, or the constructor's entity name
    ''' if no row was selected.
    ''' </summary>
    Public ReadOnly Property GetEntityName() As String
        Get
            Return Entityname
        End Get
    End Property
    ''' <summary>
    ''' Returns an empty string when no field is selected. Otherwise it returns the selected item's
    ''' Alias, or its DisplayName when Alias compares equal to Nothing, with both members read
    ''' late-bound from the selected object.
    ''' </summary>
    Public ReadOnly Property GetFieldName() As String
        Get
            If lstFields.SelectedItem Is Nothing Then
                Return String.Empty
            Else
                ' IIf evaluates both arguments before choosing, so Alias and DisplayName are both
                ' read whichever one is returned.
                Return IIf(lstFields.SelectedItem.[Alias] = Nothing, lstFields.SelectedItem.DisplayName, lstFields.SelectedItem.[Alias])
            End If
        End Get
    End Property

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged

    End Sub
End Class
