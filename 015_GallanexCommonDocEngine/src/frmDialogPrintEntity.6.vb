' Manages the template list of a document print dialog and the buttons that act on it.
' PopulateListTemplates fills lstTemplates with report templates listed in an XML properties file
' under the workgroup's supplemental files folder, then with document files of the configured
' extension from the preference folder, and reselects the last used template. Selecting an item
' resolves its full path, enables the buttons, sets TemplateNameAndPath and stores the choice in
' PreferencesEntity. The modify, remove, duplicate and options handlers resolve the same paths,
' and the last three rebuild the list afterwards. The remaining handlers store document-name
' settings and regenerate txtDocumentname.
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities

Imports System.IO

Imports DevExpress.XtraEditors.Controls

Imports Act.Framework.ContactPrograms
Imports Act.Framework.Contacts
Imports Act.Framework.Properties
Imports Act.Framework.CustomEntities

Partial Public Class frmDialogPrintEntity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


#Region " Local Variables "



#End Region

    ''' <summary>
    ''' Opens the selected template for editing. The opener is chosen by TemplateExtensions, the
    ''' configured document extension, and not by the selected file's own extension, so a .REPX
    ''' entry goes to whichever opener that setting picks.
    ''' </summary>
    Private Sub UiBtnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnModify.Click
        Try

            Dim TemplateNameAndLocation As String
            Dim Preferencefolder As String = String.Empty

            ' The shared folder is used when shared preferences are on, otherwise a local folder
            ' per entity. The folder is joined to the file name with no separator added, so it has
            ' to end with one.
            If Preferences.SharedPreferences = True Then
                Preferencefolder = PreferencesEntity.PreferenceFolderShared
            Else
                Preferencefolder = Preferences.PreferenceFolderLocal(EntityName)
            End If

            ' Report items carry a ".REPX" suffix added when the list is built, and the suffix
            ' selects the workgroup reports folder. For example, "Sales.REPX" becomes the
            ' workgroup path & "\Gallanex\ReportsX\Sales.REPX", while "Letter.docx" becomes
            ' Preferencefolder & "Letter.docx".
            TemplateNameAndLocation = If(lstTemplates.SelectedItem.value.ToString.ToUpper.EndsWith(".REPX"), HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\ReportsX\", Preferencefolder) & lstTemplates.SelectedItem.value.ToString

            If TemplateExtensions.ToUpper = "TPL" Then
                ' TPL templates open through a verb call that also receives the current contact,
                ' an entity label of "Custom-" & EntityName, and the print preferences.
                MergeDocuments.TemplateOpenWithVerb(HostApplication, TemplateNameAndLocation, CurrentContact, "Custom-" & EntityName, PreferencesPrint)
            Else
                'open word template.
                MergeDocuments.TemplateOpenWithWord(TemplateNameAndLocation)
            End If

        Catch ex As Exception
            ' Any failure is logged and the dialog stays open, including the null reference raised
            ' when no item is selected.
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnEdit_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected template file after a role check and a confirmation prompt, then
    ''' rebuilds the list so the entry no longer shows.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click

        Try

            ' Only users whose record has the administrator or manager role may delete. Because Or
            ' does not short-circuit, the user lookup runs twice.
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Administrator) Or _
            HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Manager) Then

                ' The Yes button is the default, so pressing Enter confirms the removal.
                If MessageBox.Show("Are you sure you want to remove " + lstTemplates.SelectedItem.value.ToString + "?", "Remove", _
             MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then


                    Dim TemplateNameAndLocation As String
                    Dim Preferencefolder As String = String.Empty

                    ' Paths are resolved the same way as in UiBtnModify_Click, so both handlers
                    ' act on the same file for a given item.
                    If Preferences.SharedPreferences = True Then
                        Preferencefolder = PreferencesEntity.PreferenceFolderShared
                    Else
                        Preferencefolder = Preferences.PreferenceFolderLocal(EntityName)
                    End If


                    TemplateNameAndLocation = If(lstTemplates.SelectedItem.value.ToString.ToUpper.EndsWith(".REPX"), HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\ReportsX\", Preferencefolder) & lstTemplates.SelectedItem.value.ToString

                    ' A file that is already gone is skipped without a message. The list is still
                    ' rebuilt.
                    If File.Exists(TemplateNameAndLocation) = True Then
                        File.Delete(TemplateNameAndLocation)
                    End If

                    'refresh list
                    PopulateListTemplates()

                End If

            Else
                MessageBox.Show("You need to be a manager or administrator to remove a template.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected template to a new name that the user enters, in the same preference
    ''' folder.
    ''' </summary>
    Private Sub uiBtnDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDuplicate.Click

        Dim Preferencefolder As String = String.Empty

        If Preferences.SharedPreferences = True Then
            Preferencefolder = PreferencesEntity.PreferenceFolderShared
        Else
            Preferencefolder = Preferences.PreferenceFolderLocal(EntityName)
        End If

        ' frmDataEntryTextBox supplies the name prompt. Its label and caption are set before it is
        ' shown modally.
        Dim NewTemplater As New frmDataEntryTextBox
        NewTemplater.label1.Text = "Enter new template name"
        NewTemplater.Text = "Duplicate Template"
        NewTemplater.ShowDialog()

        ' A cancelled dialog or an empty name does nothing, but the form is still disposed below.
        If NewTemplater.DialogResult = Windows.Forms.DialogResult.OK And NewTemplater.TextBox1.Text <> "" Then
            ' The source is always looked up in the preference folder, even for a .REPX item.
            Dim OldName As String = Preferencefolder & lstTemplates.SelectedItem.value.ToString
            ' The configured extension is appended to the trimmed name. For example, "Quote 2"
            ' with TemplateExtensions "docx" becomes Preferencefolder & "Quote 2.docx".
            Dim NewName As String = Preferencefolder & NewTemplater.TextBox1.Text.Trim & "." & TemplateExtensions


            Try
                ' File.Copy does not overwrite, so an existing target name throws. The error is
                ' only logged and the list is rebuilt anyway.
                File.Copy(OldName, NewName)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnDuplicate_Click")
            End Try

            PopulateListTemplates()
        End If
        NewTemplater.Dispose()

    End Sub

    ''' <summary>
    ''' Rebuilds lstTemplates from scratch. The selection handler is detached first so that clearing
    ''' and adding items neither runs the path logic nor overwrites the stored last selection.
    ''' </summary>
    Private Sub PopulateListTemplates()

        RemoveHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged

        lstTemplates.Items.Clear()

#Region "REPX Templates"


        'if user has turned off visible then do notload them
        Try
            ' Reports are hidden only when the stored value is exactly "FALSE". Any other value,
            ' including an empty one, shows them.
            If PreferencesPrint.GetValue("ReportTemplates.Visible") <> "FALSE" Then
                Dim ReportFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\ReportsX\"

                If Directory.Exists(ReportFolder) = True Then
                    Dim FilePath As String = ReportFolder & "\Extended Reports Properties.xml"
                    If File.Exists(FilePath) Then

                        ' The columns are defined before ReadXml so that values load with these
                        ' types, such as Boolean for Dataset and Autorun and Date for Edited.
                        Dim tbl As New DataTable("CustomReports")
                        tbl.Columns.Add("Dataset", GetType(Boolean))
                        tbl.Columns.Add("Category", GetType(String))
                        tbl.Columns.Add("ReportName", GetType(String))
                        tbl.Columns.Add("Description", GetType(String))
                        tbl.Columns.Add("Author", GetType(String))
                        tbl.Columns.Add("HideReportRunner", GetType(String))
                        tbl.Columns.Add("AccessInContacts", GetType(String))
                        tbl.Columns.Add("AccessInCompanies", GetType(String))
                        tbl.Columns.Add("AccessInGroups", GetType(String))
                        tbl.Columns.Add("AccessInOpportunities", GetType(String))
                        tbl.Columns.Add("AccessInTaskList", GetType(String))
                        tbl.Columns.Add("AccessInCustom", GetType(String))
                        tbl.Columns.Add("CustomTableName", GetType(String))
                        tbl.Columns.Add("Security", GetType(String))
                        tbl.Columns.Add("Location", GetType(String))
                        tbl.Columns.Add("Edited", GetType(Date))
                        tbl.Columns.Add("Autorun", GetType(Boolean))
                        tbl.ReadXml(FilePath)

                        ' Each report row is shown only if its access column for the current host
                        ' table reads "TRUE" in any letter case. Host tables not listed here add
                        ' no reports.
                        For Each row As DataRow In tbl.Rows
                            Select Case HostTableName
                                Case ACTTableName.TaskList
                                    If row("AccessInTaskList").ToString.ToUpper = "TRUE" Then
                                        ' The ".REPX" suffix added here is how the other handlers
                                        ' tell report items apart from document files.
                                        lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(row("ReportName") + ".REPX"), 1)
                                    End If
                                Case ACTTableName.Contacts
                                    If row("AccessInContacts").ToString.ToUpper = "TRUE" Then
                                        lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(row("ReportName") + ".REPX"), 1)
                                    End If
                                Case ACTTableName.Companies
                                    If row("AccessInCompanies").ToString.ToUpper = "TRUE" Then
                                        lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(row("ReportName") + ".REPX"), 1)
                                    End If
                                Case ACTTableName.Groups
                                    If row("AccessInGroups").ToString.ToUpper = "TRUE" Then
                                        lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(row("ReportName") + ".REPX"), 1)
                                    End If
                                Case ACTTableName.Opportunities
                                    If row("AccessInOpportunities").ToString.ToUpper = "TRUE" Then
                                        lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(row("ReportName") + ".REPX"), 1)
                                    End If
                                Case ACTTableName.CustomSub
                                    If row("AccessInCustom").ToString.ToUpper = "TRUE" Then
                                        ' For custom sub-entities the row must also name the
                                        ' managed entity, matched against its DisplayName without
                                        ' regard to case.
                                        If row("CustomTableName").ToString.ToUpper = EntityManager.ManagedEntity.DisplayName.ToUpper Then
                                            lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(row("ReportName") + ".REPX"), 1)
                                        End If
                                    End If
                            End Select

                        Next
                    End If
                End If

            End If
        Catch ex As Exception
            ' A failure in the report section is logged separately, and the document section below
            ' still runs in its own Try.
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadListTemplates:REPS")
        End Try

        Try

#End Region

#Region "non REPX templates"

            Dim Preferencefolder As String = String.Empty

            If Preferences.SharedPreferences = True Then
                Preferencefolder = PreferencesEntity.PreferenceFolderShared
            Else
                Preferencefolder = Preferences.PreferenceFolderLocal(EntityName)
            End If

            Dim FileList() As FileInfo
            Dim FileData As FileInfo
            Dim DirInfo As DirectoryInfo

            DirInfo = New DirectoryInfo(Preferencefolder)

            ' GetFiles matches the configured extension. With a three-letter extension such as
            ' "doc", this pattern also matches longer extensions such as ".docx".
            FileList = DirInfo.GetFiles("*." & TemplateExtensions.ToString)

            For Each FileData In FileList
                ' Files whose names begin with "~", such as Office owner files, are left out.
                If FileData.Name.StartsWith("~") = False Then
                    ' Document files use image index 0, which sets them apart from report entries.
                    lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(FileData.Name, 0))
                End If
            Next

            ' The list is left with no selection and the action buttons disabled until a template
            ' is chosen.
            lstTemplates.SelectedIndex = -1
            UiBtnModify.Enabled = False
            uiBtnRemove.Enabled = False
            uiBtnDuplicate.Enabled = False

#End Region

#Region "reselect last template"
            Dim LastTemplateName As String = String.Empty
            ' The last selection is keyed by the managed entity's Name for custom sub-entities,
            ' otherwise by the host table name. The same keys are written in
            ' ListBox1_SelectedIndexChanged.
            Select Case HostTableName
                Case ACTTableName.CustomSub
                    LastTemplateName = PreferencesEntity.GetValue(EntityManager.ManagedEntity.Name + ".CreateDocument.SelectedDocument")
                Case Else
                    LastTemplateName = PreferencesEntity.GetValue(HostTableName.ToString + ".CreateDocument.SelectedDocument")
            End Select


            ' The handler is attached again before the reselection, so setting SelectedItem below
            ' runs it. That enables the buttons and sets TemplateNameAndPath just as a user click
            ' would.
            AddHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged

            For Each xItem As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                ' Names are compared without regard to case and the first match wins. If nothing
                ' matches, the list stays unselected.
                If LastTemplateName.ToUpper = xItem.Value.ToString.ToUpper Then
                    lstTemplates.SelectedItem = xItem
                    Exit For
                End If
            Next
#End Region

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadListTemplates:DOCS")
            ' Removing and then adding leaves exactly one handler attached, whether or not the
            ' failure happened before the AddHandler above, because removing a handler that is not
            ' attached has no effect.
            RemoveHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
            AddHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
        End Try




    End Sub

    ''' <summary>
    ''' Keeps the buttons, TemplateNameAndPath and the stored last selection in step with the
    ''' selected item. It runs for user clicks and for the reselection in PopulateListTemplates.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged
        Try
            If lstTemplates.SelectedItems.Count = 0 Then
                btnCreate.Enabled = False
                UiBtnModify.Enabled = False
                uiBtnRemove.Enabled = False
                uiBtnDuplicate.Enabled = False
            Else

                ' A report item resolves to the workgroup reports folder and disables
                ' chkAutoExpand.
                If lstTemplates.SelectedItem.value.ToString.ToUpper.EndsWith(".REPX") Then
                    Dim TemplateNameAndLocation As String
                    TemplateNameAndLocation = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\ReportsX\" & lstTemplates.SelectedItem.value.ToString

                    If File.Exists(TemplateNameAndLocation) = True Then
                        Me.chkAutoExpand.Enabled = False

                        Me.TemplateNameAndPath = TemplateNameAndLocation
                        RefreshControls()
                        btnCreate.Enabled = True
                        UiBtnModify.Enabled = True
                        uiBtnRemove.Enabled = True
                        uiBtnDuplicate.Enabled = True
                    Else
                        ' A selected template whose file is missing is reported, and every action
                        ' button is disabled.
                        MessageBox.Show("file is missing: " + TemplateNameAndLocation, "Missing File", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        btnCreate.Enabled = False
                        UiBtnModify.Enabled = False
                        uiBtnRemove.Enabled = False
                        uiBtnDuplicate.Enabled = False
                    End If
                ElseIf lstTemplates.SelectedItem.value.ToString.ToUpper.EndsWith(".DOC") Or lstTemplates.SelectedItem.value.ToString.ToUpper.EndsWith(".DOCX") Or lstTemplates.SelectedItem.value.ToString.ToUpper.EndsWith(".TPL") Then
                    Dim TemplateNameAndLocation As String
                    Dim Preferencefolder As String = String.Empty

                    If Preferences.SharedPreferences = True Then
                        Preferencefolder = PreferencesEntity.PreferenceFolderShared
                    Else
                        Preferencefolder = Preferences.PreferenceFolderLocal(EntityName)
                    End If


                    TemplateNameAndLocation = Preferencefolder & lstTemplates.SelectedItem.value.ToString


                    If File.Exists(TemplateNameAndLocation) = True Then

                        Me.chkAutoExpand.Enabled = True
                        Me.TemplateNameAndPath = TemplateNameAndLocation
                        ' TemplateNameAndPath is set before RefreshControls, which runs with the
                        ' new path already set.
                        RefreshControls()
                        btnCreate.Enabled = True
                        UiBtnModify.Enabled = True
                        uiBtnRemove.Enabled = True
                        uiBtnDuplicate.Enabled = True

                    Else
                        MessageBox.Show("file is missing: " + TemplateNameAndLocation, "Missing File", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        btnCreate.Enabled = False
                        UiBtnModify.Enabled = False
                        uiBtnRemove.Enabled = False
                        uiBtnDuplicate.Enabled = False
                    End If
                End If

            End If

            ' With nothing selected, reading SelectedItem here throws and the error is logged, so
            ' the previously stored choice is kept.
            Select Case HostTableName
                Case ACTTableName.CustomSub
                    PreferencesEntity.SetValue(EntityManager.ManagedEntity.Name + ".CreateDocument.SelectedDocument", lstTemplates.SelectedItem.value.ToString)
                Case Else
                    PreferencesEntity.SetValue(HostTableName.ToString + ".CreateDocument.SelectedDocument", lstTemplates.SelectedItem.value.ToString)
            End Select
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ListBox1_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        ' Checks every entry in ListBoxContacts, using indexes 0 to Count - 1. An empty list does
        ' nothing.
        For nI As Integer = 0 To ListBoxContacts.Items.Count - 1
            ListBoxContacts.SetItemChecked(nI, True)
        Next
    End Sub

    Private Sub btnSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectNone.Click
        ' Unchecks every entry, in the same way as btnSelectAll_Click.
        For nI As Integer = 0 To ListBoxContacts.Items.Count - 1
            ListBoxContacts.SetItemChecked(nI, False)
        Next
    End Sub

    Private Sub chkDocNameAppendDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The option is stored as the text "TRUE" or "FALSE", and the document name is then
        ' regenerated.
        PreferencesEntity.SetValue("Document.Name.AppendDate", IIf(chkDocNameAppendDate.Checked = True, "TRUE", "FALSE"))
        txtDocumentname.Text = GetDocumentName()
    End Sub


    Private Sub chkDocNameUseField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        PreferencesEntity.SetValue("Document.Name.UseField", IIf(chkDocNameUseField.Checked = True, "TRUE", "FALSE"))
        ' The field picker can only be used while the use-field option is checked.
        cboDocNameUseField.Enabled = chkDocNameUseField.Checked
        txtDocumentname.Text = GetDocumentName()
    End Sub

    Private Sub cboDocNameUseField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The selected field is stored first, and the name shown in txtDocumentname is then
        ' rebuilt.
        PreferencesEntity.SetValue("Document.Name.UseField.Name", cboDocNameUseField.SelectedValue)
        txtDocumentname.Text = GetDocumentName()
    End Sub


    Private Sub uiBtnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOptions.Click

        ' The options dialog is modal and is given the same print preferences that
        ' PopulateListTemplates reads, such as ReportTemplates.Visible.
        Dim objForm As New frmDialogPrintEntityOptions(Me.HostFramework, PreferencesPrint)
        objForm.ShowDialog()
        objForm.Dispose()

        'refresh the list.
        PopulateListTemplates()
    End Sub

    Private Sub btnDocumentName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDocumentName.Click

        ' The dialog opens with the merge code stored for the current host table under
        ' "Document.Name.Child.MergCode." & HostTableName.
        Dim objFormat As New Gallanex.Common.DocEngine.frmDialogPrintEntityDocName(Me.HostFramework, PreferencesEntity.GetValue("Document.Name.Child.MergCode." + HostTableName.ToString), Me.HostTableName)

        If objFormat.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only an OK result saves the new merge code and regenerates the name. The dialog is
            ' disposed in either case.
            PreferencesEntity.SetValue("Document.Name.Child.MergCode." + HostTableName.ToString, objFormat.GetNameChildMergCode)

            txtDocumentname.Text = GetDocumentName()
        End If
        objFormat.Dispose()


    End Sub

End Class
