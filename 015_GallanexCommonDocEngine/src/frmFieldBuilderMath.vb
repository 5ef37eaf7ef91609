' Provides a dialog for writing a small VB formula from database fields. It combines a grid of
' tables, a field list filtered by data type, and a rich-text editor in which chosen fields become
' bracketed text fields. Choosing a grid row or a type calls RefreshList, which stores the row's
' name in Entityname and, through PopulateFieldList, refills lstFields and sets ACTDatabasesTypes;
' AddField then reads both to build the inserted name. Canned-routine buttons put sample code into
' the editor, and Test compiles the editor text and lists the errors. A caller constructs the
' form, may call SetFormula, shows it, and on an OK result reads the text back with GetFormula.
Imports Act.Framework.ComponentModel
Imports Act.Framework
Imports Act.UI
Imports System.IO
Imports System.ComponentModel
Imports System.CodeDom
Imports System.CodeDom.Compiler
Imports System.Text
Imports TXTextControl
Imports Act.Framework.Database
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Views
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Janus.Windows.GridEX
Imports Act.Framework.CustomEntities
Public Class frmFieldBuilderMath
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Friend Shared LoadSettings As New TXTextControl.LoadSettings
    ''' <summary>
    ''' Created in the constructor rather than by the designer; declaring it WithEvents is what lets
    ''' the Handles clauses below attach to it.
    ''' </summary>
    Friend WithEvents TextControl1 As TXTextControl.TextControl

    Dim HostApplication As ActApplication
    ''' <summary>
    ''' HostFramework supplies the field descriptors, the custom entity lookups and the workgroup
    ''' folder used throughout the form.
    ''' </summary>
    Dim HostFramework As ActFramework
    ''' <summary>
    ''' Kind of table whose fields lstFields currently shows. The constructor sets it and
    ''' PopulateFieldList resets it on every reload; AddField switches on its numeric value to
    ''' decide how to cast the selected item and which prefix goes before an alias.
    ''' </summary>
    Dim ACTDatabasesTypes As ACTTableName
    ''' <summary>
    ''' Starts as the constructor argument and is overwritten by RefreshList with the ViewName of
    ''' the selected grid row. The no-argument PopulateCustomFields looks up the custom entity by
    ''' it, and AddField puts it into the CUST_ prefix.
    ''' </summary>
    Dim Entityname As String
    ''' <summary>
    ''' Supplies the display labels for the four fixed grid rows and the module list loaded in the
    ''' constructor.
    ''' </summary>
    Dim Preferences As Preferences_Impact
    ''' <summary>
    ''' Replaced in the constructor by Preferences.LoadModulesDataSet; PopulateGridExList adds one
    ''' grid row for each entry flagged as a custom table.
    ''' </summary>
    Dim AvailViewsDataTable As New Gallanex.Common.Classes.ModuleOptions.AvailViewsDataTable


    ''' <summary>
    ''' Setup runs in a fixed order. Host references and preferences come first because the field
    ''' loaders and grid labels read them. The editor is created next and the list filled for the
    ''' kind passed in. Last come the grid rows, the type list and a final RefreshList, so the
    ''' visible list matches the selected grid row and type.
    ''' </summary>
    Sub New(ByVal HostApplication As ActApplication, ByVal oPreferences As Preferences_Impact, ByVal ACTDatabasesTypes As ACTTableName, ByVal sEntityname As String, ByVal lShowCustom As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        HostFramework = HostApplication.ActFramework

        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Entityname = sEntityname
        If Not oPreferences Is Nothing Then
            Preferences = oPreferences
        Else
            ' When the caller passes no preferences object, one is built from a folder below the
            ' user's Personal folder, keyed by the entity name and the current database.
            Preferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V5\\Gallanex.UI.Toolkit\", Entityname, HostFramework.CurrentDatabase)
        End If

        TextControl1 = New TextControl
        TextControl1.Anchor = 22
        ' Only the Contact and ContactCustom kinds load fields here; every other kind waits for
        ' the RefreshList at the end of the constructor.
        Select Case Me.ACTDatabasesTypes
            Case ACTTableName.Contact
                PopulateContactFields()
            Case ACTTableName.ContactCustom
                PopulateCustomFields()
        End Select
        GroupBox1.Controls.Add(TextControl1)
        ' A control has only one parent, so adding the editor to pnlEditor right after GroupBox1
        ' moves it there, where Dock.Fill makes it fill the panel.
        pnlEditor.Controls.Add(TextControl1)
        TextControl1.Dock = DockStyle.Fill
        TextControl1.Visible = True
        TextControl1.BringToFront()

        ' Must run before PopulateGridExList, which reads this table to add the custom-table rows.
        AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)

        PopulateGridExList(lShowCustom)

        ' Setting the Memo selection inside PopulateFieldTypes raises SelectedIndexChanged, which
        ' itself calls RefreshList, so the list starts with the Memo fields of the selected grid
        ' row.
        PopulateFieldTypes()
        RefreshList()
        TextControl1.Focus()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid's ViewNames table from scratch. Four fixed rows come first, for contacts,
    ''' companies, groups and opportunities, then one row per custom-table view. Each row's ViewKey
    ''' is the value PopulateFieldList and GridEX1_LoadingRow switch on. Errors are logged, not
    ''' raised.
    ''' </summary>
    Public Sub PopulateGridExList(ByVal lShowCustom As Boolean)
        Try

            Dim SelectedRowPosition As Integer = Me.GridEXToolbar.Row 'save selected row (prevents events firing every time the rowindex is changed in the gridex lists)
            ' Rows are cleared and the binding dropped before new rows go in, so calling this
            ' again never duplicates rows.
            Me.odsViewNames.Tables("ViewNames").Rows.Clear()
            Me.GridEXToolbar.DataSource = Nothing
            Dim sViewName As String = String.Empty
            Dim drNew As DataRow

            drNew = odsViewNames.Tables("ViewNames").NewRow
            drNew.Item("Visible") = True
            ' A label stored in preferences overrides the built-in name, and Nothing from GetValue
            ' falls back to the literal; the next three rows repeat this pattern.
            sViewName = Preferences.GetValue("ACT.Entity.Contact.Text")
            If sViewName Is Nothing Then drNew.Item("ViewName") = "Contacts" Else drNew.Item("ViewName") = sViewName
            ' This key string is matched against the same literals in PopulateFieldList and
            ' GridEX1_LoadingRow, so renaming it means changing all three places.
            drNew.Item("ViewKey") = "Act.UI.IContactListView"
            drNew.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(drNew)

            drNew = odsViewNames.Tables("ViewNames").NewRow
            drNew.Item("Visible") = True
            sViewName = Preferences.GetValue("ACT.Entity.Company.Text")
            If sViewName Is Nothing Then drNew.Item("ViewName") = "Company" Else drNew.Item("ViewName") = sViewName
            drNew.Item("ViewKey") = "Act.UI.ICompanyListView"
            drNew.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(drNew)

            drNew = odsViewNames.Tables("ViewNames").NewRow
            drNew.Item("Visible") = True
            sViewName = Preferences.GetValue("ACT.Entity.Group.Text")
            If sViewName Is Nothing Then drNew.Item("ViewName") = "Groups" Else drNew.Item("ViewName") = sViewName
            drNew.Item("ViewKey") = "Act.UI.IGroupListView"
            drNew.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(drNew)

            drNew = odsViewNames.Tables("ViewNames").NewRow
            drNew.Item("Visible") = True
            sViewName = Preferences.GetValue("ACT.Entity.Opportunity.Text")
            If sViewName Is Nothing Then drNew.Item("ViewName") = "Opportunties" Else drNew.Item("ViewName") = sViewName
            drNew.Item("ViewKey") = "Act.UI.IOpportunityView"
            drNew.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(drNew)

            If lShowCustom Then
            End If


            If lShowCustom Then
            End If

            For Each Availview As Gallanex.Common.Classes.ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows

                ' Custom rows use the view name both as label and as ViewKey. PopulateFieldList
                ' does not recognise that key, takes Case Else and passes it on as the custom
                ' entity name. No ImageKey is set here; GridEX1_LoadingRow supplies the icon.
                If Availview.ViewIsCustomTable Then
                    drNew = odsViewNames.Tables("ViewNames").NewRow
                    drNew.Item("Visible") = True
                    drNew.Item("ViewName") = Availview.ViewName
                    drNew.Item("ViewKey") = Availview.ViewName
                    Me.odsViewNames.Tables("ViewNames").Rows.Add(drNew)
                End If
            Next

            ' Binding happens only after every row has been added; the row height and icon column
            ' width are applied after binding.
            GridEXToolbar.SetDataBinding(Me.odsViewNames.Tables("ViewNames"), "")
            GridEXToolbar.Refetch()
            GridEXToolbar.Refresh()
            GridEXToolbar.RootTable.RowHeight = 34
            Me.GridEXToolbar.RootTable.Columns("icon").Width = 28


            Try
                ' The saved index is restored after rebinding, so the same position stays selected
                ' only if the row order is unchanged. If the index no longer fits, the exception
                ' is swallowed and the grid keeps its default position.
                GridEXToolbar.Row = SelectedRowPosition
                GridEXToolbar.EnsureVisible()

            Catch ex As Exception

            End Try
        Catch ex As Exception


            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntellFind:PopulateGridExList")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the type combo with sixteen FieldDataType values in the order shown and selects Memo.
    ''' Each descriptor-based loader compares fields against SelectedItem, so only fields of the
    ''' chosen type are listed.
    ''' </summary>
    Friend Sub PopulateFieldTypes()
        Me.cboFieldTypes.Items.Add(FieldDataType.Currency)
        Me.cboFieldTypes.Items.Add(FieldDataType.Boolean)
        Me.cboFieldTypes.Items.Add(FieldDataType.DateTime)
        Me.cboFieldTypes.Items.Add(FieldDataType.Decimal)
        Me.cboFieldTypes.Items.Add(FieldDataType.File)
        Me.cboFieldTypes.Items.Add(FieldDataType.Float)
        Me.cboFieldTypes.Items.Add(FieldDataType.Text)
        Me.cboFieldTypes.Items.Add(FieldDataType.Integer)
        Me.cboFieldTypes.Items.Add(FieldDataType.LongText)
        Me.cboFieldTypes.Items.Add(FieldDataType.Map)
        Me.cboFieldTypes.Items.Add(FieldDataType.Memo)
        Me.cboFieldTypes.Items.Add(FieldDataType.Picture)
        Me.cboFieldTypes.Items.Add(FieldDataType.ShortDate)
        Me.cboFieldTypes.Items.Add(FieldDataType.SmartCode)
        Me.cboFieldTypes.Items.Add(FieldDataType.Unknown)
        Me.cboFieldTypes.Items.Add(FieldDataType.WebAddress)
        ' Setting the selection raises cboFieldTypes.SelectedIndexChanged, which calls
        ' RefreshList.
        Me.cboFieldTypes.SelectedItem = FieldDataType.Memo
        Me.cboFieldTypes.SelectedValue = FieldDataType.Memo
    End Sub

    ''' <summary>
    ''' Clears the field list and reloads it for the grid's current row. It picks the loader by
    ''' ViewKey and records the matching table kind in ACTDatabasesTypes for AddField. Keys are
    ''' compared in upper case, so letter case in ViewKey does not matter. With no current row the
    ''' list stays empty.
    ''' </summary>
    Private Sub PopulateFieldList()
        Try
            lstFields.DataSource = Nothing
            lstFields.Items.Clear()

            If GridEXToolbar.GetRow() Is Nothing Then Exit Sub
            ' A custom view whose name equals one of the words below, in any letter case, takes
            ' that branch instead of Case Else.
            Select Case (GridEXToolbar.GetRow.DataRow("ViewKey").ToString.ToUpper)
                Case "Activity".ToUpper
                    PopulateActivityFields()
                    ACTDatabasesTypes = ACTTableName.Activity
                Case "Association".ToUpper
                    PopulateAssociationFields()
                    ACTDatabasesTypes = ACTTableName.Association
                Case "Act.UI.IContactListView".ToString.ToUpper
                    PopulateContactFields()
                    ACTDatabasesTypes = ACTTableName.Contact
                Case "Act.UI.ICompanyListView".ToString.ToUpper
                    PopulateCompanyFields()
                    ACTDatabasesTypes = ACTTableName.Company

                Case "Document".ToUpper
                    PopulateDocumentsFields()
                    ACTDatabasesTypes = ACTTableName.None ' don't have a table name yet
                Case "Act.UI.IGroupListView".ToString.ToUpper
                    PopulateGroupFields()
                    ACTDatabasesTypes = ACTTableName.Group
                Case "History".ToUpper
                    PopulateHistoryFields()
                    ACTDatabasesTypes = ACTTableName.History

                Case "Note".ToUpper
                    PopulateNoteFields()
                    ACTDatabasesTypes = ACTTableName.Note
                Case "Act.UI.IOpportunityView".ToString.ToUpper
                    PopulateOpportunityFields()
                    ACTDatabasesTypes = ACTTableName.Opportunity


                Case Else
                    ' The key passed on is upper-cased, and for custom rows it is the view name,
                    ' so a view named Projects is looked up as PROJECTS.
                    PopulateCustomFields(GridEXToolbar.GetRow.DataRow("ViewKey").ToString.ToUpper)
                    ACTDatabasesTypes = ACTTableName.ContactCustom
            End Select

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:RefreshFieldList")
        End Try
    End Sub

    ''' <summary>
    ''' Loads activity descriptors and keeps only those whose ACTFieldType equals the selected type.
    ''' Items are added directly rather than bound, so DataSource is cleared first. The company,
    ''' contact, group, history, note and opportunity loaders below follow the same pattern.
    ''' </summary>
    Public Sub PopulateActivityFields()
        Try
            lstFields.DataSource = Nothing
            Dim fd() As DBFieldDescriptor = HostFramework.Activities.GetFieldDescriptors()
            Dim item As ActivityFieldDescriptor
            Dim i As Integer
            For i = 0 To fd.Length - 1
                item = fd(i)
                ' Example: with DateTime selected, a Memo descriptor is skipped and a DateTime
                ' descriptor is added.
                If item.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(item)
                End If
            Next
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_ActivityFields")
        End Try
    End Sub

    ''' <summary>
    ''' Association fields come from a helper as a bound list shown by Name; unlike the descriptor
    ''' loaders, they are not filtered by the selected type.
    ''' </summary>
    Public Sub PopulateAssociationFields()
        Try
            lstFields.DataSource = Nothing
            lstFields.DataSource = Gallanex.Common.Classes.Associations.GetAssociationMergeFields(HostApplication, HostFramework, False)
            lstFields.DisplayMember = "Name"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_AssociationFields")
        End Try
    End Sub
    Public Sub PopulateCompanyFields()
        Try
            lstFields.DataSource = Nothing

            Dim item As CompanyFieldDescriptor
            Dim fd() As DBFieldDescriptor = HostFramework.Companies.GetFieldDescriptors()
            Dim i As Integer
            For i = 0 To fd.Length - 1
                item = fd(i)
                If item.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(item)
                End If
            Next
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_CompanyFields")
        End Try
    End Sub
    ''' <summary>
    ''' Called directly by the constructor for the Contact kind, as well as through
    ''' PopulateFieldList.
    ''' </summary>
    Public Sub PopulateContactFields()
        Try
            lstFields.DataSource = Nothing
            Dim item As ContactFieldDescriptor
            Dim fd() As DBFieldDescriptor = HostFramework.Contacts.GetFieldDescriptors
            Dim i As Integer
            For i = 0 To fd.Length - 1
                item = fd(i)
                If item.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(item)
                End If
            Next
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_ContactFields")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the fields of the custom entity named by the argument. Each step stops quietly when
    ''' its lookup returns Nothing, so no name, no matching descriptor or no sub-entity manager
    ''' leaves the list empty. Unlike the no-argument overload, this one filters by the selected
    ''' type and does not sort.
    ''' </summary>
    Public Sub PopulateCustomFields(ByVal sEntityname As String)
        Try
            lstFields.DataSource = Nothing
            If Not sEntityname Is Nothing Then
                Dim ced As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityname)
                If Not ced Is Nothing Then
                    Dim m As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(ced)
                    If Not m Is Nothing Then
                        Dim item As CustomEntityFieldDescriptor
                        Dim fieldDescs As CustomEntityFieldDescriptor() = m.GetCustomEntityFieldDescriptors
                        Dim i As Integer
                        For i = 0 To fieldDescs.Length - 1
                            item = fieldDescs(i)
                            If item.ACTFieldType = cboFieldTypes.SelectedItem Then
                                lstFields.Items.Add(item)
                            End If
                        Next
                    End If
                End If
                ' Display and value members are set only when a name was given.
                lstFields.DisplayMember = "DisplayName"
                lstFields.ValueMember = "Value"
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_CustomFields")
        End Try
    End Sub

    ''' <summary>
    ''' Document fields come from a helper as a bound list shown by Name and, like associations, are
    ''' not filtered by type.
    ''' </summary>
    Public Sub PopulateDocumentsFields()
        Try
            lstFields.DataSource = Nothing
            lstFields.DataSource = Gallanex.Common.Classes.Documents.GetDocumentMergeFields(HostFramework, False)
            lstFields.DisplayMember = "Name"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_DocumentsFields")
        End Try
    End Sub

    Public Sub PopulateGroupFields()
        Try
            lstFields.DataSource = Nothing

            Dim item As GroupFieldDescriptor
            Dim fd() As DBFieldDescriptor = HostFramework.Groups.GetFieldDescriptors
            Dim i As Integer
            For i = 0 To fd.Length - 1
                item = fd(i)
                If item.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(item)
                End If
            Next
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_GroupFields")
        End Try
    End Sub
    Public Sub PopulateHistoryFields()
        Try
            lstFields.DataSource = Nothing
            Dim item As HistoryFieldDescriptor
            Dim fd() As DBFieldDescriptor = HostFramework.Histories.GetFieldDescriptors
            Dim i As Integer
            For i = 0 To fd.Length - 1
                item = fd(i)
                If item.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(item)
                End If
            Next
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_HistoryFields")
        End Try
    End Sub
    Public Sub PopulateNoteFields()
        Try
            lstFields.DataSource = Nothing
            Dim item As NoteFieldDescriptor
            Dim fd() As DBFieldDescriptor = HostFramework.Notes.GetFieldDescriptors
            Dim i As Integer
            For i = 0 To fd.Length - 1
                item = fd(i)
                If item.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(item)
                End If
            Next
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_NoteFields")
        End Try
    End Sub

    Public Sub PopulateOpportunityFields()
        Try
            lstFields.DataSource = Nothing
            Dim item As OpportunityFieldDescriptor
            Dim fd() As DBFieldDescriptor = HostFramework.Opportunities.GetFieldDescriptors
            Dim i As Integer
            For i = 0 To fd.Length - 1
                item = fd(i)
                If item.ACTFieldType = cboFieldTypes.SelectedItem Then
                    lstFields.Items.Add(item)
                End If
            Next
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmIntelliFind:Populate_OpportunityFields")
        End Try
    End Sub

    ''' <summary>
    ''' Takes the first selected grid row, stores its ViewName in Entityname, then reloads the field
    ''' list. With nothing selected it returns before touching the list, so the previous fields stay
    ''' shown.
    ''' </summary>
    Private Sub RefreshList()
        Try

            If Me.GridEXToolbar.SelectedItems.Count = 0 Then Exit Sub
            ' ViewName keeps its original letter case, which AddField later puts into the CUST_
            ' prefix; PopulateFieldList works from the upper-cased ViewKey instead.
            Entityname = Me.GridEXToolbar.SelectedItems(0).GetRow().DataRow("ViewName")
            PopulateFieldList()
        Catch ex As Exception
            LogError.Write(ex, "RefreshList")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the icon of each record row as the grid loads it. The four fixed keys get embedded
    ''' icons; any other row gets a default custom-table bitmap, which a workgroup picture can
    ''' replace. Exceptions are logged, so one bad row does not stop the grid from loading.
    ''' </summary>
    Private Sub GridEX1_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXToolbar.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Try

                    Select Case e.Row.DataRow("ViewKey")
                        Case "Act.UI.IContactListView"
                            e.Row.Cells("icon").Image = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Act.UI.IContactListView.ico").ToBitmap
                        Case "Act.UI.ICompanyListView"
                            e.Row.Cells("icon").Image = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Act.UI.ICompanyListView.ico").ToBitmap
                        Case "Act.UI.IGroupListView"
                            e.Row.Cells("icon").Image = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Act.UI.IGroupListView.ico").ToBitmap
                        Case "Act.UI.IOpportunityView"
                            e.Row.Cells("icon").Image = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Act.UI.IOpportunityView.ico").ToBitmap
                        Case Else
                            ' Looked up by ViewName. If no descriptor is found, building the
                            ' picture path fails inside its own Try and the default bitmap
                            ' remains.
                            Dim CustomDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, e.Row.DataRow("ViewName"))
                            Dim img As Bitmap = Nothing

                            img = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("NavBarCustomTable32.bmp")
                            e.Row.Cells("icon").Image = img
                            Try
                                ' A picture named after the custom table in the workgroup's
                                ' Gallanex\Toolkit folder replaces the default icon. Any failure
                                ' keeps the default.
                                Dim sPictureNameAndPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\" + CustomDescriptor.Name + ".jpg"
                                If System.IO.File.Exists(sPictureNameAndPath) Then
                                    Using stream As New FileStream(sPictureNameAndPath, FileMode.Open)
                                        Using src As System.Drawing.Image = System.Drawing.Image.FromStream(stream)
                                            ' Image.FromStream needs its stream open for the
                                            ' image's lifetime, so the picture is copied into a
                                            ' new Bitmap; the stream and the source image can then
                                            ' both be disposed without leaving the file locked.
                                            e.Row.Cells("icon").Image = New Bitmap(src)
                                        End Using
                                    End Using
                                End If


                            Catch ex As Exception

                            End Try
                    End Select


                Catch ex As Exception
                    LogError.Write(ex, "GridEXCustomTables_FormattingRow:updateImage")
                End Try
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_LoadingRow")
        End Try
    End Sub
    Private Sub cboTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshList()
    End Sub

    ''' <summary>
    ''' Both the grid selection and the type combo lead to RefreshList, so the field list follows
    ''' the current pair of choices.
    ''' </summary>
    Private Sub GridEXToolbar_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXToolbar.SelectionChanged
        RefreshList()
    End Sub
    Private Sub cboFieldTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFieldTypes.SelectedIndexChanged
        RefreshList()
    End Sub

    ''' <summary>
    ''' Callers read this after the dialog closes with OK; it returns the editor's plain text.
    ''' </summary>
    Public Function GetFormula() As String
        Return TextControl1.Text
    End Function

    ''' <summary>
    ''' Replaces the whole editor content with the given text, so any existing fields go with it.
    ''' </summary>
    Public Function SetFormula(ByVal sFormula As String) As String
        TextControl1.Text = sFormula
    End Function


    Private Sub TextControl1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextControl1.VisibleChanged

    End Sub

    ''' <summary>
    ''' Runs when the caret enters a text field and shows that field's visible text and Name in the
    ''' two labels. For the two special names it also selects list positions 1 and 2, which assumes
    ''' those entries sit at those indices. The macro name only shows a notice, and exceptions are
    ''' ignored.
    ''' </summary>
    Private Sub TextControl1_TextFieldClicked(ByVal sender As Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldEntered
        Try
            If e.TextField.Name = "(Macro)" Then
                MessageBox.Show("Macros are not supported at this time", "Macros", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lblFieldName.Text = ""
                lblFieldSQL.Text = ""
            ElseIf e.TextField.Name = "(Unique Contact ID#)" Then
                lblFieldName.Text = "(Unique Contact ID#)"
                lblFieldSQL.Text = "(Macro)"
                lstFields.SelectedIndex = 1
            ElseIf e.TextField.Name = "(Database - Attachments Folder)" Then
                lblFieldName.Text = "(Database - Attachments Folder)"
                lblFieldSQL.Text = "(Macro)"
                lstFields.SelectedIndex = 2
            Else
                lblFieldName.Text = e.TextField.Text
                lblFieldSQL.Text = e.TextField.Name
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TextControl1_TextFieldEntered(ByVal sender As Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldEntered
        Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListBoxFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        AddField()
    End Sub

    ''' <summary>
    ''' The dialog closes with OK only when TestFormula returns True; otherwise it stays open.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        Try
            If TestFormula() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnClose_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True unless the code inside throws, in which case the error is logged and False
    ''' keeps the dialog open.
    ''' </summary>
    Private Function TestFormula() As Boolean
        Try

            Return True
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' On a right-click, enables each context-menu command according to what the editor can do at
    ''' that moment, then shows the menu at the click point. The Enabled properties take
    ''' InheritableBoolean, which is why each Boolean capability is mapped through IIf.
    ''' </summary>
    Private Sub textControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextControl1.MouseDown
        Try
            Dim pos As Point
            pos = New Point(e.X, e.Y)
            If e.Button = MouseButtons.Right Then
                Me.mnuEdit_Cut.Enabled = IIf(CType(sender, TXTextControl.TextControl).CanCopy, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                Me.mnuEdit_Copy.Enabled = IIf(CType(sender, TXTextControl.TextControl).CanCopy, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                Me.mnuEdit_Paste.Enabled = IIf(CType(sender, TXTextControl.TextControl).CanPaste, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                Me.mnuEdit_Redo.Enabled = IIf(CType(sender, TXTextControl.TextControl).CanRedo, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                Me.mnuEdit_Undo.Enabled = IIf(CType(sender, TXTextControl.TextControl).CanUndo, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                Me.mnuEdit_Insert.Enabled = IIf(CType(sender, TXTextControl.TextControl).TextFields.CanAdd, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                UiContextMenuEdit.Show(CType(sender, Control), pos)
            End If
        Catch ex As Exception
            LogError.Write(ex, "textControl1_MouseDown")
        End Try

    End Sub

    Private Sub TextControl1_TextFieldChanged(ByVal sender As System.Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldChanged
        ' when you change the name in the textfield property window or when you delete the text in the text filed, we can kill it (there's no turning back at this point
        Dim tf As TXTextControl.TextField
        Try
            ' A field is kept only while its text contains both "[" and "]". If either character
            ' is missing, the field is removed from TextFields.
            If e.TextField.Text.IndexOf("]") = -1 Or e.TextField.Text.IndexOf("[") = -1 Then
                tf = e.TextField
                If Not tf Is Nothing Then TextControl1.TextFields.Remove(tf)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "TextControl1_TextFieldChanged")
        End Try
    End Sub

    Private Sub mnuEdit_Copy_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Copy.Click
        TextControl1.Copy()
    End Sub

    Private Sub mnuEdit_Cut_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Cut.Click
        TextControl1.Cut()
    End Sub

    Private Sub mnuEdit_Paste_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Paste.Click
        TextControl1.Paste()
    End Sub

    Private Sub mnuEdit_undo_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Undo.Click
        TextControl1.Undo()
    End Sub

    Private Sub mnuEdit_redo_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Redo.Click
        TextControl1.Redo()
    End Sub

    Private Sub mnuEdit_Insert_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Insert.Click

    End Sub
    ''' <summary>
    ''' Builds a text field whose visible text is the name in square brackets and whose Name holds
    ''' the plain name, then inserts it at the caret. TextFieldChanged deletes a field once either
    ''' bracket is gone, so the brackets added here keep it alive. When CanAdd is False nothing is
    ''' inserted and the message points the user to the caret position.
    ''' </summary>
    Public Sub InsertField(ByVal sFieldText As String, ByVal sFieldName As String)
        Try
            Dim tf As New TXTextControl.TextField

            tf.Deleteable = True
            tf.DoubleClickEvent = True
            tf.DoubledInputPosition = True
            tf.Editable = True
            ' Example: the name TBL_CONTACT.ABC becomes the visible text [TBL_CONTACT.ABC].
            tf.Text = "[" + sFieldText + "]"
            tf.Name = sFieldName
            tf.ShowActivated = True
            If TextControl1.TextFields.CanAdd Then
                TextControl1.TextFields.Add(tf)
                TextControl1.Focus()
            Else
                MessageBox.Show("Cannot add the ACT! field at this time." + Chr(13) + Chr(13) + "Please make sure the cursor position is not in an existing [field].", "Add Field", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            ' for some reason we get into validating field when it is trying to delete a field (then you get this error)

            LogError.Write(ex, "InsertField")
        End Try
    End Sub

    ''' <summary>
    ''' Works like InsertField, but the visible text is VB code that parses the bracketed name as a
    ''' date. Example: TBL_CONTACT.ABC becomes Date.Parse("[TBL_CONTACT.ABC]"), which still holds
    ''' both brackets and so survives TextFieldChanged.
    ''' </summary>
    Public Sub InsertFieldDate(ByVal sFieldText As String, ByVal sFieldName As String)
        Try
            Dim tf As New TXTextControl.TextField

            tf.Deleteable = True
            tf.DoubleClickEvent = True
            tf.DoubledInputPosition = True
            tf.Editable = True
            tf.Text = "Date.Parse(" + ControlChars.Quote + "[" + sFieldText + "]" + ControlChars.Quote + ")"
            tf.Name = sFieldName
            tf.ShowActivated = True
            If TextControl1.TextFields.CanAdd Then
                TextControl1.TextFields.Add(tf)
                TextControl1.Focus()
            Else
                MessageBox.Show("Cannot add the ACT! field at this time." + Chr(13) + Chr(13) + "Please make sure the cursor position is not in an existing [field].", "Add Field", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            ' for some reason we get into validating field when it is trying to delete a field (then you get this error)

            LogError.Write(ex, "InsertField")
        End Try
    End Sub
    ''' <summary>
    ''' Loads every field of the custom entity named by Entityname, with no type filter, and sorts
    ''' the list. The constructor calls it for the ContactCustom kind. Sorted stays True on the list
    ''' box afterwards, so later loads into it are sorted too.
    ''' </summary>
    Public Sub PopulateCustomFields()
        Try
            lstFields.DataSource = Nothing
            If Not Entityname Is Nothing Then
                Dim ced As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Entityname)
                If Not ced Is Nothing Then
                    Dim m As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(ced)
                    If Not m Is Nothing Then
                        Dim item As CustomEntityFieldDescriptor
                        Dim fd As CustomEntityFieldDescriptor() = m.GetCustomEntityFieldDescriptors
                        Dim i As Integer
                        For i = 0 To fd.Length - 1
                            item = fd(i)
                            lstFields.Items.Add(item)
                        Next
                    End If
                End If
            End If
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
            lstFields.Sorted = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Populate_ContactFields")
        End Try
    End Sub

    Private Sub UibtnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAddField.Click
        AddField()
    End Sub

    ''' <summary>
    ''' Inserts the selected list entry into the editor. Three display names are handled by name
    ''' first. Any other entry is cast to the descriptor type that matches ACTDatabasesTypes, so
    ''' that field and the list's contents must agree. Kinds with no case below insert nothing, and
    ''' errors, including a failed cast, are logged.
    ''' </summary>
    Private Sub AddField()
        Try
            If lstFields.Text = "(Macro)" Then
                MessageBox.Show("Macros are not supported at this time", "Macros", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lblFieldName.Text = ""
                lblFieldSQL.Text = ""

            ElseIf lstFields.Text = "(Unique Contact ID#)" Then
                InsertField("(Unique Contact ID#)", "(Unique Contact ID#)")
                lblFieldName.Text = "(Unique Contact ID#)"
                lblFieldSQL.Text = "(Macro)"
            ElseIf lstFields.Text = "(Database - Attachments Folder)" Then
                InsertField("(Database - Attachments Folder)", "(Database - Attachments Folder)")
                lblFieldName.Text = "(Database - Attachments Folder)"
                lblFieldSQL.Text = "(Macro)"
            Else
                Select Case ACTDatabasesTypes
                    Case 0 ' our Enum values in Gallanex.Common.Classes.ACTTableName

                        Dim fd As ContactFieldDescriptor = lstFields.SelectedItem
                        ' In VB a string compares equal to Nothing when it is empty, so a missing
                        ' or empty alias uses fd.Name as it stands. Otherwise the name is the
                        ' alias with a table prefix, for example alias ABC gives TBL_CONTACT.ABC.
                        ' The visible text and the field Name get the same string.
                        Dim sFieldName As String = IIf(fd.Alias() = Nothing, fd.Name, "TBL_CONTACT." + fd.Alias)

                        ' These two date types go through InsertFieldDate and are wrapped in
                        ' Date.Parse. Every other type is inserted as a bare bracketed name. The
                        ' same list is repeated in each case below.
                        If fd.ACTFieldType = FieldDataType.DateTime Or _
                            fd.ACTFieldType = FieldDataType.ShortDate Then
                            InsertFieldDate(sFieldName, sFieldName)
                        Else

                            InsertField(sFieldName, sFieldName)
                        End If
                        ' The labels show the display name and the raw descriptor Name, not the
                        ' prefixed alias.
                        lblFieldName.Text = fd.DisplayName
                        lblFieldSQL.Text = fd.Name
                    ' The company, group and custom cases repeat the contact logic with their own
                    ' descriptor type and prefix.
                    Case 3
                        Dim fd As CompanyFieldDescriptor = lstFields.SelectedItem
                        Dim sFieldName As String = IIf(fd.Alias() = Nothing, fd.Name, "TBL_COMPANY." + fd.Alias)

                        If fd.ACTFieldType = FieldDataType.DateTime Or _
                            fd.ACTFieldType = FieldDataType.ShortDate Then
                            InsertFieldDate(sFieldName, sFieldName)
                        Else
                            InsertField(sFieldName, sFieldName)
                        End If
                        lblFieldName.Text = fd.DisplayName
                        lblFieldSQL.Text = fd.Name
                    Case 4
                        Dim fd As GroupFieldDescriptor = lstFields.SelectedItem
                        Dim sFieldName As String = IIf(fd.Alias() = Nothing, fd.Name, "TBL_GROUP." + fd.Alias)
                        If fd.ACTFieldType = FieldDataType.DateTime Or _
                            fd.ACTFieldType = FieldDataType.ShortDate Then
                            InsertFieldDate(sFieldName, sFieldName)
                        Else
                            InsertField(sFieldName, sFieldName)
                        End If

                        lblFieldName.Text = fd.DisplayName
                        lblFieldSQL.Text = fd.Name
                    Case 10
                        Dim fd As CustomEntityFieldDescriptor = lstFields.SelectedItem
                        ' The custom prefix uses Entityname as RefreshList stored it; for example,
                        ' a view named Projects with alias ABC gives CUST_Projects.ABC.
                        Dim sFieldName As String = IIf(fd.Alias() = Nothing, fd.Name, "CUST_" + Entityname + "." + fd.Alias)
                        If fd.ACTFieldType = FieldDataType.DateTime Or _
                            fd.ACTFieldType = FieldDataType.ShortDate Then
                            InsertFieldDate(sFieldName, sFieldName)
                        Else
                            InsertField(sFieldName, sFieldName)
                        End If
                        lblFieldName.Text = fd.DisplayName
                        lblFieldSQL.Text = fd.Name
                End Select
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddField")
        End Try
    End Sub

    ''' <summary>
    ''' Each canned-routine button below replaces all editor text, fields included, with the
    ''' generated sample.
    ''' </summary>
    Private Sub UiBtnInsertParameters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnInsertParameters.Click

        Dim sb As System.Text.StringBuilder = GenerateCannedRoutineParameters()
        TextControl1.Text = sb.ToString
    End Sub
    Private Sub UiBtnInsertIFElseString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertIFElseString.Click
        Dim sb As System.Text.StringBuilder = GenerateCannedRoutineString()
        TextControl1.Text = sb.ToString
    End Sub

    Private Sub UiBtnInsertIFElseDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertIFElseDate.Click
        Dim sb As System.Text.StringBuilder = GenerateCannedRoutineDate()
        TextControl1.Text = sb.ToString
    End Sub

    Private Sub UiBtnInsertDateDiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertDateDiff.Click
        Dim sb As System.Text.StringBuilder = GenerateCannedRoutineDateDiff()
        TextControl1.Text = sb.ToString
    End Sub
    ''' <summary>
    ''' Compiles the editor text as VB and reports the result. Both a Nothing and an empty error
    ''' collection count as success.
    ''' </summary>
    Private Sub uiBtnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTest.Click
        Try

            Dim comptester As New CompilerDynamicVB(HostApplication, HostFramework, Nothing)
            comptester.CompileAndTestCode("VB", TextControl1.Text, Nothing, Nothing)
            If comptester.CompilerErrors Is Nothing Then
                MessageBox.Show("No errors.", "Compiler", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub ' we are done
            End If
            If comptester.CompilerErrors.Count = 0 Then
                MessageBox.Show("No errors.", "Compiler", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub ' we are done
            End If
            Dim sMessageToReturn As String = String.Empty
            Dim i As Integer = 0

            For Each compErr As System.CodeDom.Compiler.CompilerError In comptester.CompilerErrors
                sMessageToReturn = sMessageToReturn + "line " + (compErr.Line - 19).ToString + Chr(13) + compErr.ErrorText + Chr(13) + Chr(13)
                i = i + 1
                ' The counter is checked after each error is appended, so up to eleven errors are
                ' listed before the note; the caption still shows the full count from
                ' CompilerErrors.Count.
                If i > 10 Then
                    sMessageToReturn = sMessageToReturn + "more then 10 errors... "
                    Exit For
                End If
            Next
            MessageBox.Show(comptester.CompilerErrors.Count.ToString + " errors were found." + Chr(13) + Chr(13) + sMessageToReturn, "Compiler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Try
                ' Selects the line of the first error so the user lands on it; any indexing
                ' failure is ignored and only the message remains.
                Me.TextControl1.Selection.Start = Me.TextControl1.Lines.Item(comptester.CompilerErrors(0).Line - 19).Start - 1
                Me.TextControl1.Selection.Length = Me.TextControl1.Lines(comptester.CompilerErrors(0).Line - 19).Length
                Me.TextControl1.Focus()
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LogError.Write(ex, "uiBtnTest_Click")
            ' An exception from the compile step itself is shown to the user as well as logged.
            MessageBox.Show(ex.Message, "Compiler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other canned buttons, this one inserts at the caret by going through the
    ''' clipboard, which overwrites whatever the clipboard held.
    ''' </summary>
    Private Sub UiBtnInsertFieldReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertFieldReplace.Click
        Dim sb As System.Text.StringBuilder = GenerateCannedRoutineReplaceField()
        Clipboard.SetDataObject(sb.ToString)
        TextControl1.Paste()
    End Sub
    Private Function GenerateCannedRoutineReplaceField() As System.Text.StringBuilder
        Try
            Dim stb As New System.Text.StringBuilder
            ' FIELD_A and StringVaue are placeholders for the user to edit after pasting; the
            ' snippet compiles only where HostFramework and Contact are in scope.
            stb.Append("Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(HostFramework, " + ControlChars.Quote + "FIELD_A" + ControlChars.Quote + ").SetValue(Contact, " + ControlChars.Quote + "StringVaue" + ControlChars.Quote + ")")
            Return stb
        Catch ex As Exception

        End Try
    End Function

    Private Function GenerateCannedRoutineDateDiff() As System.Text.StringBuilder
        Try
            Dim stb As New System.Text.StringBuilder
            ' DateDiff counts whole minutes between FIELD_A and FIELD_B, and dividing by 60 with /
            ' gives hours as a Double; for example, 90 minutes gives 1.5.
            stb.Append("RETURN (DateAndTime.DateDiff(DateInterval.Minute, FIELD_A , FIELD_B))/60")

            Return stb
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Produces an If/Else that returns the current time when a fixed date parsed from a string is
    ''' earlier than now, and the text FIELD_C otherwise. Each line ends with CrLf so the editor
    ''' shows separate lines.
    ''' </summary>
    Private Function GenerateCannedRoutineDate() As System.Text.StringBuilder
        Try
            Dim stb As New System.Text.StringBuilder
            Dim sDateVariable As String
            sDateVariable = "July 30, 2010"

            stb.Append("If Date.Parse(" + ControlChars.Quote + sDateVariable + ControlChars.Quote + ") < System.DateTime.Now() Then " + ControlChars.CrLf)
            stb.Append("    Return System.DateTime.Now() " + ControlChars.CrLf)
            stb.Append("Else " + ControlChars.CrLf)
            stb.Append("    Return " + ControlChars.Quote + "FIELD_C" + ControlChars.Quote + " " + ControlChars.CrLf)
            stb.Append("End If " + ControlChars.CrLf)

            Return stb
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Produces an If/Else that compares the placeholders FIELD_A and FIELD_B and returns the
    ''' string TRUE or FALSE.
    ''' </summary>
    Private Function GenerateCannedRoutineString() As System.Text.StringBuilder
        Try
            Dim stb As New System.Text.StringBuilder

            stb.Append("If FIELD_A <> FIELD_B Then " + ControlChars.CrLf)
            stb.Append("    Return " + ControlChars.Quote + "TRUE" + ControlChars.Quote + " " + ControlChars.CrLf)
            stb.Append("Else " + ControlChars.CrLf)
            stb.Append("    Return " + ControlChars.Quote + "FALSE" + ControlChars.Quote + " " + ControlChars.CrLf)
            stb.Append("End If " + ControlChars.CrLf)


            Return stb
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Produces message-box calls that each show one value from HostApplication, HostFramework,
    ''' SubEntityItem or SubEntityForm. The snippet compiles only where those names are in scope.
    ''' </summary>
    Private Function GenerateCannedRoutineParameters() As System.Text.StringBuilder
        Try
            Dim stb As New System.Text.StringBuilder
            stb.Append("Messagebox.Show(" + ControlChars.Quote + "Contact = " + ControlChars.Quote + " + HostApplication.ApplicationState.CurrentContact.Fullname)" + ControlChars.CrLf)
            stb.Append("Messagebox.Show(" + ControlChars.Quote + "Database= " + ControlChars.Quote + " + HostFramework.CurrentDatabase)" + ControlChars.CrLf)
            stb.Append("Messagebox.Show(" + ControlChars.Quote + "Entity ID = " + ControlChars.Quote + "+ DirectCast(SubEntityItem,Gallanex.Common.Classes.CustomSubEntityGallanex).ID.ToString())" + ControlChars.CrLf)
            stb.Append("Messagebox.Show(" + ControlChars.Quote + "Entity Is New = " + ControlChars.Quote + "+ SubEntityForm.GetIsNew.Tostring())" + ControlChars.CrLf)
            stb.Append("Messagebox.Show(" + ControlChars.Quote + "EntityManager = " + ControlChars.Quote + "+ SubEntityForm.GetEntityManager.ManagedEntity.Name)" + ControlChars.CrLf)
            stb.Append("Messagebox.Show(" + ControlChars.Quote + "BindingSource = " + ControlChars.Quote + "+ SubEntityForm.GetEntityBindingSource.Count.Tostring())" + ControlChars.CrLf)
            stb.Append("Messagebox.Show(" + ControlChars.Quote + "Record Manager = " + ControlChars.Quote + "+Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(" + ControlChars.Quote + "record Manager" + ControlChars.Quote + ",SubEntityForm.GetEntityManager).getvalue(SubEntityItem ))" + ControlChars.CrLf)


            Return stb
        Catch ex As Exception

        End Try
    End Function

End Class
