' Manages the template list of the print-entity dialog. The list is built from report definitions
' in the workgroup's extended reports XML and from document files in the shared or local
' preference folder, and the user can add, duplicate, edit and remove entries.
' PopulateListTemplates is the hub: the add, duplicate and remove handlers call it after changing
' files, and it restores the previously chosen template, whose name ListBox1_SelectedIndexChanged
' writes to the entity preferences. Report entries carry a .REPX suffix and resolve to the
' workgroup ReportsX folder, while other entries resolve to the preference folder. The print-tab
' checkbox handlers check or clear contact items and recompute the document name.
Imports System.Drawing.Printing
Imports Gallanex.Common.Utilities
Imports System.Collections.Generic
Imports System.Drawing
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Act.Framework
Imports Act.Framework.Interfaces
Imports Act.UI
Imports System.IO
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes

Imports Gallanex.Common.Menu
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Views

Partial Public Class frmDialogPrintEntity
    Inherits FormGallanex




 #Region " Templates "
    ''' <summary>
    ''' Creates a new document template named by the user, then refreshes the list and selects it.
    ''' For example, the name " Invoice " with TemplateExtensions "doc" becomes TemplateLocation
    ''' &amp; "Invoice.doc". Any exception is logged rather than shown.
    ''' </summary>
    Private Sub AddNewTemplate()
        Try
            Dim TemplateLocation As String = String.Empty

            ' The same shared-or-local folder choice appears in every method here, so templates
            ' are read and written in one place. The file name is appended directly to this value,
            ' so it must already end with a path separator.
            If Preferences.SharedPreferences Then
                TemplateLocation = PreferencesEntity.PreferenceFolderShared
            Else
                TemplateLocation = Preferences.PreferenceFolderLocal(EntityName)
            End If

            Using dialog As New frmDataEntryTextBox
            dialog.label1.Text = "Enter new template name"
            dialog.Text = "Template name"
            dialog.ShowDialog()
            ' Both conditions are evaluated because of And. A cancelled dialog or an empty box
            ' does nothing.
            If dialog.DialogResult = System.Windows.Forms.DialogResult.OK And dialog.TextBox1.Text <> "" Then

                Dim TemplateNameAndPath As String = TemplateLocation & dialog.TextBox1.Text.Trim & "." & TemplateExtensions

                ' An existing file is deleted only after the user confirms. Answering No leaves
                ' the method, and the Using block still disposes the dialog.
                If File.Exists(TemplateNameAndPath) Then
                    If MessageBox.Show(dialog.TextBox1.Text.Trim & "." & TemplateExtensions & " already exists. " & vbCr & "Do you want to replace it?                                                 ", "Confirm Save As", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                        File.Delete(TemplateNameAndPath)
                    Else

                        Exit Sub
                    End If
                End If


                ' One MergeDocuments instance serves whichever branch runs. The Finally below
                ' closes its progress bar and disposes it even if creation or copying throws.
                Dim md As New MergeDocuments(HostApplication, HostFramework, CurrentContact)
                Try

                ' TPL templates start from a blank file shipped under the startup folder. Two
                ' spellings of the name are tried before falling back to DocumentCreate, which
                ' builds the file itself.
                If TemplateExtensions.ToUpper = "TPL" Then
                    Dim sourceFileName As String = Application.StartupPath & "\Plugins\Gallanex Computing\\BlankTemplates\_Blank.TPL"
                    If Not File.Exists(sourceFileName) Then
                        sourceFileName = Application.StartupPath & "\Plugins\Gallanex Computing\BlankTemplates\_BLANK.TPL"
                    End If

                    If Not File.Exists(sourceFileName) Then
                        md.DocumentCreate(HostApplication, TemplateNameAndPath, CurrentContact, True, False, "Custom-" & Me.EntityName, Me.PreferencesPrint)
                    Else
                        ' Overwrite is true here because any existing target was already confirmed
                        ' and deleted above.
                        System.IO.File.Copy(sourceFileName, TemplateNameAndPath, True)
                        If File.Exists(TemplateNameAndPath) Then
                            MessageBox.Show("WPA not supported in Impact 11." & vbCr & vbCr, "Impact")
                        Else
                            md.DocumentCreate(HostApplication, TemplateNameAndPath, CurrentContact, True, False, "Custom-" & Me.EntityName, Me.PreferencesPrint)
                        End If


                    End If
                Else
                    ' Non-TPL templates follow the same pattern with a blank DOC file. After a
                    ' successful copy, the user is offered to edit it straight away.
                    Dim sourceFileName As String = Application.StartupPath & "\Plugins\Gallanex Computing\\BlankTemplates\_Blank.DOC"
                    If Not File.Exists(sourceFileName) Then
                        sourceFileName = Application.StartupPath & "\Plugins\Gallanex Computing\\BlankTemplates\_BLANK.DOC"
                    End If
                    If Not File.Exists(sourceFileName) Then
                        md.DocumentCreate(HostApplication, TemplateNameAndPath, CurrentContact, True, False, "Custom-" & Me.EntityName, Me.PreferencesPrint)

                    Else
                        System.IO.File.Copy(sourceFileName, TemplateNameAndPath, True)
                        If MessageBox.Show(dialog.TextBox1.Text.Trim & " was created. " & vbCr & "Do you want to edit it now?                                                 ", "Edit Template", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            ' If the copy left no file, the template is generated with
                            ' DocumentCreate instead of being opened.
                            If File.Exists(TemplateNameAndPath) Then
                                MergeDocuments.TemplateOpenWithWord(TemplateNameAndPath)
                            Else
                                md.DocumentCreate(HostApplication, TemplateNameAndPath, CurrentContact, True, False, "Custom-" & Me.EntityName, Me.PreferencesPrint)
                            End If
                        End If
                    End If
                End If
                Finally
                    ' The progress bar and merge object are closed once either branch has
                    ' finished.
                    md.ProgressBarClose()
                    md.Dispose(True)
                End Try
                ' The list is rebuilt first so the new file is present. The loop then selects it
                ' by a case-insensitive name match, which fires the selection handler and enables
                ' the buttons.
                Me.PopulateListTemplates()

                ' Select item in list

                For Each Item As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                    If Item.Value.ToString.ToUpper = (dialog.TextBox1.Text.Trim & "." & TemplateExtensions).ToUpper Then
                        lstTemplates.SelectedItem = Item
                        Exit For
                    End If
                Next
            End If
            End Using

        Catch ex As Exception
            LogError.Write(ex, "frmColumnSet:AddNewTemplate")

        End Try
    End Sub


    ''' <summary>
    ''' Asks for a report name and removes an existing file of that name with ReportExtensions after
    ''' confirmation. Nothing further is created here. Errors are logged.
    ''' </summary>
    Private Sub AddNewReport()
        Try
            Dim TemplateLocation As String = String.Empty

            If Preferences.SharedPreferences Then
                TemplateLocation = PreferencesEntity.PreferenceFolderShared
            Else
                TemplateLocation = Preferences.PreferenceFolderLocal(EntityName)
            End If

            Using dialog As New frmDataEntryTextBox
            dialog.label1.Text = "Enter new template name"
            dialog.Text = "Template name"
            dialog.ShowDialog()
            If dialog.DialogResult = System.Windows.Forms.DialogResult.OK And dialog.TextBox1.Text <> "" Then
                Dim TemplateNameAndPath As String = TemplateLocation & dialog.TextBox1.Text.Trim & "." & ReportExtensions

                If File.Exists(TemplateNameAndPath) Then
                    If MessageBox.Show(dialog.TextBox1.Text.Trim & "." & ReportExtensions & " already exists. " & vbCr & "Do you want to replace it?                                                 ", "Confirm Save As", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                        File.Delete(TemplateNameAndPath)
                    Else

                        Exit Sub
                    End If
                End If
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "frmColumnSet:AddNewTemplate")

        End Try
    End Sub


    ''' <summary>
    ''' Opens the selected entry in the matching editor. A missing selection throws and is only
    ''' logged, but the button is enabled only after a valid selection.
    ''' </summary>
    Private Sub UiBtnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnModify.Click
        Try

            Dim TemplateLocation As String = String.Empty

            If Preferences.SharedPreferences Then
                TemplateLocation = PreferencesEntity.PreferenceFolderShared
            Else
                TemplateLocation = Preferences.PreferenceFolderLocal(EntityName)
            End If

            Dim TemplateNameAndPath As String = TemplateLocation & Me.lstTemplates.SelectedItem.value.ToString


            ' TPL templates open in the document engine's editor, as 015's copy of this handler opens them.
            If TemplateExtensions.ToUpper = "TPL" Then
                MergeDocuments.TemplateOpenWithVerb(TemplateNameAndPath, CurrentContact, "Custom-" & Me.EntityName)
            Else
                ' Report entries are not stored in the template folder. The path is rebuilt from
                ' the workgroup ReportsX folder plus the file name taken from the combined path,
                ' and opened in the report designer. Other files open with TemplateOpenWithWord.
                If TemplateNameAndPath.ToUpper.EndsWith("REPX") Then
                    Dim reportName As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\ReportsX\" & Computer.JustFileName(TemplateNameAndPath)
                    MergeDocuments.TemplateOpenWithReportDesigner(HostApplication, HostFramework, reportName, CurrentContact, "Custom-" & Me.EntityName, Me.PreferencesPrint)
                Else
                    MergeDocuments.TemplateOpenWithWord(TemplateNameAndPath)
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "UiBtnEdit_Click")
        End Try


    End Sub


    ''' <summary>
    ''' Removal is limited to users whose role is administrator or manager. Everyone else only gets
    ''' an information message.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Administrator) Or HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Manager) Then
                If MessageBox.Show("Are you sure you want to remove " + lstTemplates.SelectedItem.value.ToString + "?", "Remove", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                    ' Report entries are hidden rather than deleted. The definition file is
                    ' rewritten with AccessInContacts set to FALSE on the matching row, and the
                    ' .REPX file stays in place.
                    If lstTemplates.SelectedItem.value.ToString.ToString.EndsWith(".REPX") Then
                        Dim reportFolder As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\ReportsX\"
                        Dim xmlLoc As String = reportFolder & "\Extended Reports Properties.xml"

                        ' The 17 columns, including the two Boolean ones, are declared before
                        ' ReadXml so the XML values load into typed columns. WriteXml then writes
                        ' back the same schema.
                        Dim customReports As New DataTable("CustomReports")
                        customReports.Columns.Add("Dataset", GetType(System.Boolean))
                        customReports.Columns.Add("Category", GetType(System.String))
                        customReports.Columns.Add("ReportName", GetType(System.String))
                        customReports.Columns.Add("Description", GetType(System.String))
                        customReports.Columns.Add("Author", GetType(System.String))
                        customReports.Columns.Add("HideReportRunner", GetType(System.String))
                        customReports.Columns.Add("AccessInContacts", GetType(System.String))
                        customReports.Columns.Add("AccessInCompanies", GetType(System.String))
                        customReports.Columns.Add("AccessInGroups", GetType(System.String))
                        customReports.Columns.Add("AccessInOpportunities", GetType(System.String))
                        customReports.Columns.Add("AccessInTaskList", GetType(System.String))
                        customReports.Columns.Add("AccessInCustom", GetType(System.String))
                        customReports.Columns.Add("CustomTableName", GetType(System.String))
                        customReports.Columns.Add("Security", GetType(System.String))
                        customReports.Columns.Add("Location", GetType(System.String))
                        customReports.Columns.Add("Edited", GetType(System.String))
                        customReports.Columns.Add("Autorun", GetType(System.Boolean))

                        customReports.ReadXml(xmlLoc)

                        For Each r As DataRow In customReports.Rows
                            ' The row is matched by report name without extension. For example,
                            ' the entry "Sales.REPX" matches ReportName "Sales". Only the first
                            ' match is changed.
                            If r("ReportName") = Computer.JustFileNameNoExt(lstTemplates.SelectedItem.value.ToString) Then
                                r("AccessInContacts") = "FALSE"
                                Exit For
                            End If
                        Next
                        customReports.WriteXml(xmlLoc)
                        Me.PopulateListTemplates()
                    Else
                        Dim TemplateLocation As String = String.Empty

                        If Preferences.SharedPreferences Then
                            TemplateLocation = PreferencesEntity.PreferenceFolderShared
                        Else
                            TemplateLocation = Preferences.PreferenceFolderLocal(EntityName)
                        End If

                        ' Document entries are deleted from the preference folder. A file already
                        ' gone is skipped without error.
                        Dim TemplateNameAndPath As String = TemplateLocation & Me.lstTemplates.SelectedItem.value.ToString

                        If File.Exists(TemplateNameAndPath) Then
                            File.Delete(TemplateNameAndPath)
                        End If
                    End If

                    Me.PopulateListTemplates()
                End If
            Else
                MessageBox.Show("You need to be a manager or administrator to remove a template.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Copies the selected template to a new name in the same folder. The copy always takes
    ''' TemplateExtensions, whatever the source extension.
    ''' </summary>
    Private Sub uiBtnDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDuplicate.Click
        Try

        Dim TemplateLocation As String = String.Empty

        If Preferences.SharedPreferences Then
            TemplateLocation = PreferencesEntity.PreferenceFolderShared
        Else
            TemplateLocation = Preferences.PreferenceFolderLocal(EntityName)
        End If

        Using dialog As New frmDataEntryTextBox
        dialog.label1.Text = "Enter new template name"
        dialog.Text = "Duplicate Template"
        dialog.ShowDialog()
        If dialog.DialogResult = System.Windows.Forms.DialogResult.OK And dialog.TextBox1.Text <> "" Then
            Dim TemplateNameAndPathExisting As String = TemplateLocation & Me.lstTemplates.SelectedItem.value.ToString
            Dim TemplateNameAndPath As String = TemplateLocation & dialog.TextBox1.Text.Trim & "." & TemplateExtensions
            ' File.Copy is called without overwrite, so an existing target name throws. The
            ' exception is logged, and the list is left as it was.
            System.IO.File.Copy(TemplateNameAndPathExisting, TemplateNameAndPath)
            Me.PopulateListTemplates()
        End If
        End Using
        Catch ex As Exception
            LogError.Write(ex, "uiBtnDuplicate_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the list in two independent Try blocks, reports first and then documents, so a bad
    ''' report XML still lets document templates load. It then reselects the template saved in
    ''' preferences.
    ''' </summary>
    Private Sub PopulateListTemplates()

        ' The handler is detached while the list is cleared and refilled. Otherwise the clearing
        ' would fire it, and it would overwrite the saved selection that is read further down.
        RemoveHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
        lstTemplates.Items.Clear()
        Try ' this is for reports

            ' Reports are listed unless the preference is exactly "FALSE". A missing ReportsX
            ' folder or XML file simply adds no reports.
            If Not PreferencesPrint.GetValue(("ReportTemplates.Visible")) = "FALSE" Then
                Dim reportFolder As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\ReportsX\"
                If (System.IO.Directory.Exists(reportFolder)) Then
                    Dim xmlLoc As String = reportFolder & "\Extended Reports Properties.xml"
                    If System.IO.File.Exists(xmlLoc) Then

                        Dim customReports As New DataTable("CustomReports")
                        customReports.Columns.Add("Dataset", GetType(System.Boolean))
                        customReports.Columns.Add("Category", GetType(System.String))
                        customReports.Columns.Add("ReportName", GetType(System.String))
                        customReports.Columns.Add("Description", GetType(System.String))
                        customReports.Columns.Add("Author", GetType(System.String))
                        customReports.Columns.Add("HideReportRunner", GetType(System.String))
                        customReports.Columns.Add("AccessInContacts", GetType(System.String))
                        customReports.Columns.Add("AccessInCompanies", GetType(System.String))
                        customReports.Columns.Add("AccessInGroups", GetType(System.String))
                        customReports.Columns.Add("AccessInOpportunities", GetType(System.String))
                        customReports.Columns.Add("AccessInTaskList", GetType(System.String))
                        customReports.Columns.Add("AccessInCustom", GetType(System.String))
                        customReports.Columns.Add("CustomTableName", GetType(System.String))
                        customReports.Columns.Add("Security", GetType(System.String))
                        customReports.Columns.Add("Location", GetType(System.String))
                        customReports.Columns.Add("Edited", GetType(System.String))
                        customReports.Columns.Add("Autorun", GetType(System.Boolean))

                        customReports.ReadXml(xmlLoc)
                        For Each acf As DataRow In customReports.Rows
                            ' Each report row is filtered by the flag column for the host table.
                            ' For example, in Contacts a row appears only if AccessInContacts is
                            ' "TRUE" in any letter case. Host tables not listed add no reports.
                            Select Case HostTableName
                                Case ACTTableName.TaskList
                                    If acf("AccessInTaskList").ToString.ToUpper = "TRUE" Then
                                        lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(acf("ReportName") + ".REPX"), 1)
                                    End If
                                Case ACTTableName.Contacts
                                    If acf("AccessInContacts").ToString.ToUpper = "TRUE" Then
                                        lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(acf("ReportName") + ".REPX"), 1)
                                    End If
                                Case ACTTableName.Company
                                    If acf("AccessInCompanies").ToString.ToUpper = "TRUE" Then
                                        lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(acf("ReportName") + ".REPX"), 1)
                                    End If

                                Case ACTTableName.Group
                                    If acf("AccessInGroups").ToString.ToUpper = "TRUE" Then
                                        lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(acf("ReportName") + ".REPX"), 1)
                                    End If

                                Case ACTTableName.Opportunity
                                    If acf("AccessInOpportunities").ToString.ToUpper = "TRUE" Then
                                        lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(acf("ReportName") + ".REPX"), 1)
                                    End If

                                Case ACTTableName.CustomEntity
                                    If acf("AccessInCustom").ToString.ToUpper = "TRUE" Then
                                        ' Custom-entity reports also need CustomTableName to equal
                                        ' the managed entity's display name, ignoring case.
                                        If acf("CustomTableName").ToString.ToUpper = EntityManager.ManagedEntity.DisplayName.ToUpper Then
                                            lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(acf("ReportName") + ".REPX"), 1)
                                        End If
                                    End If
                            End Select

                        Next
                    End If
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadListTemplates:REPS")

        End Try

        Try
            Dim TemplateLocation As String = String.Empty

            If Preferences.SharedPreferences Then
                TemplateLocation = PreferencesEntity.PreferenceFolderShared
            Else
                TemplateLocation = Preferences.PreferenceFolderLocal(EntityName)
            End If

            Dim dir As New System.IO.DirectoryInfo(TemplateLocation)

            Dim files() As System.IO.FileInfo
            ' With a three-character extension such as doc, GetFiles also matches longer
            ' extensions like .docx, which the selection handler accepts too.
            files = dir.GetFiles("*." & TemplateExtensions.ToString)

            Dim File As System.IO.FileInfo

            For Each File In files
                ' Files whose names start with a tilde, usually temporary files, are left out of
                ' the list.
                If Not File.Name.StartsWith("~") Then
                    lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(File.Name, 0))
                End If
            Next
            ' The list starts with no selection and the action buttons disabled, until a selection
            ' passes the file-exists check in the handler. Sorting does not affect restoring,
            ' because that matches by name, not index.
            lstTemplates.SelectedIndex = -1
            lstTemplates.SortOrder = Windows.Forms.SortOrder.Ascending
            UiBtnModify.Enabled = False
            uiBtnRemove.Enabled = False
            uiBtnDuplicate.Enabled = False

            ' get current template from prefs
            Dim TemplateName As String = String.Empty

            ' The key is built from the custom entity's name or from the host table name, the same
            ' key the selection handler writes. It is read while the handler is still detached, so
            ' the stored value is intact.
            Select Case HostTableName
                Case ACTTableName.CustomEntity
                    TemplateName = PreferencesEntity.GetValue(EntityManager.ManagedEntity.Name & ".CreateDocument.SelectedDocument")
                Case Else
                    TemplateName = PreferencesEntity.GetValue(HostTableName.ToString & ".CreateDocument.SelectedDocument")
            End Select
            ' The handler is reattached before restoring, so selecting the saved item runs the
            ' handler. That sets the path and enables the buttons.
            AddHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged

            ' Select item in list current selected item
            For Each Item As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                If TemplateName.ToUpper = Item.Value.ToString.ToUpper Then
                    lstTemplates.SelectedItem = Item
                    Exit For
                End If
            Next


        Catch ex As Exception
            ' Removing before adding leaves exactly one subscription, whether the failure happened
            ' before or after the handler was reattached.
            RemoveHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
            AddHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
            LogError.Write(ex, "LoadListTemplates:DOCS")
        End Try


    End Sub

    ''' <summary>
    ''' Resolves the selected entry to a full path. Reports resolve under the workgroup ReportsX
    ''' folder and other entries under the preference folder. The path is stored in the form's
    ''' TemplateNameAndPath only when the file exists. A missing file shows a message, disables the
    ''' buttons and keeps the previous path.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged

        Try
            ' The item count is used as a condition, so any nonzero count counts as a selection.
            If lstTemplates.SelectedItems.Count Then

                If lstTemplates.SelectedItem.value.ToString.ToUpper.EndsWith(".REPX") Then
                    Dim TemplateLocation As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\ReportsX\"
                    Dim TemplateNameAndPath As String = TemplateLocation & Me.lstTemplates.SelectedItem.value.ToString

                    If File.Exists(TemplateNameAndPath) Then
                        ' Auto-expand is turned off for reports and on for documents, before
                        ' RefreshControls is called with the new path.
                        Me.chkAutoExpand.Enabled = False
                        Me.TemplateNameAndPath = TemplateNameAndPath
                        Me.RefreshControls()
                        Me.btnCreate.Enabled = True
                        UiBtnModify.Enabled = True
                        uiBtnRemove.Enabled = True
                        uiBtnDuplicate.Enabled = True
                    Else
                        MessageBox.Show("file is missing: " + TemplateNameAndPath, "Missing File", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.btnCreate.Enabled = False
                        UiBtnModify.Enabled = False
                        uiBtnRemove.Enabled = False
                        uiBtnDuplicate.Enabled = False
                    End If

                ElseIf lstTemplates.SelectedItem.value.ToString.ToUpper.EndsWith(".DOC") Or lstTemplates.SelectedItem.value.ToString.ToUpper.EndsWith(".DOCX") Or lstTemplates.SelectedItem.value.ToString.ToUpper.EndsWith("." & TemplateExtensions) Then


                    Dim TemplateLocation As String = String.Empty

                    If Preferences.SharedPreferences Then
                        TemplateLocation = PreferencesEntity.PreferenceFolderShared
                    Else
                        TemplateLocation = Preferences.PreferenceFolderLocal(EntityName)
                    End If

                    Dim TemplateNameAndPath As String = TemplateLocation & Me.lstTemplates.SelectedItem.value.ToString

                    If File.Exists(TemplateNameAndPath) Then
                        Me.chkAutoExpand.Enabled = True
                        Me.TemplateNameAndPath = TemplateNameAndPath
                        Me.RefreshControls()
                        Me.btnCreate.Enabled = True
                        UiBtnModify.Enabled = True
                        uiBtnRemove.Enabled = True
                        uiBtnDuplicate.Enabled = True
                    Else
                        MessageBox.Show("file is missing: " + TemplateNameAndPath, "Missing File", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.btnCreate.Enabled = False
                        UiBtnModify.Enabled = False
                        uiBtnRemove.Enabled = False
                        uiBtnDuplicate.Enabled = False
                    End If
                End If


            Else
                Me.btnCreate.Enabled = False
                UiBtnModify.Enabled = False
                uiBtnRemove.Enabled = False
                uiBtnDuplicate.Enabled = False
            End If
            ' The selected name is saved under the same key that PopulateListTemplates reads. That
            ' saved name is what lets the choice survive a list rebuild or reopening the dialog.
            Select Case HostTableName
                Case ACTTableName.CustomEntity
                    PreferencesEntity.SetValue(EntityManager.ManagedEntity.Name & ".CreateDocument.SelectedDocument", lstTemplates.SelectedItem.value.ToString())
                Case Else
                    PreferencesEntity.SetValue(HostTableName.ToString & ".CreateDocument.SelectedDocument", lstTemplates.SelectedItem.value.ToString())
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ListBox1_SelectedIndexChanged")
        End Try
    End Sub

#End Region

#Region " Checkboxes on print tab "


    ''' <summary>
    ''' Checks every entry in the contact list.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        For iItem As Integer = 0 To ListBoxContacts.Items.Count - 1
            ListBoxContacts.SetItemChecked(iItem, True)
        Next
    End Sub

    ''' <summary>
    ''' Clears the check on every entry in the contact list.
    ''' </summary>
    Private Sub btnSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectNone.Click
        For iItem As Integer = 0 To ListBoxContacts.Items.Count - 1
            ListBoxContacts.SetItemChecked(iItem, False)
        Next

    End Sub

    ''' <summary>
    ''' The document name box is recomputed from GetDocumentName whenever the append-date option
    ''' changes.
    ''' </summary>
    Private Sub chkDocNameAppendDate_CheckedChanged(sender As Object, e As EventArgs)

        Me.txtDocumentname.Text = GetDocumentName

    End Sub

    Private Sub chkDocNameUseField_CheckedChanged(sender As Object, e As EventArgs)
        ' The field combo and the prefix box are usable only while the use-field option is
        ' checked. The document name is then recomputed.
        Me.cboDocNameUseField.Enabled = Me.chkDocNameUseField.Checked
        Me.txtFileNamePrefix.Enabled = Me.chkDocNameUseField.Checked

        Me.txtDocumentname.Text = GetDocumentName

    End Sub

#End Region


End Class
