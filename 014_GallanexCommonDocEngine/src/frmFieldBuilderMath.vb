' Runs a dialog for composing a VB formula in a TX Text Control editor out of Act record fields. A
' GridEX list of entity views (four fixed ones, plus custom entities when asked for) and a
' field-type combo box together decide which field descriptors fill lstFields. Both controls raise
' RefreshList, which stores the chosen entity in Entityname and, through PopulateFieldList, the
' chosen table in ACTDatabasesTypes. AddField later reads those two fields to turn the selected
' descriptor into a bracketed text field in the editor, and TextFieldChanged drops any field whose
' brackets are edited away. Template buttons load sample code, Test compiles and runs the editor
' text, and Close returns OK so the caller can read GetFormula.
Option Strict Off

Imports TXTextControl

Imports Gallanex.Common.Classes.CustomSubEntity
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.ACTData

Public Class frmFieldBuilderMath

#Region " Declaration "
    ''' <summary>
    ''' Host application and its framework, used for field descriptors, merge-field helpers, custom
    ''' entity managers and the compiler behind the Test button.
    ''' </summary>
    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    ''' <summary>
    ''' Table whose fields the list currently shows; PopulateFieldList sets it and AddField's Select
    ''' Case reads it to pick the descriptor cast and the table prefix.
    ''' </summary>
    Dim ACTDatabasesTypes As ACTTableName
    ''' <summary>
    ''' Starts as the constructor's entity name, which keys default Preferences and the
    ''' parameterless PopulateCustomFields; RefreshList later overwrites it with the selected grid
    ''' row's view key.
    ''' </summary>
    Dim Entityname As String
    Dim Preferences As Preferences_Impact
    ''' <summary>
    ''' Sub-entity definitions loaded from Preferences; its CustomViews table supplies the custom
    ''' rows of the view grid.
    ''' </summary>
    Dim oDSSubEntities As New DataSet
    Friend Shared LoadSettings As New TXTextControl.LoadSettings
#End Region

#Region " Sub new "
    ''' <summary>
    ''' Builds the editor and fills the field list for the starting table, then loads sub-entities,
    ''' the view grid and the type combo in that order. lShowCustom only decides whether custom
    ''' entities appear in the grid.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal oPreferences As Preferences_Impact, ByVal ACTDatabasesTypes As ACTTableName, ByVal sEntityname As String, ByVal lShowCustom As Boolean)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostApplication.ActFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Me.Entityname = sEntityname

        If Not oPreferences Is Nothing Then
            Me.Preferences = oPreferences
        Else
            ' With no preferences supplied, a Preferences_Impact is created under a subfolder of
            ' the user's Personal folder, keyed by Entityname, so view captions and sub-entities
            ' still resolve.
            Me.Preferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\" & "Gallanex.UI.Toolkit\", Me.Entityname)
        End If
        Me.TextControl1 = New TXTextControl.TextControl
        Me.TextControl1.Anchor = CType(22, AnchorStyles)
        ' This first fill runs before PopulateFieldTypes, so the type filter has no selection yet;
        ' the list is rebuilt when PopulateFieldTypes selects a type and so raises RefreshList.
        ' Table types other than these two leave the list empty here.
        Select Case Me.ACTDatabasesTypes
            Case ACTTableName.Contact
                Me.PopulateContactFields()

            Case ACTTableName.Custom
                Me.PopulateCustomFields()

        End Select
        ' A control has one parent, so the second Add moves the editor from GroupBox1 into
        ' pnlEditor, where Dock Fill sizes it to the panel.
        Me.GroupBox1.Controls.Add(Me.TextControl1)
        Me.pnlEditor.Controls.Add(Me.TextControl1)
        Me.TextControl1.Dock = DockStyle.Fill
        Me.TextControl1.Visible = True
        Me.TextControl1.BringToFront()
        ' Must be loaded before PopulateGridExList, which reads this dataset for the custom rows.
        Me.oDSSubEntities = Me.Preferences.GetSubEntitiesDataSet(HostFramework)

        PopulateGridExList(lShowCustom)
        PopulateFieldTypes()
        ' Explicit refresh so the field list matches whatever grid row is selected once the grid
        ' has been rebound.
        RefreshList()
        Me.TextControl1.Focus()
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the ViewNames table behind the grid and rebinds it, trying to keep the previously
    ''' selected row index. Each fixed row takes its caption from the preferences key
    ''' ACT.Entity.&lt;name&gt;.Text and falls back to a built-in caption when that lookup returns
    ''' Nothing.
    ''' </summary>
    Sub PopulateGridExList(ByVal lShowCustom As Boolean)
        Try
            ' Row index saved before the rows are cleared so the same position can be selected
            ' again after rebinding.
            Dim iRow As Integer = Me.GridEXToolbar.Row

            Me.odsViewNames.Tables("ViewNames").Rows.Clear()
            ' Grid is unbound while rows change and bound again once, at the end, through
            ' SetDataBinding.
            Me.GridEXToolbar.DataSource = Nothing

            Dim sText As String = String.Empty

            Dim oRow As DataRow = Me.odsViewNames.Tables("ViewNames").NewRow
            oRow.Item("Visible") = True
            oRow.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.IContactListView.ico")
            sText = Me.Preferences.GetValue("ACT.Entity.Contact" & ".Text")
            If sText Is Nothing Then
                oRow.Item("ViewName") = "Contacts"
            Else
                oRow.Item("ViewName") = sText
            End If
            ' ViewKey is the value PopulateFieldList switches on; each fixed key here matches one
            ' of its Case labels, compared in upper case.
            oRow.Item("ViewKey") = "Act.UI.IContactListView"
            oRow.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oRow)

            oRow = Me.odsViewNames.Tables("ViewNames").NewRow
            oRow.Item("Visible") = True
            oRow.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.ICompanyListView.ico")
            sText = Me.Preferences.GetValue("ACT.Entity.Company" & ".Text")
            If sText Is Nothing Then
                oRow.Item("ViewName") = "Company"
            Else
                oRow.Item("ViewName") = sText
            End If
            oRow.Item("ViewKey") = "Act.UI.ICompanyListView"
            oRow.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oRow)

            oRow = Me.odsViewNames.Tables("ViewNames").NewRow
            oRow.Item("Visible") = True
            oRow.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.IGroupListView.ico")
            sText = Me.Preferences.GetValue("ACT.Entity.Group" & ".Text")
            If sText Is Nothing Then
                oRow.Item("ViewName") = "Groups"
            Else
                oRow.Item("ViewName") = sText
            End If
            oRow.Item("ViewKey") = "Act.UI.IGroupListView"
            oRow.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oRow)

            oRow = odsViewNames.Tables("ViewNames").NewRow
            oRow.Item("Visible") = True
            oRow.Item("Icon") = Images.GetEmbeddedIcon("Act.UI.IOpportunityView.ico")
            sText = Me.Preferences.GetValue("ACT.Entity.Opportunity" & ".Text")
            If sText Is Nothing Then
                oRow.Item("ViewName") = "Opportunties"
            Else
                oRow.Item("ViewName") = sText
            End If
            oRow.Item("ViewKey") = "Act.UI.IOpportunityView"
            oRow.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
            Me.odsViewNames.Tables("ViewNames").Rows.Add(oRow)

            ' Custom rows are added only when requested and only when the sub-entity dataset holds
            ' at least one table.
            If lShowCustom = True Then
                If Not Me.oDSSubEntities.Tables.Count = 0 Then
                    For Each orows As DataRow In Me.oDSSubEntities.Tables("CustomViews").Rows
                        oRow = Me.odsViewNames.Tables("ViewNames").NewRow
                        oRow.Item("Visible") = True
                        ' Icon bytes from the dataset become an Icon object, the same kind the
                        ' fixed rows store, which LoadingRow then draws as a bitmap.
                        oRow.Item("Icon") = Images.ConvertBytesToIcon(orows.Item("icon"))
                        oRow.Item("ViewName") = orows.Item("DisplayName")
                        ' The CUSTOM- prefix marks a custom entity; RefreshList and
                        ' PopulateFieldList strip its seven characters to recover the name, so
                        ' Name Projects gives ViewKey CUSTOM-Projects.
                        oRow.Item("ViewKey") = "CUSTOM-" + orows.Item("Name")
                        oRow.Item("ImageKey") = "ImageKey:bbItem.SmallImageKey"
                        Me.odsViewNames.Tables("ViewNames").Rows.Add(oRow)
                    Next
                End If
            End If

            'Put the data into the Grid control
            Me.GridEXToolbar.SetDataBinding(Me.odsViewNames.Tables("ViewNames"), "")
            Me.GridEXToolbar.Refetch()
            Me.GridEXToolbar.Refresh()

            Me.GridEXToolbar.RootTable.RowHeight = 34
            Me.GridEXToolbar.RootTable.Columns("icon").Width = 28

            ' Restoring the old index throws when that row no longer exists, for example on first
            ' load or when fewer rows come back; the exception is ignored and no row is scrolled
            ' into view.
            Try
                Me.GridEXToolbar.Row = iRow
                Me.GridEXToolbar.EnsureVisible()
            Catch ex As Exception
                'this exception just means that there was no record to select
            End Try

        Catch ex As Exception
            LogError.Write(ex, "frmIntellFind:PopulateGridExList")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the type filter with FieldDataType values themselves, so SelectedItem is an enum value
    ''' the Populate methods compare against. Selecting ACTString raises SelectedIndexChanged, which
    ''' runs RefreshList and refilters the list to string fields.
    ''' </summary>
    Friend Sub PopulateFieldTypes()
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTMemo) '13
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTBoolean) '1
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTDecimal) '8
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTCurrency) '10
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTTime) '12
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTInteger) '9
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTUniqueId) '16
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTDate) '2
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTDateTime) '3
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTHyperlink) '5
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTString) '7
        Me.cboFieldTypes.Items.Add(FieldDataType.ACTUnknown) '17
        Me.cboFieldTypes.Items.Add(FieldDataType.Custom) '11
        Me.cboFieldTypes.Items.Add(FieldDataType.Binary)
        Me.cboFieldTypes.Items.Add(FieldDataType.GUID)
        Me.cboFieldTypes.Items.Add(FieldDataType.NotYetSupported)

        Me.cboFieldTypes.SelectedItem = FieldDataType.ACTString '7
        Me.cboFieldTypes.SelectedValue = FieldDataType.ACTString '7
    End Sub

    ''' <summary>
    ''' Clears lstFields and refills it for the selected grid row, then stores the matching table in
    ''' ACTDatabasesTypes for AddField. With no current grid row the list is left empty.
    ''' </summary>
    Private Sub PopulateFieldList()

        Try
            Me.lstFields.DataSource = Nothing
            ' Items must be cleared here because the Populate methods only append; DataSource is
            ' reset first since Items cannot be changed while the list is bound.
            Me.lstFields.Items.Clear()
            If Not Me.GridEXToolbar.GetRow Is Nothing Then
                ' Keys are upper-cased on both sides, so the case of a ViewKey does not affect
                ' which branch runs.
                Select Case Me.GridEXToolbar.GetRow.DataRow("ViewKey").ToString.ToUpper
                    Case "Activity".ToUpper
                        Me.PopulateActivityFields()
                        Me.ACTDatabasesTypes = ACTTableName.Activities
                    Case "Association".ToUpper
                        Me.PopulateAssociationFields()
                        Me.ACTDatabasesTypes = ACTTableName.Associations
                    Case "Act.UI.IContactListView".ToString.ToUpper
                        Me.PopulateContactFields()
                        Me.ACTDatabasesTypes = ACTTableName.Contact
                    Case "Act.UI.ICompanyListView".ToString.ToUpper
                        Me.PopulateCompanyFields()
                        Me.ACTDatabasesTypes = ACTTableName.Company
                    Case "Document".ToUpper
                        Me.PopulateDocumentsFields()
                        Me.ACTDatabasesTypes = ACTTableName.Documents
                    Case "Act.UI.IGroupListView".ToString.ToUpper
                        Me.PopulateGroupFields()
                        Me.ACTDatabasesTypes = ACTTableName.Group
                    Case "History".ToUpper
                        Me.PopulateHistoryFields()
                        Me.ACTDatabasesTypes = ACTTableName.Histories
                    Case "Note".ToUpper
                        Me.PopulateNoteFields()
                        Me.ACTDatabasesTypes = ACTTableName.Notes
                    Case "Act.UI.IOpportunityView".ToString.ToUpper
                        Me.PopulateOpportunityFields()
                        Me.ACTDatabasesTypes = ACTTableName.Opportunity
                    Case Else
                        ' A key counts as custom only when it is longer than the seven-character
                        ' prefix and starts with CUSTOM-; anything else, including a bare CUSTOM-,
                        ' falls back to contact fields.
                        If Me.GridEXToolbar.GetRow.DataRow("ViewKey").ToString.Length > 7 Then
                            If Me.GridEXToolbar.GetRow.DataRow("ViewKey").ToString.ToUpper.Substring(0, 7) = "CUSTOM-" Then
                                ' The name passed on is upper-cased, so CUSTOM-Projects passes
                                ' PROJECTS, whereas RefreshList keeps Entityname as Projects for
                                ' AddField's table prefix.
                                Me.PopulateCustomFields(Me.GridEXToolbar.GetRow.DataRow("ViewKey").ToString.ToUpper.Substring(7))
                                Me.ACTDatabasesTypes = ACTTableName.Custom
                            Else
                                Me.PopulateContactFields()
                                Me.ACTDatabasesTypes = ACTTableName.Contact
                            End If
                        Else
                            Me.PopulateContactFields()
                            Me.ACTDatabasesTypes = ACTTableName.Contact
                        End If
                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:RefreshFieldList")

        End Try
    End Sub

#Region " populate field lists"
    ''' <summary>
    ''' Adds only the activity descriptors whose ACTFieldType equals the type chosen in
    ''' cboFieldTypes; with Option Strict Off the combo's Object item is converted implicitly for
    ''' the comparison. Descriptors are added as objects and shown through their DisplayName.
    ''' </summary>
    Public Sub PopulateActivityFields()
        Try
            Me.lstFields.DataSource = Nothing

            For Each oField As Act.Framework.Activities.ActivityFieldDescriptor In HostFramework.Activities.GetFieldDescriptors
                If oField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    Me.lstFields.Items.Add(oField)
                End If
            Next

            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ActivityFields")

        End Try
    End Sub

    ''' <summary>
    ''' Association merge fields arrive from a helper as a bound DataSource, shown by Name, and are
    ''' not filtered by field type.
    ''' </summary>
    Public Sub PopulateAssociationFields()
        Try
            Me.lstFields.DataSource = Nothing

            Me.lstFields.DataSource = Associations.GetAssociationMergeFields(Me.HostApplication, Me.HostFramework, False)
            Me.lstFields.DisplayMember = "Name"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_AssociationFields")

        End Try
    End Sub

    ''' <summary>
    ''' Same type-filtered pattern as the activity list, over company descriptors.
    ''' </summary>
    Public Sub PopulateCompanyFields()
        Try
            Me.lstFields.DataSource = Nothing
            For Each oField As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                If oField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    Me.lstFields.Items.Add(oField)
                End If
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CompanyFields")

        End Try
    End Sub

    ''' <summary>
    ''' Same type-filtered pattern over contact descriptors; this is also the fallback for view keys
    ''' PopulateFieldList does not recognise.
    ''' </summary>
    Public Sub PopulateContactFields()
        Try
            Me.lstFields.DataSource = Nothing
            For Each oField As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                If oField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    Me.lstFields.Items.Add(oField)
                End If
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ContactFields")

        End Try
    End Sub

    ''' <summary>
    ''' Resolves the named custom entity to its descriptor, then to its typed sub-entity manager,
    ''' and adds the manager's field descriptors of the selected type. A Nothing name, descriptor or
    ''' manager leaves the list empty, and display members are set only when a name was given.
    ''' </summary>
    Public Sub PopulateCustomFields(ByVal sEntityname As String)
        Try
            Me.lstFields.DataSource = Nothing

            If Not sEntityname Is Nothing Then
                Dim oCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, sEntityname)
                If Not oCustomEntityDescriptor Is Nothing Then

                    Dim oManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                    oManager = Me.HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(oCustomEntityDescriptor)

                    If Not oManager Is Nothing Then
                        For Each oFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In oManager.GetCustomEntityFieldDescriptors()
                            If oFieldDescriptor.ACTFieldType = Me.cboFieldTypes.SelectedItem Then
                                Me.lstFields.Items.Add(oFieldDescriptor)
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
    ''' Document merge fields are bound from a helper in the same way as the association list,
    ''' without a type filter.
    ''' </summary>
    Public Sub PopulateDocumentsFields()
        Try
            Me.lstFields.DataSource = Nothing

            Me.lstFields.DataSource = Gallanex.Common.Classes.Documents.GetDocumentMergeFields(Me.HostFramework, False)
            Me.lstFields.DisplayMember = "Name"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_DocumentsFields")

        End Try
    End Sub

    ''' <summary>
    ''' Same type-filtered pattern over group descriptors.
    ''' </summary>
    Public Sub PopulateGroupFields()
        Try
            Me.lstFields.DataSource = Nothing
            For Each oField As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                If oField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    Me.lstFields.Items.Add(oField)
                End If
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_GroupFields")

        End Try
    End Sub

    ''' <summary>
    ''' Same type-filtered pattern over history descriptors.
    ''' </summary>
    Public Sub PopulateHistoryFields()
        Try
            Me.lstFields.DataSource = Nothing

            For Each oField As Act.Framework.Histories.HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
                If oField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    Me.lstFields.Items.Add(oField)
                End If
            Next

            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_HistoryFields")

        End Try
    End Sub

    ''' <summary>
    ''' Same type-filtered pattern over note descriptors.
    ''' </summary>
    Public Sub PopulateNoteFields()
        Try
            Me.lstFields.DataSource = Nothing
            For Each oField As Act.Framework.Notes.NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors
                If oField.ACTFieldType = cboFieldTypes.SelectedItem Then
                    Me.lstFields.Items.Add(oField)
                End If
            Next

            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_NoteFields")

        End Try
    End Sub

    ''' <summary>
    ''' Same type-filtered pattern over opportunity descriptors.
    ''' </summary>
    Public Sub PopulateOpportunityFields()
        Try
            Me.lstFields.DataSource = Nothing
            For Each oFIeld As Act.Framework.Opportunities.OpportunityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                If oFIeld.ACTFieldType = cboFieldTypes.SelectedItem Then
                    Me.lstFields.Items.Add(oFIeld)
                End If
            Next
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_OpportunityFields")

        End Try
    End Sub

#End Region

#Region " Handles"
    ''' <summary>
    ''' Runs on every grid selection change and every type change. With no selected grid row it does
    ''' nothing, so the field list keeps its previous contents.
    ''' </summary>
    Private Sub RefreshList()
        Try
            If Me.GridEXToolbar.SelectedItems.Count <> 0 Then
                ' Entityname is overwritten with the selected row's view key, less the "CUSTOM-"
                ' prefix. AddField builds the custom table prefix from it, and the parameterless
                ' PopulateCustomFields reads it too.
                Entityname = Me.GridEXToolbar.SelectedItems(0).GetRow.DataRow("ViewKey").ToString
                If Entityname.StartsWith("CUSTOM-") Then Entityname = Entityname.Substring(7)
                ' Field list is rebuilt only after Entityname is set, so AddField always pairs the
                ' current list with the current entity name.
                Me.PopulateFieldList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshList")
        End Try
    End Sub

    ''' <summary>
    ''' The icon column holds System.Drawing.Icon objects, so each record row's cell image is set
    ''' from a bitmap copy; a value that is not an Icon fails the cast and is logged.
    ''' </summary>
    Private Sub GridEX1_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXToolbar.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.Cells("icon").Image = CType(e.Row.DataRow.Item("icon"), System.Drawing.Icon).ToBitmap()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_LoadingRow")
        End Try
    End Sub

    Private Sub cboTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshList()
    End Sub

    Private Sub GridEXToolbar_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXToolbar.SelectionChanged
        RefreshList()
    End Sub

    ''' <summary>
    ''' Changing the type filter rebuilds the list for the same grid row, because every
    ''' type-filtered Populate method reads cboFieldTypes.SelectedItem.
    ''' </summary>
    Private Sub cboFieldTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFieldTypes.SelectedIndexChanged
        RefreshList()
    End Sub

#End Region

#Region " Public Functions"
    ''' <summary>
    ''' Returns the editor's plain text, with the bracketed field texts, as the formula.
    ''' </summary>
    Public Function GetFormula() As String
        Return Me.TextControl1.Text
    End Function
    ''' <summary>
    ''' Replaces the whole editor content with sFormula as plain text.
    ''' </summary>
    Public Function SetFormula(ByVal sFormula As String) As String
        Me.TextControl1.Text = sFormula
    End Function

#End Region

#Region " TextControl Events "

    Private Sub TextControl1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextControl1.VisibleChanged

    End Sub

    ''' <summary>
    ''' Despite its name this handles TextFieldEntered, as does the empty handler further down. For
    ''' the three special names it repeats AddField's labels and selects a fixed list position; any
    ''' other field shows its text and its Name, which InsertField set to the table-qualified
    ''' reference. Exceptions are swallowed without logging.
    ''' </summary>
    Private Sub TextControl1_TextFieldClicked(ByVal sender As Object, ByVal e As TextFieldEventArgs) Handles TextControl1.TextFieldEntered
        Try
            If e.TextField.Name = "(Macro)" Then
                MessageBox.Show("Macros are not supported at this time", "Macros", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lblFieldName.Text = ""
                lblFieldSQL.Text = ""
            ElseIf e.TextField.Name = "(Unique Contact ID#)" Then
                lblFieldName.Text = "(Unique Contact ID#)"
                lblFieldSQL.Text = "(Macro)"
                Me.lstFields.SelectedIndex = 1
            ElseIf e.TextField.Name = "(Database - Attachments Folder)" Then
                lblFieldName.Text = "(Database - Attachments Folder)"
                lblFieldSQL.Text = "(Macro)"
                Me.lstFields.SelectedIndex = 2
            Else
                lblFieldName.Text = e.TextField.Text
                lblFieldSQL.Text = e.TextField.Name
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextControl1_TextFieldEntered(ByVal sender As Object, ByVal e As TextFieldEventArgs) Handles TextControl1.TextFieldEntered
        Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a field takes the same path as the Add Field button.
    ''' </summary>
    Private Sub ListBoxFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        AddField()
    End Sub

#End Region

#Region " Closing Forms"
    ''' <summary>
    ''' Sets DialogResult OK and closes only when TestFormula returns True, so a caller using
    ''' ShowDialog can then read the text through GetFormula.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        Try
            If TestFormula() = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnClose_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True; the False path is reached only after a logged exception.
    ''' </summary>
    Private Function TestFormula() As Boolean
        Try
            Return True
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
        Return False
    End Function
#End Region

#Region " Speller "
    ''' <summary>
    ''' On a right-click, enables each edit command from the editor's current state and shows the
    ''' menu at the click point. The condition reads as (Button = Right) = True.
    ''' </summary>
    Private Sub textControl1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextControl1.MouseDown
        Try
            Dim Point As Point = New Point(e.X, e.Y)
            If e.Button = MouseButtons.Right = True Then
                'Turn the context menu buttons On/Off where cases apply
                mnuEdit_Cut.Enabled = IIf(CType(sender, TXTextControl.TextControl).CanCopy, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                mnuEdit_Copy.Enabled = IIf(CType(sender, TXTextControl.TextControl).CanCopy, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                mnuEdit_Paste.Enabled = IIf(CType(sender, TXTextControl.TextControl).CanPaste, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                mnuEdit_Redo.Enabled = IIf(CType(sender, TXTextControl.TextControl).CanRedo, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                mnuEdit_Undo.Enabled = IIf(CType(sender, TXTextControl.TextControl).CanUndo, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                mnuEdit_Insert.Enabled = IIf(CType(sender, TXTextControl.TextControl).TextFields.CanAdd, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)

                'Show the context menu
                UiContextMenuEdit.Show(CType(sender, System.Windows.Forms.Control), Point)
            End If
        Catch ex As Exception
            LogError.Write(ex, "textControl1_MouseDown")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps fields in line with the brackets InsertField adds: once an edit leaves the text
    ''' without [ or without ], the field is removed from TextFields. For example, [TBL_CONTACT.NAME
    ''' with its closing bracket deleted stops being a field. Date fields keep both brackets inside
    ''' their Date.Parse call, so they pass.
    ''' </summary>
    Private Sub TextControl1_TextFieldChanged(ByVal sender As Object, ByVal e As TextFieldEventArgs) Handles TextControl1.TextFieldChanged
        Try
            If e.TextField.Text.IndexOf("]") = -1 Or e.TextField.Text.IndexOf("[") = -1 Then
                Dim field As TXTextControl.TextField = e.TextField

                If Not field Is Nothing Then
                    Me.TextControl1.TextFields.Remove(field)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "TextControl1_TextFieldChanged")
        End Try
    End Sub

    Private Sub mnuEdit_Copy_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Copy.Click
        Me.TextControl1.Copy()
    End Sub

    Private Sub mnuEdit_Cut_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Cut.Click
        Me.TextControl1.Cut()
    End Sub

    Private Sub mnuEdit_Paste_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Paste.Click
        Me.TextControl1.Paste()
    End Sub

    Private Sub mnuEdit_undo_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Undo.Click
        Me.TextControl1.Undo()
    End Sub

    Private Sub mnuEdit_redo_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Redo.Click
        Me.TextControl1.Redo()
    End Sub

    Private Sub mnuEdit_Insert_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Insert.Click

    End Sub

#End Region

#Region " Custom Fields "
    ''' <summary>
    ''' Inserts a text field at the caret whose visible text is the reference in square brackets and
    ''' whose Name is the bare reference, so TBL_CONTACT.NAME shows as [TBL_CONTACT.NAME]. Those
    ''' brackets are what TextFieldChanged checks.
    ''' </summary>
    Public Sub InsertField(ByVal sFieldText As String, ByVal sFieldName As String)
        Try
            Dim tf As New TXTextControl.TextField
            tf.Deleteable = True
            tf.DoubleClickEvent = True
            tf.DoubledInputPosition = True
            tf.Editable = True
            tf.Text = "[" + sFieldText + "]"
            tf.Name = sFieldName
            tf.ShowActivated = True

            ' CanAdd is False when the caret sits inside an existing field, so a message is shown
            ' rather than nesting one field in another.
            If Me.TextControl1.TextFields.CanAdd = True Then
                Me.TextControl1.TextFields.Add(tf)
                Me.TextControl1.Focus()
            Else
                MessageBox.Show("Cannot add the ACT! field at this time." + vbCr + vbCr + "Please make sure the cursor position is not in an existing [field].", "Add Field", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            LogError.Write(ex, "InsertField")
        End Try
    End Sub

    ''' <summary>
    ''' Works like InsertField but wraps the bracketed reference in a Date.Parse call, so
    ''' TBL_CONTACT.X shows as Date.Parse("[TBL_CONTACT.X]") and the formula code reads the value as
    ''' a date.
    ''' </summary>
    Public Sub InsertFieldDate(ByVal sFieldText As String, ByVal sFieldName As String)
        Try
            Dim tf As New TXTextControl.TextField
            tf.Deleteable = True
            tf.DoubleClickEvent = True
            tf.DoubledInputPosition = True
            tf.Editable = True
            tf.Text = "Date.Parse(""[" + sFieldText + "]"")"
            tf.Name = sFieldName
            tf.ShowActivated = True

            If Me.TextControl1.TextFields.CanAdd = True Then
                Me.TextControl1.TextFields.Add(tf)
                Me.TextControl1.Focus()
            Else
                MessageBox.Show("Cannot add the ACT! field at this time." + vbCr + vbCr + "Please make sure the cursor position is not in an existing [field].", "Add Field", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            LogError.Write(ex, "InsertField")
        End Try
    End Sub

    ''' <summary>
    ''' Lists every field of the custom entity named by Entityname, without a type filter, and turns
    ''' sorting on. Sorted is a ListBox property, so it stays on for every later fill of lstFields.
    ''' </summary>
    Public Sub PopulateCustomFields()
        Try
            Me.lstFields.DataSource = Nothing
            If Not Me.Entityname Is Nothing Then
                Dim oCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.Entityname)
                If Not oCustomEntityDescriptor Is Nothing Then

                    Dim oManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                    oManager = Me.HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(oCustomEntityDescriptor)

                    If Not oManager Is Nothing Then
                        For Each oFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In oManager.GetCustomEntityFieldDescriptors()
                            Me.lstFields.Items.Add(oFieldDescriptor)
                        Next
                    End If
                End If
            End If
            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"
            Me.lstFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "Populate_ContactFields")

        End Try
    End Sub
#End Region


#Region " Drop Conditional Statments "
    Private Sub UibtnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAddField.Click
        AddField()
    End Sub

    ''' <summary>
    ''' Turns the selected list item into a field in the editor. The three special names are matched
    ''' by their text first; otherwise ACTDatabasesTypes, set by PopulateFieldList, chooses the
    ''' descriptor cast and the table prefix. Only Contact, Company, Group and Custom have branches,
    ''' so other table types insert nothing.
    ''' </summary>
    Private Sub AddField()
        Try
            If Me.lstFields.Text = "(Macro)" Then
                MessageBox.Show("Macros are not supported at this time", "Macros", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lblFieldName.Text = ""
                lblFieldSQL.Text = ""
            ElseIf Me.lstFields.Text = "(Unique Contact ID#)" Then
                InsertField("(Unique Contact ID#)", "(Unique Contact ID#)")
                lblFieldName.Text = "(Unique Contact ID#)"
                lblFieldSQL.Text = "(Macro)"
            ElseIf Me.lstFields.Text = "(Database - Attachments Folder)" Then
                InsertField("(Database - Attachments Folder)", "(Database - Attachments Folder)")
                lblFieldName.Text = "(Database - Attachments Folder)"
                lblFieldSQL.Text = "(Macro)"
            Else
                Select Case Me.ACTDatabasesTypes
                    Case ACTTableName.Contact
                        ' Implicit cast under Option Strict Off; a selection of another descriptor
                        ' type, or no selection at all, throws and is logged by the Catch.
                        Dim oField As Act.Framework.Contacts.ContactFieldDescriptor = Me.lstFields.SelectedItem
                        ' A field without an alias (Nothing or empty, which VB's = treats alike)
                        ' uses its Name; otherwise the alias is qualified, so alias NAME gives
                        ' TBL_CONTACT.NAME. IIf evaluates both arms, but concatenating Nothing
                        ' does not throw.
                        Dim sField As String = IIf(oField.Alias = Nothing, oField.Name, "TBL_CONTACT." + oField.Alias)
                        ' These four numeric type codes go in through InsertFieldDate and every
                        ' other type through InsertField; the same test is repeated in each
                        ' branch.
                        If oField.ACTFieldType = 10 Or oField.ACTFieldType = 12 Or oField.ACTFieldType = 11 Or oField.ACTFieldType = 13 Then
                            InsertFieldDate(sField, sField)
                        Else
                            InsertField(sField, sField)
                        End If
                        lblFieldName.Text = oField.DisplayName
                        ' Labels show the display name and the descriptor Name, which can differ
                        ' from the alias reference that was inserted.
                        lblFieldSQL.Text = oField.Name

                    Case ACTTableName.Company
                        ' Same steps as the contact branch, with the TBL_COMPANY prefix.
                        Dim oField As Act.Framework.Companies.CompanyFieldDescriptor = Me.lstFields.SelectedItem
                        Dim sField As String = IIf(oField.Alias = Nothing, oField.Name, "TBL_COMPANY." + oField.Alias)
                        If oField.ACTFieldType = 10 Or oField.ACTFieldType = 12 Or oField.ACTFieldType = 11 Or oField.ACTFieldType = 13 Then
                            InsertFieldDate(sField, sField)
                        Else
                            InsertField(sField, sField)
                        End If
                        lblFieldName.Text = oField.DisplayName
                        lblFieldSQL.Text = oField.Name

                    Case ACTTableName.Group
                        ' Same steps as the contact branch, with the TBL_GROUP prefix.
                        Dim oField As Act.Framework.Groups.GroupFieldDescriptor = Me.lstFields.SelectedItem
                        Dim sField As String = IIf(oField.Alias = Nothing, oField.Name, "TBL_GROUP." + oField.Alias)
                        If oField.ACTFieldType = 10 Or oField.ACTFieldType = 12 Or oField.ACTFieldType = 11 Or oField.ACTFieldType = 13 Then
                            InsertFieldDate(sField, sField)
                        Else
                            InsertField(sField, sField)
                        End If
                        lblFieldName.Text = oField.DisplayName
                        lblFieldSQL.Text = oField.Name

                    Case ACTTableName.Custom
                        ' Custom descriptors come from either PopulateCustomFields overload, both
                        ' of which add CustomEntityFieldDescriptor objects.
                        Dim oField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Me.lstFields.SelectedItem
                        ' Entityname here is whatever RefreshList last copied from the grid's
                        ' ViewKey column, less the "CUSTOM-" prefix, which is the entity name. For
                        ' example, "Projects" with alias "NAME" gives "CUST_Projects.NAME".
                        Dim sField As String = IIf(oField.Alias = Nothing, oField.Name, "CUST_" + Me.Entityname + "." + oField.Alias)
                        If oField.ACTFieldType = 10 Or oField.ACTFieldType = 12 Or oField.ACTFieldType = 11 Or oField.ACTFieldType = 13 Then
                            InsertFieldDate(sField, sField)
                        Else
                            InsertField(sField, sField)
                        End If
                        lblFieldName.Text = oField.DisplayName
                        lblFieldSQL.Text = oField.Name
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "AddField")
        End Try
    End Sub
#End Region
#Region " Canned Conditional Statements "
    ''' <summary>
    ''' Replaces the entire editor text with the template and discards what was there; FIELD_A and
    ''' FIELD_B are placeholders for the user to overwrite.
    ''' </summary>
    Private Sub UiBtnInsertIFElseString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertIFElseString.Click
        Dim sText As Text.StringBuilder
        sText = GenerateCannedRoutineString()

        Me.TextControl1.Text = sText.ToString

    End Sub

    ''' <summary>
    ''' Same replace-all behaviour, with the date comparison template.
    ''' </summary>
    Private Sub UiBtnInsertIFElseDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertIFElseDate.Click
        Dim sText As Text.StringBuilder
        sText = GenerateCannedRoutineDate()

        Me.TextControl1.Text = sText.ToString
    End Sub

    ''' <summary>
    ''' Same replace-all behaviour, with the hours-between-two-dates template.
    ''' </summary>
    Private Sub UiBtnInsertDateDiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertDateDiff.Click
        Dim sText As Text.StringBuilder
        sText = GenerateCannedRoutineDateDiff()

        Me.TextControl1.Text = sText.ToString
    End Sub

    ''' <summary>
    ''' Compiles and runs the editor text through CompilerDynamicVB and shows the returned value.
    ''' Compile or run errors are logged and shown.
    ''' </summary>
    Private Sub uiBtnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTest.Click
        Try
            Dim oCompilerDynamicVB As New CompilerDynamicVB(HostApplication, HostFramework)
            Dim oRecord As Object
            ' The raw editor text, bracketed fields included, is compiled and run with this form
            ' as owner, and the returned object is shown as it is.
            oRecord = oCompilerDynamicVB.CompileAndRunCode(Me.TextControl1.Text, Me.FindForm)

            ' Concatenating with & turns a Nothing result into an empty string, so the message
            ' then ends after the colon.
            MsgBox("Function returned: " & oRecord)

        Catch ex As Exception
            LogError.Write(ex, "uiBtnTest_Click")
            MessageBox.Show(ex.Message, "Compiler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other template buttons, this one inserts at the caret: the text goes through the
    ''' clipboard and Paste, which also replaces whatever the clipboard held.
    ''' </summary>
    Private Sub UiBtnInsertFieldReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnInsertFieldReplace.Click
        Dim sText As Text.StringBuilder
        sText = GenerateCannedRoutineReplaceField()

        'need to write this to the clipboard
        Clipboard.SetDataObject(sText.ToString)

        'use paste function to insert into the textcontrol
        Me.TextControl1.Paste()

    End Sub
    Private Function GenerateCannedRoutineReplaceField() As Text.StringBuilder
        Try
            Dim oBuilder As New Text.StringBuilder
            ' Template code that refers to HostFramework and Contact by name; it is plain text and
            ' nothing here checks that it compiles.
            oBuilder.Append("Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(HostFramework, ""FIELD_A"").SetValue(Contact, ""StringVaue"")")

            Return oBuilder
        Catch ex As Exception
        End Try
    End Function
    Private Function GenerateCannedRoutineDateDiff() As Text.StringBuilder
        Try
            Dim oBuilder As New Text.StringBuilder
            ' Minutes between two placeholder dates divided by 60 gives hours; / yields a Double,
            ' so 90 minutes returns 1.5.
            oBuilder.Append("RETURN (DateAndTime.DateDiff(DateInterval.Minute, FIELD_A , FIELD_B))/60")

            Return oBuilder
        Catch ex As Exception
        End Try
    End Function

    Private Function GenerateCannedRoutineDate() As Text.StringBuilder
        Try
            Dim oBuilder As New Text.StringBuilder
            ' The literal is read by Date.Parse only when the formula runs, so how it is parsed
            ' follows the current culture at that time.
            Dim sCompareDate As String = "July 30, 2010"
            ' Template returns the current time when the fixed date is earlier than now, and
            ' otherwise the placeholder string FIELD_C.
            oBuilder.Append("If Date.Parse(""" + sCompareDate + """) < System.DateTime.Now() Then " & vbCrLf)
            oBuilder.Append("    Return System.DateTime.Now() " & vbCrLf)
            oBuilder.Append("Else " & vbCrLf)
            oBuilder.Append("    Return ""FIELD_C"" " & vbCrLf)
            oBuilder.Append("End If " & vbCrLf)

            Return oBuilder
        Catch ex As Exception
        End Try
    End Function

    Private Function GenerateCannedRoutineString() As Text.StringBuilder
        Try
            Dim oBuilder As New Text.StringBuilder
            ' Compares two placeholders and returns the strings TRUE or FALSE, not Boolean values.
            oBuilder.Append("If FIELD_A <> FIELD_B Then " & vbCrLf)
            oBuilder.Append("    Return ""TRUE"" " & vbCrLf)
            oBuilder.Append("Else " & vbCrLf)
            oBuilder.Append("    Return ""FALSE"" " & vbCrLf)
            oBuilder.Append("End If " & vbCrLf)

            Return oBuilder
        Catch ex As Exception
        End Try
    End Function
#End Region

End Class
