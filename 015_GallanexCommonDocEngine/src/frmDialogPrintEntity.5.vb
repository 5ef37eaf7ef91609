' Event handlers and helpers behind the print-entity dialog. The "after" combo decides which
' "before" choice is forced and whether the email or fax button and the preview checkbox are
' usable. The entity-type combo refills the checked list with contacts, companies, groups or
' opportunities, sets the matching attach checkbox and enables Create only when something is
' checked. Items come from CurrentActivity when one is set, else from Entity, else from the single
' current record. The template handlers copy or create a file in the shared or per-entity
' preference folder, reload the template list and select the new file by a case-insensitive name
' match. Exceptions are written with LogError.Write and not rethrown.
Option Explicit On
Option Strict On
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml.Serialization
Imports Act.Framework.Activities
Imports Act.Framework.Documents
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.Actions
Imports Act.Framework.Histories
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

Partial Public Class frmDialogPrintEntity
    Inherits FormGallanex

#Region "Methods"
    ''' <summary>
    ''' Every call first resets the before combo to enabled, hides the preview checkbox and disables
    ''' the template button, then turns on only what the chosen index needs. Index 2 is the email
    ''' body choice, 3 and 4 lock the before combo, and 5 relabels the button for faxes.
    ''' </summary>
    Private Sub cboAfter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAfter.SelectedIndexChanged
        cboBefore.Enabled = True
        chkPreviewEmail.Visible = False
        btnSelectEmailTemplate.Enabled = False
        If (cboAfter.SelectedIndex = 2) Then
            ' Only the bare file name of the Email.Template print preference is shown, so a stored
            ' path ending in "\Quote.doc" gives the caption "Email Body : Quote".
            btnSelectEmailTemplate.Text = "Email Body : " + Utilities.Computer.JustFileNameNoExt(PreferencesPrint.GetValue("Email.Template"))
            btnSelectEmailTemplate.Enabled = True
            chkPreviewEmail.Visible = True
        ElseIf (cboAfter.SelectedIndex = 3) Then
            ' Index 3 pins the before choice to index 4 and disables the combo, so the user cannot
            ' change that pairing while this after option is selected.
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 4
            chkPreviewEmail.Visible = True
        ElseIf (cboAfter.SelectedIndex = 4) Then
            ' Indexes 4 and 5 both pin the before choice to index 0; only 5 also re-enables the
            ' button.
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 0
        ElseIf (cboAfter.SelectedIndex = 5) Then
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 0
            btnSelectEmailTemplate.Text = "Manage Faxes"
            btnSelectEmailTemplate.Enabled = True
        Else
            ' Reached for indexes 0, 1 and anything above 5, leaving the button disabled as set by
            ' the reset above.
            btnSelectEmailTemplate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the checked list on each change of entity type, adding every item
    ''' already checked. An attached activity takes priority over Entity; only when both are Nothing
    ''' is the single current contact, company, group or opportunity added. Each branch then sets
    ''' the attach checkboxes so only the listed type is checked.
    ''' </summary>
    Private Sub cboEntityType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEntityType.SelectedIndexChanged
        Dim ContactList As ContactList
        Dim Contact As Contact
        Try
            ListBoxContacts.Items.Clear()

            Select Case cboEntityType.Text
                Case "Contacts"

                    ' When CurrentActivity is set, Entity is not consulted at all for this type.
                    If Not (CurrentActivity Is Nothing) Then
                        If CurrentActivity.ActivityContacts Is Nothing Then
                            MessageBox.Show("No contacts attached to this activity.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            ' Activities.GetCurrentContacts turns the activity's contact
                            ' references into a ContactList that is then added item by item.
                            ContactList = Classes.Activities.GetCurrentContacts(HostApplication, HostFramework, CurrentActivity.ActivityContacts, False)
                            For Each Contact In ContactList
                                ListBoxContacts.Items.Add(Contact, True)
                            Next
                        End If
                    Else
                        If Not Entity Is Nothing Then
                            Dim DetailsView As String = String.Empty
                            ' DetailsView only feeds the wording of the message below; in the
                            ' company detail view it reads "...contacts attached to the company
                            ' record." The calendar view maps to "opportunity", and views not
                            ' matched fall to "<Unknown>".
                            Select Case HostApplication.CurrentViewName
                                Case "Act.UI.IResourceView"
                                    DetailsView = "<Unknown>"
                                Case "Act.UI.IContactListView"
                                    DetailsView = "contact"
                                Case "Act.UI.IContactDetailView"
                                    DetailsView = "contact"
                                Case "Act.UI.ICompanyListView"
                                    DetailsView = "company"
                                Case "Act.UI.ICompanyDetailView"
                                    DetailsView = "company"
                                Case "Act.UI.IGroupListView"
                                    DetailsView = "group"
                                Case "Act.UI.IGroupDetailView"
                                    DetailsView = "group"
                                Case "Act.UI.IOpportunityView"
                                    DetailsView = "opportunity"
                                Case "Act.UI.IOpportunityDetailView"
                                    DetailsView = "opportunity"
                                Case "Act.UI.ICalendarView"
                                    DetailsView = "opportunity"
                                Case "Act.UI.ITaskView"
                                    DetailsView = "<Unknown>"
                                Case "Act.UI.IReportListView"
                                    DetailsView = "<Unknown>"
                                Case "Act.UI.IDashboardView"
                                    DetailsView = "<Unknown>"
                                Case Else
                                    DetailsView = "<Unknown>"
                            End Select

                            ' A Nothing result shows the message and moves the type combo to index
                            ' 1. Changing SelectedIndex to a different index raises this handler
                            ' again, so the list is rebuilt for that type.
                            If (Entity.GetContacts(Nothing) Is Nothing) Then
                                MessageBox.Show("No contacts attached to this " & EntityManager.ManagedEntity.DisplayName & " record. Any contact information on the template may be pulled from contacts attached to the " & DetailsView & " record.", "Impact Suite", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                                cboEntityType.SelectedIndex = 1
                            Else
                                For Each Contact In Entity.GetContacts(Nothing)
                                    ListBoxContacts.Items.Add(Contact, True)
                                Next
                            End If
                        Else
                            'Just add the contact in context to the list
                            ListBoxContacts.Items.Add(CurrentContact, True)
                        End If
                    End If
                    ' With contacts listed, only the contact attach flag stays checked.
                    chkAttachContacts.Checked = True
                    chkAttachGroups.Checked = False
                    chkAttachCompanies.Checked = False
                    chkAttachOpportunities.Checked = False
                Case "Companies"
                    ' Same source order as contacts, but a missing company list only shows a
                    ' message and leaves the list empty, with no switch of type.
                    If Not (CurrentActivity Is Nothing) Then
                        If CurrentActivity.GetCompanies Is Nothing Then
                            MessageBox.Show("No companies attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Company As Company In CurrentActivity.GetCompanies
                                ListBoxContacts.Items.Add(Company, True)
                            Next
                        End If
                    Else
                        If Not Entity Is Nothing Then
                            If Entity.GetCompanies(Nothing) Is Nothing Then
                                MessageBox.Show("No companies attached.", "Impact Suite", MessageBoxButtons.OK)
                            Else
                                For Each Company As Company In Entity.GetCompanies(Nothing)
                                    ListBoxContacts.Items.Add(Company, True)
                                Next
                            End If
                        Else
                            ListBoxContacts.Items.Add(CurrentCompany, True)
                        End If
                    End If
                    chkAttachContacts.Checked = False
                    chkAttachGroups.Checked = False
                    chkAttachCompanies.Checked = True
                    chkAttachOpportunities.Checked = False
                Case "Groups"
                    ' Groups follow the company pattern: activity groups, then Entity groups, then
                    ' CurrentGroup.
                    If Not (CurrentActivity Is Nothing) Then
                        If CurrentActivity.GetGroups Is Nothing Then
                            MessageBox.Show("No groups attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Group As Group In CurrentActivity.GetGroups
                                ListBoxContacts.Items.Add(Group, True)
                            Next
                        End If
                    Else
                        If Not Entity Is Nothing Then
                            If Entity.GetGroups(Nothing) Is Nothing Then
                                MessageBox.Show("No groups attached.", "Impact Suite", MessageBoxButtons.OK)
                            Else
                                For Each Group As Group In Entity.GetGroups(Nothing)
                                    ListBoxContacts.Items.Add(Group, True)
                                Next
                            End If
                        Else
                            ListBoxContacts.Items.Add(CurrentGroup, True)
                        End If
                    End If
                    chkAttachContacts.Checked = False
                    chkAttachGroups.Checked = True
                    chkAttachCompanies.Checked = False
                    chkAttachOpportunities.Checked = False
                Case "Opportunities"
                    ' Opportunities follow the same pattern; a Nothing list leaves the list empty
                    ' and Create disabled below.
                    If Not (CurrentActivity Is Nothing) Then
                        If CurrentActivity.GetOpportunities Is Nothing Then
                            MessageBox.Show("No opportunities attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Opportunity As Opportunity In CurrentActivity.GetOpportunities
                                ListBoxContacts.Items.Add(Opportunity, True)
                            Next
                        End If
                    Else
                        If Not Entity Is Nothing Then
                            If Entity.GetOpportunities(Nothing) Is Nothing Then
                                MessageBox.Show("No opportunities attached.", "Impact Suite", MessageBoxButtons.OK)
                            Else
                                For Each Opportunity As Opportunity In Entity.GetOpportunities(Nothing)
                                    ListBoxContacts.Items.Add(Opportunity, True)
                                Next
                            End If
                        Else
                            ListBoxContacts.Items.Add(CurrentOpportunity, True)
                        End If
                    End If
                    chkAttachContacts.Checked = False
                    chkAttachGroups.Checked = False
                    chkAttachCompanies.Checked = False
                    chkAttachOpportunities.Checked = True
                ' With Entity set, the list holds the contacts of each opportunity linked to
                ' Entity. A contact linked to two opportunities is added once per opportunity.
                ' With an activity, or with neither source, the opportunity records themselves are
                ' added. The attach flag is set to contacts, and RefreshControls is called only
                ' for this type.
                Case "Opportunities Contacts"
                    If Not (CurrentActivity Is Nothing) Then
                        If CurrentActivity.GetOpportunities Is Nothing Then
                            MessageBox.Show("No opportunities attached.", "Impact Suite", MessageBoxButtons.OK)
                        Else
                            For Each Opportunity As Opportunity In CurrentActivity.GetOpportunities
                                ListBoxContacts.Items.Add(Opportunity, True)
                            Next
                        End If
                    Else
                        If Not Entity Is Nothing Then
                            If Entity.GetOpportunities(Nothing) Is Nothing Then
                                MessageBox.Show("No opportunities attached.", "Impact Suite", MessageBoxButtons.OK)
                            Else
                                For Each Opportunity As Opportunity In Entity.GetOpportunities(Nothing)
                                    For Each OpportunityContact As Contact In Opportunity.GetContacts(Nothing)
                                        ListBoxContacts.Items.Add(OpportunityContact, True)
                                    Next
                                Next
                            End If
                        Else
                            ListBoxContacts.Items.Add(CurrentOpportunity, True)
                        End If
                    End If
                    chkAttachContacts.Checked = True
                    chkAttachGroups.Checked = False
                    chkAttachCompanies.Checked = False
                    chkAttachOpportunities.Checked = False
                    RefreshControls()
                Case Else
            End Select

            ' Since every item is added checked, any non-empty list enables Create, and an empty
            ' list, such as after a "No ... attached" message, disables it.
            If ListBoxContacts.CheckedIndices.Count = 0 Then btnCreate.Enabled = False Else btnCreate.Enabled = True

        Catch ex As Exception
            ' Errors are logged and swallowed, so the list may be left partly filled.
            LogError.Write(ex, "cboEntityType_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Imports an existing file as a template. It is copied into the preference folder under its
    ''' own base name with a ".doc" extension, so picking "C:\T\Letter.tpl" stores "Letter.doc".
    ''' </summary>
    Private Sub uiBtnAddTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddTemplate.Click
        ' Shows the import template dialog
        Try
            ' The first use opens in the workgroup's templates folder; later uses start in the
            ' folder of the last picked file, set after a successful pick.
            If Me.OpenFileDialog1.InitialDirectory = String.Empty Then
                OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            End If
            Me.OpenFileDialog1.FileName = Nothing
            Dim sWP As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            ' Either "ACT! Word Processor" or "ACT" as the user's default word processor puts the
            ' .tpl filter first; any other value uses the .adt filter.
            If sWP = "ACT! Word Processor" Or sWP = "ACT" Then
                Me.OpenFileDialog1.DefaultExt = "tpl"
                Me.OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            Else
                Me.OpenFileDialog1.DefaultExt = "adt"
                Me.OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End If
            Me.OpenFileDialog1.Title = "Select template"
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                Dim sNewFileName As String = Computer.JustFileNameNoExt(OpenFileDialog1.FileName) & ".doc"
                Dim sPath As String = String.Empty
                ' SharedPreferences chooses the shared folder or the folder for this EntityName.
                ' The file name is appended directly, so the folder value is expected to end with
                ' a backslash.
                If Preferences.SharedPreferences = True Then sPath = PreferencesEntity.PreferenceFolderShared Else sPath = Preferences.PreferenceFolderLocal(EntityName)
                ' The overwrite flag is True, so a template with the same name is replaced without
                ' asking.
                System.IO.File.Copy(OpenFileDialog1.FileName, sPath & sNewFileName, True)
                ' Keeps everything up to the last backslash plus one, so "C:\T\Letter.tpl" gives
                ' "C:\T\".
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) & "\"
                ' The list is reloaded from disk first, so the new file appears before the loop
                ' selects the first item whose value matches the new name ignoring case.
                PopulateListTemplates()
                For Each item As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                    If item.Value.ToString.ToUpper = sNewFileName.ToUpper Then
                        lstTemplates.SelectedItem = item
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The click handler only delegates so the creation logic lives in AddNewTemplate.
    ''' </summary>
    Private Sub uiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click
        AddNewTemplate()
    End Sub
    ''' <summary>
    ''' Prompts for a name and builds the path as folder, trimmed name, ".", then
    ''' TemplateExtensions. It confirms before replacing an existing file, then creates the file
    ''' from a blank template or through MergeDocuments.DocumentCreate, and finally reloads and
    ''' selects it.
    ''' </summary>
    Private Sub AddNewTemplate()
        Try
            Dim sNewFileName As String = String.Empty
            Dim sPath As String = String.Empty
            If Preferences.SharedPreferences = True Then sPath = PreferencesEntity.PreferenceFolderShared Else sPath = Preferences.PreferenceFolderLocal(EntityName)
            'Get a new template file name and create it
            Using dForm As New Utilities.frmDataEntryTextBox()
            dForm.label1.Text = "Enter new template name"
            dForm.Text = "Template name"
            dForm.ShowDialog()
            ' Cancel or an empty text box skips everything and only disposes the prompt form at
            ' End Using.
            If dForm.DialogResult = Windows.Forms.DialogResult.OK And dForm.TextBox1.Text <> "" Then
                'Create The template
                sNewFileName = sPath & dForm.TextBox1.Text.Trim() & "." & TemplateExtensions
                ' Declining the replace returns before any file work, and the Using block still
                ' disposes the prompt. Accepting deletes the old file so the creation below starts
                ' from nothing.
                If IO.File.Exists(sNewFileName) Then
                    If MessageBox.Show(dForm.TextBox1.Text.Trim() & "." & TemplateExtensions & " already exists. " & vbCr & "Do you want to replace it?                                                 ", "Confirm Save As", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        IO.File.Delete(sNewFileName)
                    Else
                        Return
                    End If
                End If
                ' One MergeDocuments object serves both branches; each branch closes its progress
                ' bar and disposes it once the file is handled.
                Dim MergeObject As New MergeDocuments(HostApplication, HostFramework, CurrentContact)

                ' For TPL templates a blank file under the startup Plugins folder is tried as
                ' "_Blank.TPL", then "_BLANK.TPL". If neither exists, DocumentCreate builds the
                ' template; otherwise the blank is copied and opened with TemplateOpenWithVerb.
                If TemplateExtensions.ToUpper = "TPL" Then
                    Dim sNewTemplateFromZennoZa As String = Application.StartupPath & "\Plugins\Gallanex Computing\\BlankTemplates\_Blank.TPL"
                    If Not IO.File.Exists(sNewTemplateFromZennoZa) Then sNewTemplateFromZennoZa = Application.StartupPath & "\Plugins\Gallanex Computing\BlankTemplates\_BLANK.TPL"
                    If Not IO.File.Exists(sNewTemplateFromZennoZa) Then
                        MergeObject.DocumentCreate(HostApplication, sNewFileName, CurrentContact, True, False, "Custom-" & EntityName, PreferencesPrint)
                    Else
                        IO.File.Copy(sNewTemplateFromZennoZa, sNewFileName, True)
                        ' Edit new OnTarget template
                        If IO.File.Exists(sNewFileName) Then
                            MergeDocuments.TemplateOpenWithVerb(HostApplication, sNewFileName, CurrentContact, "Custom-" & EntityName, PreferencesPrint)
                        Else
                            ' Use the ACT! Template system
                            MergeObject.DocumentCreate(HostApplication, sNewFileName, CurrentContact, True, False, "Custom-" & EntityName, PreferencesPrint)
                        End If
                    End If
                    MergeObject.ProgressBarClose()
                    MergeObject.Dispose(True)
                Else
                    ' Other extensions look for a blank DOC the same way. When one is copied, the
                    ' user is asked whether to edit it now and it is opened in Word on Yes.
                    ' Answering No leaves the copied file unopened, and with no blank file
                    ' DocumentCreate runs without asking.
                    Dim sNewTemplateFromZennoZa As String = Application.StartupPath & "\Plugins\Gallanex Computing\\BlankTemplates\_Blank.DOC"
                    If Not IO.File.Exists(sNewTemplateFromZennoZa) Then sNewTemplateFromZennoZa = Application.StartupPath & "\Plugins\Gallanex Computing\\BlankTemplates\_BLANK.DOC"
                    ' Use the ACT! Template system
                    If Not IO.File.Exists(sNewTemplateFromZennoZa) Then
                        MergeObject.DocumentCreate(HostApplication, sNewFileName, CurrentContact, True, False, "Custom-" & EntityName, PreferencesPrint)
                    Else
                        IO.File.Copy(sNewTemplateFromZennoZa, sNewFileName, True)
                        If MessageBox.Show(dForm.TextBox1.Text.Trim() & " was created. " & vbCr & "Do you want to edit it now?                                                 ", "Edit Template", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            If IO.File.Exists(sNewFileName) Then
                                MergeDocuments.TemplateOpenWithWord(sNewFileName)
                            Else
                                'FALLBACK
                                MergeObject.DocumentCreate(HostApplication, sNewFileName, CurrentContact, True, False, "Custom-" & EntityName, PreferencesPrint)
                            End If
                        End If
                    End If
                    MergeObject.ProgressBarClose()
                    MergeObject.Dispose(True)
                End If

                ' Selection compares item values with name plus extension ignoring case, so
                ' "Quote" with extension "adt" selects an item valued "QUOTE.ADT".
                PopulateListTemplates()
                For Each item As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                    If item.Value.ToString.ToUpper = (dForm.TextBox1.Text.Trim() & "." & TemplateExtensions).ToUpper Then
                        lstTemplates.SelectedItem = item
                        Exit For
                    End If
                Next
            End If
            End Using
        Catch ex As Exception
            ' The failure is logged with this label and swallowed, leaving any half-created file
            ' in place.
            LogError.Write(ex, "frmColumnSet:AddNewTemplate")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same name prompt and replace confirmation as AddNewTemplate, but builds the path
    ''' with ReportExtensions. Confirming deletes the existing file of that name.
    ''' </summary>
    Private Sub AddNewReport()
        Try
            Dim sNewFileName As String = String.Empty
            Dim sPath As String = String.Empty
            If Preferences.SharedPreferences = True Then sPath = PreferencesEntity.PreferenceFolderShared Else sPath = Preferences.PreferenceFolderLocal(EntityName)
            'Get a new template file name and create it
            Using dForm As New Utilities.frmDataEntryTextBox()
            dForm.label1.Text = "Enter new template name"
            dForm.Text = "Template name"
            dForm.ShowDialog()
            ' As in AddNewTemplate, cancel or empty text leaves the folder untouched.
            If dForm.DialogResult = Windows.Forms.DialogResult.OK And dForm.TextBox1.Text <> "" Then
                'Create The template
                sNewFileName = sPath & dForm.TextBox1.Text.Trim() & "." & ReportExtensions
                If IO.File.Exists(sNewFileName) Then
                    If MessageBox.Show(dForm.TextBox1.Text.Trim() & "." & ReportExtensions & " already exists. " & vbCr & "Do you want to replace it?                                                 ", "Confirm Save As", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        IO.File.Delete(sNewFileName)
                    Else
                        Return
                    End If
                End If
            End If
            End Using
        Catch ex As Exception
            ' Errors here are logged under the same label that AddNewTemplate uses.
            LogError.Write(ex, "frmColumnSet:AddNewTemplate")
        End Try
    End Sub
#End Region
End Class
