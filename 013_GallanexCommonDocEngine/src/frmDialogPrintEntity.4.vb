' Event handlers for the dialog that prints or sends documents for the current record. The
' document-action combo decides which controls are usable and what the template button does, and
' it shares the "Email.Template" preference with that button's click handler. The entity-type
' combo fills the checked list with linked records, ticks the matching attach box and enables
' creation only when something is checked. The add buttons reuse OpenFileDialog1, with filters
' picked from the host's default word processor preference. They then either flag a report in an
' XML catalog or copy a template into the preference folder, and finally rebuild the template list
' through PopulateListTemplates.
Imports System
Imports System.IO

Imports Act.Framework

Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.Attendees
Imports Act.Framework.Security

Imports Act.Framework.ImportExport

Imports Act.UI
Imports Act.UI.Controls

Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Messages
Imports Gallanex.Common.Views

Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.Design
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Partial Public Class frmDialogPrintEntity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Parameters"

#End Region

#Region "Form Event Procedures"

    ''' <summary>
    ''' The button is enabled only for action indexes 2, 5 and 6 (see the document-action handler),
    ''' so indexes 5 and 6 only show a message here and index 2 lets the user pick or clear the
    ''' email body template stored under "Email.Template".
    ''' </summary>
    Private Sub btnSelectEmailTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectEmailTemplate.Click
        If cboDocumentAction.SelectedIndex = 5 Then
            'Windows Fax and Scan
            MessageBox.Show("Cannot open 'Windows Fax and Scan' directly. You need to click on the Windows START button and select 'Windows fax and Scan'", AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf cboDocumentAction.SelectedIndex = 6 Then
            'DocuSign
            MessageBox.Show("DocuSign Here", AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            'DocumentRouting - Email - Outlook
            Dim Response As DialogResult = MessageBox.Show("Click 'OK' to select a template on the next window." & vbCr & vbCr & "This template will be used to fill in the email 'body' " & vbCr & "or could be used as the 'signature' file." & vbCr & vbCr & "Click 'CANCEL' to clear the current template.", AssemblyInfo.Product, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            ' OK opens a file picker, while Cancel on this prompt clears the stored template, so
            ' dismissing the prompt is not a no-op.
            If Response = Windows.Forms.DialogResult.OK Then
                ' Uses the same shared-or-local folder rule as uiBtnAddTemplate, so templates
                ' copied in there are found here first.
                If Preferences.SharedPreferences Then
                    OpenFileDialog1.InitialDirectory = PreferencesEntity.PreferenceFolderShared
                Else
                    OpenFileDialog1.InitialDirectory = Preferences.PreferenceFolderLocal(EntityName)
                End If
                ' Blanking FileName keeps the picker from preselecting the file chosen on a
                ' previous visit.
                OpenFileDialog1.FileName = Nothing
                'pull from preferences
                Select Case HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                    ' Only the exact values "ACT! Word Processor" or "ACT" get the tpl-first
                    ' filter; any other value, including an unset preference, falls to the
                    ' doc-first filter.
                    Case "ACT! Word Processor", "ACT"
                        OpenFileDialog1.DefaultExt = "tpl"
                        OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
                    Case Else
                        OpenFileDialog1.DefaultExt = "doc"
                        OpenFileDialog1.Filter = "Microsoft Word Document (*.doc)|*.doc|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Microsoft Word Document (*.docx)|*.docx|All Files| *.*"
                End Select
                OpenFileDialog1.Title = "Select template"
                ' Get template
                If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' The full path is stored, but the caption shows only the bare name, e.g.
                    ' "C:\T\Letter.doc" gives "Email Body : Letter".
                    PreferencesPrint.SetValue("Email.Template", OpenFileDialog1.FileName)
                    btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(PreferencesPrint.GetValue("Email.Template"))
                    ' Keeps the folder of the chosen file for the next open: text up to the last
                    ' backslash plus a backslash, so "C:\T\Letter.doc" gives "C:\T\".
                    OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) & "\"
                End If
            Else
                'Remove signature file
                PreferencesPrint.SetValue("Email.Template", "")
                ' The caption is rebuilt from the stored value in the same way as after a pick, so
                ' it always mirrors the preference rather than the dialog.
                btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(PreferencesPrint.GetValue("Email.Template"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles cboDocumentAction despite its name; the three reset lines run first so each branch
    ''' only sets what differs from the default of type enabled, preview hidden and template button
    ''' disabled.
    ''' </summary>
    Private Sub cboAfter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDocumentAction.SelectedIndexChanged
        cboDocumentType.Enabled = True
        chkPreviewEmail.Visible = False
        btnSelectEmailTemplate.Enabled = False

        ' Index 5 and 6 relabel the shared button, so returning to index 2 must restore the email
        ' caption from the stored preference.
        If cboDocumentAction.SelectedIndex = 2 Then
            'DocumentRouting - Email - Outlook
            btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(PreferencesPrint.GetValue("Email.Template"))
            btnSelectEmailTemplate.Enabled = True
            chkPreviewEmail.Visible = True
        ElseIf cboDocumentAction.SelectedIndex = 3 Then
            'DocumentRouting - Email - Impact
            cboDocumentType.Enabled = False
            ' Setting SelectedIndex in code and then disabling the combo fixes the document format
            ' for this action; indexes 4, 5 and 6 likewise force entry 0.
            cboDocumentType.SelectedIndex = 4
            chkPreviewEmail.Visible = True
        ElseIf cboDocumentAction.SelectedIndex = 4 Then
            'DocumentRouting - Print
            cboDocumentType.Enabled = False
            cboDocumentType.SelectedIndex = 0
        ElseIf cboDocumentAction.SelectedIndex = 5 Then
            'Fax
            cboDocumentType.Enabled = False
            cboDocumentType.SelectedIndex = 0
            ' For indexes 5 and 6 the same button is reused with a different caption; its click
            ' handler only shows a message for these two.
            btnSelectEmailTemplate.Text = "Manage Faxes"
            btnSelectEmailTemplate.Enabled = True
        ElseIf cboDocumentAction.SelectedIndex = 6 Then
            'DocuSign
            cboDocumentType.Enabled = False
            cboDocumentType.SelectedIndex = 0
            btnSelectEmailTemplate.Text = "Save As"
            btnSelectEmailTemplate.Enabled = True
        Else
            ' Indexes 0, 1 and any unlisted index keep the defaults set at the top.
            btnSelectEmailTemplate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Source precedence is the current activity first, then Entity, then the single current
    ''' record; every item is added already checked, and exceptions are logged and swallowed so the
    ''' dialog stays open.
    ''' </summary>
    Private Sub cboEntityType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEntityType.SelectedIndexChanged
        Try

            ' Clearing first keeps records of the previous kind from mixing with the new kind.
            ListBoxContacts.Items.Clear()

            Select Case cboEntityType.Text

                Case "Contacts"
                    ' Only a null ActivityContacts shows the message; an empty but non-null set
                    ' adds nothing and lets the create button fall to disabled below.
                    If CurrentActivity IsNot Nothing Then
                        If CurrentActivity.ActivityContacts Is Nothing Then
                            MessageBox.Show("No contacts attached to this activity.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Item As Contact In Classes.Activities.GetCurrentContacts(HostApplication, HostFramework, CurrentActivity.ActivityContacts, False)
                                ListBoxContacts.Items.Add(Item, True)
                            Next
                        End If

                    ElseIf Entity IsNot Nothing Then
                        ' strEntity only feeds the wording of the no-contacts message; any view
                        ' not listed, or listed as unknown, yields "<Unknown>".
                        Dim strEntity As String = String.Empty
                        ' pulling contact info from parent record

                        Select Case HostApplication.CurrentViewName

                            Case "Act.UI.IResourceView"
                                strEntity = "<Unknown>"
                            Case "Act.UI.IContactListView"
                                strEntity = "contact"
                            Case "Act.UI.IContactDetailView"
                                strEntity = "contact"

                            Case "Act.UI.ICompanyListView"
                                strEntity = "company"
                            Case "Act.UI.ICompanyDetailView"
                                strEntity = "company"

                            Case "Act.UI.IGroupListView"
                                strEntity = "group"
                            Case "Act.UI.IGroupDetailView"
                                strEntity = "group"

                            Case "Act.UI.IOpportunityView"
                                strEntity = "opportunity"
                            Case "Act.UI.IOpportunityDetailView"
                                strEntity = "opportunity"
                            Case "Act.UI.ICalendarView"
                                strEntity = "opportunity"

                            Case "Act.UI.ITaskView"
                                strEntity = "<Unknown>"
                            Case "Act.UI.IReportListView"
                                strEntity = "<Unknown>"
                            Case "Act.UI.IDashboardView"
                                strEntity = "<Unknown>"

                            Case Else
                                strEntity = "<Unknown>"
                        End Select
                        ' GetContacts(Nothing) is called twice, once to test for null and once to
                        ' iterate; an empty result shows no message and lists nothing.
                        If Entity.GetContacts(Nothing) Is Nothing Then
                            MessageBox.Show("No contacts attached to this " & EntityManager.ManagedEntity.DisplayName & " record. " & "Any contact information on the template may be pulled from contacts attached to the " & strEntity & " record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Changing the index raises this handler again for the entry at index
                            ' 1, refilling the list; when that nested call returns, the Contacts
                            ' checkbox lines below still run.
                            cboEntityType.SelectedIndex = 1
                        Else
                            For Each Item As Contact In Entity.GetContacts(Nothing)
                                ListBoxContacts.Items.Add(Item, True)
                            Next
                        End If

                    Else
                        ' With neither an activity nor an entity, the list holds just
                        ' CurrentContact, which is why the create button ends up enabled in this
                        ' path.
                        ListBoxContacts.Items.Add(CurrentContact, True)
                    End If

                    ' Each branch ticks exactly one attach box, matching the kind of record now
                    ' listed.
                    chkAttachContacts.Checked = True
                    chkAttachGroups.Checked = False
                    chkAttachCompanies.Checked = False
                    chkAttachOpportunities.Checked = False

                ' Mirrors the Contacts branch: the activity exposes GetCompanies without an
                ' argument, and the entity call passes Nothing.
                Case "Companies"
                    If CurrentActivity IsNot Nothing Then
                        If CurrentActivity.GetCompanies Is Nothing Then
                            MessageBox.Show("No companies attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Item As Company In CurrentActivity.GetCompanies
                                ListBoxContacts.Items.Add(Item, True)
                            Next
                        End If

                    ElseIf Entity IsNot Nothing Then
                        If Entity.GetCompanies(Nothing) Is Nothing Then
                            MessageBox.Show("No companies attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Item As Company In Entity.GetCompanies(Nothing)
                                ListBoxContacts.Items.Add(Item, True)
                            Next
                        End If

                    Else
                        ListBoxContacts.Items.Add(CurrentCompany, True)
                    End If
                    chkAttachContacts.Checked = False
                    chkAttachGroups.Checked = False
                    chkAttachCompanies.Checked = True
                    chkAttachOpportunities.Checked = False

                ' Same precedence and null handling as Companies, applied to groups.
                Case "Groups"
                    If CurrentActivity IsNot Nothing Then
                        If CurrentActivity.GetGroups Is Nothing Then
                            MessageBox.Show("No groups attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Item As Group In CurrentActivity.GetGroups
                                ListBoxContacts.Items.Add(Item, True)
                            Next
                        End If

                    ElseIf Entity IsNot Nothing Then
                        If Entity.GetGroups(Nothing) Is Nothing Then
                            MessageBox.Show("No groups attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Item As Group In Entity.GetGroups(Nothing)
                                ListBoxContacts.Items.Add(Item, True)
                            Next
                        End If

                    Else
                        ListBoxContacts.Items.Add(CurrentGroup, True)
                    End If
                    chkAttachContacts.Checked = False
                    chkAttachGroups.Checked = True
                    chkAttachCompanies.Checked = False
                    chkAttachOpportunities.Checked = False

                ' Same pattern for opportunities; the fallback lists CurrentOpportunity alone.
                Case "Opportunities"
                    If CurrentActivity IsNot Nothing Then
                        If CurrentActivity.GetOpportunities Is Nothing Then
                            MessageBox.Show("No opportunities attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Item As Opportunity In CurrentActivity.GetOpportunities
                                ListBoxContacts.Items.Add(Item, True)
                            Next
                        End If
                    ElseIf Entity IsNot Nothing Then
                        If Entity.GetOpportunities(Nothing) Is Nothing Then
                            MessageBox.Show("No opportunities attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Item As Opportunity In Entity.GetOpportunities(Nothing)
                                ListBoxContacts.Items.Add(Item, True)
                            Next
                        End If

                    Else
                        ListBoxContacts.Items.Add(CurrentOpportunity, True)
                    End If

                    chkAttachContacts.Checked = False
                    chkAttachGroups.Checked = False
                    chkAttachCompanies.Checked = False
                    chkAttachOpportunities.Checked = True

                ' For an entity this flattens the contacts of every linked opportunity; nothing
                ' removes repeats, so a contact on two opportunities is listed twice. The activity
                ' and fallback paths list opportunities themselves.
                Case "Opportunities Contacts"

                    If CurrentActivity IsNot Nothing Then
                        If CurrentActivity.GetOpportunities Is Nothing Then
                            MessageBox.Show("No opportunities attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Item As Opportunity In CurrentActivity.GetOpportunities
                                ListBoxContacts.Items.Add(Item, True)
                            Next
                        End If
                    ElseIf Entity IsNot Nothing Then
                        If Entity.GetOpportunities(Nothing) Is Nothing Then
                            MessageBox.Show("No opportunities attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each oppItm As Opportunity In Entity.GetOpportunities(Nothing)
                                For Each contactItm As Contact In oppItm.GetContacts(Nothing)
                                    ListBoxContacts.Items.Add(contactItm, True)
                                Next
                            Next
                        End If
                    Else
                        ListBoxContacts.Items.Add(CurrentOpportunity, True)
                    End If

                    ' The list is ticked as contacts here, even though it is filled through
                    ' opportunities.
                    chkAttachContacts.Checked = True
                    chkAttachGroups.Checked = False
                    chkAttachCompanies.Checked = False
                    chkAttachOpportunities.Checked = False
                    ' This is the only case that calls RefreshControls.
                    Call RefreshControls()

                ' Any other combo text leaves the list empty, so the check below disables
                ' creation.
                Case Else
            End Select

            ' Because every added item starts checked, this amounts to whether anything was listed
            ' at all.
            If ListBoxContacts.CheckedIndices.Count = 0 Then
                btnCreate.Enabled = False
            Else
                btnCreate.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboEntityType_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Flags a chosen report as usable from contacts by editing the catalog XML in place; the
    ''' report file itself is not copied anywhere.
    ''' </summary>
    Private Sub uiBtnAddReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddReport.Click
        Try

            'this code is to insert the template into the appropriate datatable

            OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\ReportsX\"
            OpenFileDialog1.FileName = Nothing

            'pull from preferences
            Select Case HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

                ' The ACT word processor preference offers tpl-first filters; any other value
                ' offers only repx files.
                Case "ACT! Word Processor", "ACT"

                    OpenFileDialog1.DefaultExt = "tpl"
                    OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"

                Case Else

                    OpenFileDialog1.DefaultExt = "repx"
                    OpenFileDialog1.Filter = "Impact Report (*.repx)|*.repx|All Files| *.*"

            End Select

            OpenFileDialog1.Title = "Select Report"
            ' Get template
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                ' Catalog path is built from the workgroup path each time rather than reusing the
                ' dialog's folder, so it does not depend on where the user browsed.
                Dim path As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\ReportsX\"

                Dim gPath As String = path & "\Extended Reports Properties.xml"
                ' Columns are declared before ReadXml so the loaded values take these types
                ' (Dataset and Autorun as Boolean) and the table name CustomReports matches the
                ' row elements expected in the file.
                Dim extDS As New DataTable
                extDS.TableName = "CustomReports"
                extDS.Columns.Add("Dataset", GetType(Boolean))
                extDS.Columns.Add("Category", GetType(String))
                extDS.Columns.Add("ReportName", GetType(String))
                extDS.Columns.Add("Description", GetType(String))
                extDS.Columns.Add("Author", GetType(String))
                extDS.Columns.Add("HideReportRunner", GetType(String))
                extDS.Columns.Add("AccessInContacts", GetType(String))
                extDS.Columns.Add("AccessInCompanies", GetType(String))
                extDS.Columns.Add("AccessInGroups", GetType(String))
                extDS.Columns.Add("AccessInOpportunities", GetType(String))
                extDS.Columns.Add("AccessInTaskList", GetType(String))
                extDS.Columns.Add("AccessInCustom", GetType(String))
                extDS.Columns.Add("CustomTableName", GetType(String))
                extDS.Columns.Add("Security", GetType(String))
                extDS.Columns.Add("Location", GetType(String))
                extDS.Columns.Add("Edited", GetType(String))
                extDS.Columns.Add("Autorun", GetType(Boolean))

                extDS.ReadXml(gPath)
                For Each row As DataRow In extDS.Rows
                    ' Matches on the bare file name, e.g. "...\Sales Summary.repx" matches
                    ' ReportName "Sales Summary"; only the first matching row is changed because
                    ' of Exit For.
                    If row.Item("ReportName") = Computer.JustFileNameNoExt(OpenFileDialog1.FileName) Then
                        row.Item("AccessInContacts") = "TRUE"
                        Exit For
                    End If
                Next
                ' The whole table is written back even when no row matched, so the file is
                ' rewritten either way.
                extDS.WriteXml(gPath)
                ' Rebuilds the template list so the newly flagged report can appear.
                Me.PopulateListTemplates()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Copies a chosen template into the preference folder under a .doc name, rebuilds the list,
    ''' then selects the new entry.
    ''' </summary>
    Private Sub uiBtnAddTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddTemplate.Click
        Try

            'this code is to insert the template into the appropriate datatable

            OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            OpenFileDialog1.FileName = Nothing

            'pull from preferences
            Select Case HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

                ' Same preference test as the other pickers; non-ACT users see adt first.
                Case "ACT! Word Processor", "ACT"

                    OpenFileDialog1.DefaultExt = "tpl"
                    OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"

                Case Else

                    OpenFileDialog1.DefaultExt = "adt"
                    OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"

            End Select

            OpenFileDialog1.Title = "Select template"
            ' Get template
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                ' The extension is always replaced, e.g. "Invoice.adt" becomes "Invoice.doc" and
                ' "Letter.rtf" becomes "Letter.doc".
                Dim NewFileName As String = Computer.JustFileNameNoExt(OpenFileDialog1.FileName) & ".doc"
                Dim PathTemplateLocal As String = String.Empty
                If Preferences.SharedPreferences Then
                    PathTemplateLocal = PreferencesEntity.PreferenceFolderShared
                Else
                    PathTemplateLocal = Preferences.PreferenceFolderLocal(EntityName)
                End If
                ' Overwrite is True, so a template of the same name is replaced without asking;
                ' the folder value is joined directly, so it must already end with a backslash.
                File.Copy(OpenFileDialog1.FileName, PathTemplateLocal & NewFileName, True)
                ' Remembers the source folder (text up to the last backslash) for the next time
                ' the picker opens.
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) & "\"

                ' The list must be rebuilt before the selection loop, since the copied file only
                ' appears after repopulating.
                Me.PopulateListTemplates()

                'set the checked item to the one just added
                For Each Item As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                    ' Comparison is case-insensitive through ToUpper and relies on each item's
                    ' Value holding the file name with its extension.
                    If Item.Value.ToString.ToUpper = NewFileName.ToUpper Then
                        lstTemplates.SelectedItem = Item
                        Exit For
                    End If
                Next

            End If

        Catch ex As Exception
            LogError.Write(ex, Me.Name & ".btnAdd_Click")

        End Try

    End Sub

    ''' <summary>
    ''' Delegates entirely to AddNewTemplate.
    ''' </summary>
    Private Sub uiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click
        AddNewTemplate()
    End Sub

#End Region

End Class
