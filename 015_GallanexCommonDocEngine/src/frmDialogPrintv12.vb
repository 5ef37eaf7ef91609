' Lets a user choose a document template from a shared folder and generate documents for an
' opportunity, saving the dialog's choices in a print-preferences store. The opportunity
' constructor first moves templates listed in an XML file into the shared folder, or seeds that
' folder from templates bundled with the application. It then calls RefreshControls, which fills
' the contact and template lists and restores the option controls from preferences. Selecting a
' template sets the document name through ReturnDocumentName and enables the template buttons. The
' add, import, duplicate and remove buttons change files in the shared folder and reload the list.
' Create writes the options back and calls Document.OpportunityCreateFromTemplate once per checked
' contact, or once for a single chosen contact.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.IO
Imports Act.Shared.Collections


Public Class frmDialogPrintv12

#Region " Declarations "

    ''' <summary>
    ''' Chooses whether PopulateContactList reads the contacts from cActivity or from cOpportunity.
    ''' </summary>
    Public Enum ACTObjectType
        Activity = 0
        Opportunity = 1
    End Enum

    ''' <summary>
    ''' Shadows hides same-named members of FormGallanex; this form uses these fields.
    ''' </summary>
    Public Shadows cActivity As Act.Framework.Activities.Activity
    ''' <summary>
    ''' The opportunity whose contacts fill the list and for which documents are generated.
    ''' AddTemplate and btnCreate_Click read its contacts without a Nothing check.
    ''' </summary>
    Public Shadows cOpportunity As Act.Framework.Opportunities.Opportunity
    ''' <summary>
    ''' The caller's subject. RefreshControls strips characters that cannot appear in file names and
    ''' uses it as the default document name.
    ''' </summary>
    Public cDocumentSubject As String = String.Empty
    Public cObjectType As ACTObjectType
    Dim AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' The base document name, captured once after RefreshControls. ReturnDocumentName always
    ''' starts from this value, so picking another template replaces the date and template suffix
    ''' instead of adding a second one.
    ''' </summary>
    Dim gDocumentSubject As String
    Private HostFramework As Act.Framework.ActFramework
    Private HostApplication As Act.UI.ActApplication

    ''' <summary>
    ''' A string key/value store: flags are held as "TRUE" or "FALSE". RefreshControls reads it to
    ''' set up the controls, and btnCreate_Click writes the user's choices back.
    ''' </summary>
    Dim PreferencesPrint As PreferencesDataSet
    ''' <summary>
    ''' Late-bound preferences object. Its PreferenceFolderShared is joined to bare file names by
    ''' plain concatenation, so it is expected to end with a path separator.
    ''' </summary>
    Dim Preferences

#End Region

#Region " Opportunity "

    ''' <summary>
    ''' Opportunity mode. This is the only constructor that stores the host objects and both
    ''' preference objects. Migration and control setup run in separate Try blocks, so a failed
    ''' migration still lets the form fill its controls.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal Opportunity As Act.Framework.Opportunities.Opportunity, ByVal sDocumentSubject As String, ByVal PreferencesPrint As PreferencesDataSet, ByVal Preferences As Object)
        InitializeComponent()

        Try


            Me.cOpportunity = Opportunity
            Me.HostFramework = HostFramework
            Me.HostApplication = HostApplication

            Me.PreferencesPrint = PreferencesPrint
            Me.Preferences = Preferences

            cObjectType = ACTObjectType.Opportunity
            cDocumentSubject = sDocumentSubject

            ' A templates list in the user's Documents folder. If it exists, each listed template
            ' is copied into the shared folder once. Otherwise the shared folder is seeded from
            ' the bundled templates.
            Dim sLocation As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\Gallanex.Common.DocEngine\Opportunity Templates.xml"
            If File.Exists(sLocation) Then
                Try
                    Dim ds As DataSet
                    ds = New DataSet
                    ds.ReadXml(sLocation)
                    ' Each row's EmailTemplateLocation holds a full source path. Only rows whose
                    ' extension is .ADT or .DOC are copied; other rows are ignored.
                    For Each dr As DataRow In ds.Tables(0).Rows
                        Try
                        If Computer.JustExtension(dr.Item("EmailTemplateLocation").ToString.Trim).ToUpper = ".ADT" Or _
                           Computer.JustExtension(dr.Item("EmailTemplateLocation").ToString.Trim).ToUpper = ".DOC" Then

                            Dim sBefore As String = dr.Item("EmailTemplateLocation").ToString.Trim
                            ' The destination keeps the source file name but moves into the shared
                            ' folder.
                            Dim sAfter As String = DirectCast(Me.Preferences, Preferences_View).PreferenceFolderShared & Computer.JustFileName(dr.Item("EmailTemplateLocation").ToString.Trim)


                            If File.Exists(sAfter) Then

                                ' Same-named files are compared by byte length only. An equal
                                ' length counts as already migrated and nothing is copied. A
                                ' different length copies the source under a new numbered name, so
                                ' the existing file is kept.
                                If File.ReadAllBytes(sBefore).Length <> File.ReadAllBytes(sAfter).Length Then
                                    Dim iCount As Integer = 0
                                    ' Tries numbered names until one is free. For example, if
                                    ' Quote.doc and Quote-1.DOC both exist, the file is copied as
                                    ' Quote-2.DOC. The extension is upper-cased in these names.
                                    While File.Exists(sAfter)
                                        iCount = iCount + 1
                                        sAfter = DirectCast(Me.Preferences, Preferences_View).PreferenceFolderShared & Computer.JustFileNameNoExt(dr.Item("EmailTemplateLocation").ToString.Trim) & "-" & iCount.ToString & Computer.JustExtension(dr.Item("EmailTemplateLocation").ToString.Trim).ToUpper
                                    End While
                                    File.Copy(sBefore, sAfter)
                                End If

                            Else
                                ' No clash, so the template is copied under its own name.
                                File.Copy(sBefore, sAfter)
                            End If

                        End If

                        Catch exRow As Exception
                            ' A missing or locked template is logged and the next one is migrated.
                            LogError.Write(exRow, "frmDialogPrint:New:Opportunity")
                        End Try
                    Next
                Catch exRead As Exception
                    LogError.Write(exRead, "frmDialogPrint:New:Opportunity")
                End Try
                ' Deletes an older .BAK first, because RenameFile raises an error when the target
                ' name already exists.
                If File.Exists(Computer.JustPath(sLocation) & "\" & Computer.JustFileNameNoExt(sLocation) & ".BAK") Then File.Delete(Computer.JustPath(sLocation) & "\" & Computer.JustFileNameNoExt(sLocation) & ".BAK")

                ' The list is renamed even when an entry failed (each failure is logged), so this
                ' migration runs once per XML file. RenameFile takes a bare file name, not a path.
                My.Computer.FileSystem.RenameFile(sLocation, Computer.JustFileNameNoExt(sLocation) & ".BAK")
            Else
                ' No XML list. The shared folder is seeded with the .DOC templates shipped under
                ' the application's plug-in folder, but only when it has no .DOC file yet. This
                ' leaves the user's existing templates in place.
                Dim _DirListTemplates As New DirectoryInfo(Me.Preferences.PreferenceFolderShared)
                Dim _DirListTemplatesSupported As New DirectoryInfo(Me.Preferences.PreferenceFolderShared)

                If _DirListTemplates.GetFiles("*.DOC").Length = 0 And _DirListTemplates.GetFiles("*.DOC").Length = 0 Then

                    ' The bundled opportunity templates below the application's startup folder.
                    Dim sToBe As String = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\"
                    For Each _ListingDOC As FileInfo In New DirectoryInfo(sToBe).GetFiles("*.DOC")

                        File.Copy(_ListingDOC.FullName, Me.Preferences.PreferenceFolderShared + Computer.JustFileName(_ListingDOC.FullName))


                    Next
                End If

            End If

        Catch Ex As Exception
            LogError.Write(Ex, "frmDialogPrint:New:Opportunity")

        End Try

        ' Fills the controls even when the migration above failed.
        Try

            Me.RefreshControls()

            ' LoadListTemplates, called inside RefreshControls, can restore a saved template and
            ' rewrite the text box. RefreshControls then sets the box back to the cleaned subject,
            ' so reading it here captures the plain subject. The next line then rebuilds the name
            ' for the restored template.
            gDocumentSubject = txtDocumentname.Text
            txtDocumentname.Text = ReturnDocumentName()

        Catch Ex As Exception
            LogError.Write(Ex, "frmDialogPrint:New:RefreshGUI")

        End Try

    End Sub

#End Region

#Region " Activity "

    ''' <summary>
    ''' Activity mode. It stores only the activity and the subject; the host objects and preference
    ''' objects are not set here.
    ''' </summary>
    Public Sub New(ByVal Activity As Act.Framework.Activities.Activity, ByVal sEmailSubject As String)

        InitializeComponent()

        Try
            Me.cActivity = Activity
            Me.cObjectType = ACTObjectType.Activity
            Me.cDocumentSubject = sEmailSubject

            Call RefreshControls()

        Catch Ex As Exception
            LogError.Write(Ex, "frmDialogPrint:New:Activity")

        End Try

    End Sub

#End Region

#Region " Templates "

    ''' <summary>
    ''' lstTemplates has two SelectedIndexChanged handlers. This one stays attached through Handles.
    ''' ListBox1_SelectedIndexChanged is detached and reattached by LoadListTemplates.
    ''' </summary>
    Private Sub ListBoxTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstTemplates.SelectedIndexChanged
        txtDocumentname.Text = ReturnDocumentName()
    End Sub

    ''' <summary>
    ''' Builds the document name from gDocumentSubject. If Print.DocumentNameWithDate is "FALSE", it
    ''' returns the subject unchanged. Otherwise, with a template selected, it returns "subject
    ''' (date) template". For example, subject "Renewal" and template "Craft Quote.DOC" give
    ''' "Renewal (date) Quote".
    ''' </summary>
    Private Function ReturnDocumentName()

        Dim sDescription As String
        Dim sTemplate As String = String.Empty

        Try

            ' A missing setting is saved as "FALSE", so dated names are off until something writes
            ' another value.
            If PreferencesPrint.GetValue("Print.DocumentNameWithDate") = String.Empty Then PreferencesPrint.SetValue("Print.DocumentNameWithDate", "FALSE")

            If PreferencesPrint.GetValue("Print.DocumentNameWithDate") = "FALSE" Then
                ReturnDocumentName = gDocumentSubject

            Else


                If lstTemplates.SelectedIndex >= 0 Then

                    ' Only the template's base name is used; the folder and extension are dropped.
                    sTemplate = Path.GetFileNameWithoutExtension(Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString())
                    ' Removes the six-character "Craft " prefix: "Craft Quote" becomes "Quote".
                    If sTemplate.StartsWith("Craft ") Then sTemplate = sTemplate.Substring(6, sTemplate.Length - 6)


                    sDescription = String.Format("{0} ({1}) {2}", gDocumentSubject, Format(Now, "yyy-MM-dd"), sTemplate)


                    ReturnDocumentName = sDescription

                End If
            End If

        Catch Ex As Exception
            Gallanex.Common.Utilities.LogError.Write(Ex, "ReturnDocumentName")
        End Try


    End Function

#End Region

#Region " Control Setup "

    ''' <summary>
    ''' Contacts are loaded first, because the unique-per-contact checkbox depends on how many there
    ''' are. Templates are loaded next, and then the default name and options are set from
    ''' preferences.
    ''' </summary>
    Private Sub RefreshControls()

        Try

            PopulateContactList()
            LoadListTemplates()

            'Default any info to the controls
            cDocumentSubject = cDocumentSubject.Replace("\", "")
            ' Together with the backslash above, these replacements remove every character that
            ' Windows forbids in file names, plus the apostrophe. For example, "Q1: Plan/Draft?"
            ' becomes "Q1 PlanDraft".
            cDocumentSubject = cDocumentSubject.Replace("/", "")
            cDocumentSubject = cDocumentSubject.Replace(":", "")
            cDocumentSubject = cDocumentSubject.Replace("*", "")
            cDocumentSubject = cDocumentSubject.Replace("?", "")
            cDocumentSubject = cDocumentSubject.Replace("'", "")
            cDocumentSubject = cDocumentSubject.Replace(">", "")
            cDocumentSubject = cDocumentSubject.Replace("<", "")
            cDocumentSubject = cDocumentSubject.Replace("|", "")
            cDocumentSubject = cDocumentSubject.Replace("""", "")

            ' An empty subject falls back to the opportunity name. In activity mode cOpportunity
            ' is Nothing, so the text box keeps its current value.
            If cDocumentSubject <> String.Empty Then
                Me.txtDocumentname.Text = cDocumentSubject
            Else
                If Not cOpportunity Is Nothing Then Me.txtDocumentname.Text = cOpportunity.Name
            End If

            ' A document per contact only makes sense with two or more contacts. Otherwise the box
            ' is disabled and cleared, so Create saves "FALSE" for this setting.
            If ListBoxContacts.Items.Count > 1 Then
                chkUnique.Checked = IIf(PreferencesPrint.GetValue("Document.UniquePerContact") = "TRUE", True, False)
                chkUnique.Enabled = True
            Else
                chkUnique.Enabled = False
                chkUnique.Checked = False
            End If

            ' These two boxes default to checked: only a stored "FALSE" clears them.
            ' UniquePerContact is the reverse and needs an explicit "TRUE".
            chkCreateHistory.Checked = IIf(PreferencesPrint.GetValue("Document.CreateHistory") = "FALSE", False, True)
            chkAttach.Checked = IIf(PreferencesPrint.GetValue("Document.Attach") = "FALSE", False, True)

            ' A stored value is used only when it is not empty; otherwise a fixed default item is
            ' chosen. Setting cboAfter afterwards runs cboAfter_SelectedIndexChanged, which can
            ' override cboBefore for some After choices.
            If PreferencesPrint.GetValue("Document.BeforeAttach") <> String.Empty Then
                cboBefore.SelectedItem = (PreferencesPrint.GetValue("Document.BeforeAttach"))
            Else
                cboBefore.SelectedItem = "No Conversion"
            End If

            If PreferencesPrint.GetValue("Document.AfterAttach") <> String.Empty Then
                cboAfter.SelectedItem = (PreferencesPrint.GetValue("Document.AfterAttach"))
            Else
                cboAfter.SelectedItem = "Open document"
            End If

            'Document.AutoExpandLineItems
            chkAutoExpand.Checked = IIf(PreferencesPrint.GetValue("Document.AutoExpandLineItems") = "FALSE", False, True)

        Catch Ex As Exception
            LogError.Write(Ex, "frmEmail:New:RefreshControls")
        End Try


    End Sub

    ''' <summary>
    ''' Every contact is added already checked, so Create starts with all of them selected. Activity
    ''' mode adds ActivityContact items, while btnCreate_Click casts the checked items to Contact.
    ''' </summary>
    Private Sub PopulateContactList()
        Try

            ListBoxContacts.Items.Clear()

            If cObjectType = ACTObjectType.Activity Then
                For Each ctnItem As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                    ListBoxContacts.Items.Add(ctnItem, True)
                Next
            ElseIf cObjectType = ACTObjectType.Opportunity Then
                ' Passes Nothing to GetContacts, as AddTemplate and btnCreate_Click do, and lists
                ' whatever contacts the opportunity returns.
                For Each ctnItem As Act.Framework.Contacts.Contact In cOpportunity.GetContacts(Nothing)
                    ListBoxContacts.Items.Add(ctnItem, True)
                Next
            Else
                Exit Sub
            End If


        Catch Ex As Exception
            LogError.Write(Ex, "PopulateContactList")
        End Try


    End Sub

    ''' <summary>
    ''' ItemCheck is raised before the state changes, so CheckedIndices still holds the old count;
    ''' adding or subtracting one gives the new count. For example, with 3 checked, unchecking one
    ''' shows "Create [2]". Unchecking the last one shows 0 and disables the button.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles ListBoxContacts.ItemCheck
        Try

            If e.NewValue = CheckState.Checked Then
                btnCreate.Text = "&Create [" + (ListBoxContacts.CheckedIndices.Count + 1).ToString + "]"
                btnCreate.Enabled = True
            Else
                btnCreate.Text = "&Create [" + (ListBoxContacts.CheckedIndices.Count - 1).ToString + "]"
                If ListBoxContacts.CheckedIndices.Count - 1 = 0 Then
                    btnCreate.Enabled = False
                Else
                    btnCreate.Enabled = True
                End If
            End If

        Catch Ex As Exception
            LogError.Write(Ex, "CheckedListBox1_ItemCheck")
        End Try

    End Sub

#End Region

#Region " Control Clicks "

    ''' <summary>
    ''' The options are saved before the template check, so they are kept even when the user is sent
    ''' back to pick a template.
    ''' </summary>
    Private Sub btnCreate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCreate.Click

        Try

            PreferencesPrint.SetValue("Document.UniquePerContact", IIf(chkUnique.Checked = True, "TRUE", "FALSE"))

            PreferencesPrint.SetValue("Document.CreateHistory", IIf(chkCreateHistory.Checked = True, "TRUE", "FALSE"))
            PreferencesPrint.SetValue("Document.Attach", IIf(chkAttach.Checked = True, "TRUE", "FALSE")) 'Attach to opportunity
            PreferencesPrint.SetValue("Document.BeforeAttach", cboBefore.SelectedItem)
            PreferencesPrint.SetValue("Document.AfterAttach", cboAfter.SelectedItem)
            PreferencesPrint.SetValue("Document.AutoExpandLineItems", IIf(chkAutoExpand.Checked = True, "TRUE", "FALSE"))

            'Document.AutoExpandLineItems
            Dim bExpanded As Boolean = chkAutoExpand.Checked

            ' Without a template the form stays open, and nothing is generated.
            If lstTemplates.SelectedItem Is Nothing Then
                System.Windows.Forms.MessageBox.Show("Please select a template to use when printing from the list on the bottom.", Gallanex.Common.DocEngine.AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Hides the dialog and pumps messages so it disappears before document generation,
            ' which may take a long time.
            Me.Hide()
            Application.DoEvents()

            ' Saves the selected index under a key of its own. LoadListTemplates restores the
            ' selection by file name from a different key.
            PreferencesPrint.SetValue("SelectedTemplate.Opportunity", lstTemplates.SelectedIndex)
            ' Three modes. Unique-per-contact makes one document per checked contact. The "Use
            ' first checked contact in list" setting makes one document for the first checked
            ' contact. Otherwise one document is made for the opportunity's first contact,
            ' whichever contacts are checked.
            For Each obj As Object In ListBoxContacts.CheckedItems

                If chkUnique.Checked Then


                    'Opp 
                    Document.OpportunityCreateFromTemplate(Me.HostApplication, _
                                                        Me.HostFramework, _
                                                        Me.cOpportunity, _
                                                        DirectCast(obj, Act.Framework.Contacts.Contact), _
                                                        Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString(), _
                                                        txtDocumentname.Text, _
                                                        chkCreateHistory.Checked, _
                                                        chkAttach.Checked, _
                                                        cboBefore.SelectedIndex, _
                                                        cboAfter.SelectedIndex, _
                                                        bExpanded, _
                                                        Me.PreferencesPrint)

                ElseIf PreferencesPrint.GetValue("Document.ContactGeneration").ToString.ToUpper = "Use first checked contact in list".ToUpper Then

                    Dim ctnContact As Act.Framework.Contacts.Contact
                    ctnContact = Nothing

                    ' CheckedItems(0) is the first checked entry in list order. On the first loop
                    ' pass that is the same as obj.
                    ctnContact = Me.ListBoxContacts.CheckedItems.Item(0)


                    Document.OpportunityCreateFromTemplate(Me.HostApplication, _
                                                        Me.HostFramework, _
                                                        Me.cOpportunity, _
                                                        ctnContact, _
                                                        Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString(), _
                                                        txtDocumentname.Text, _
                                                        chkCreateHistory.Checked, _
                                                        chkAttach.Checked, _
                                                        cboBefore.SelectedIndex, _
                                                        cboAfter.SelectedIndex, _
                                                        bExpanded, _
                                                        Me.PreferencesPrint)
                    ' Leaves the loop so this mode produces exactly one document.
                    Exit For

                Else


                    Dim ctnContact As Act.Framework.Contacts.Contact = Nothing
                    Dim ctnContacts As Act.Framework.Contacts.ContactList = Nothing
                    ctnContacts = cOpportunity.GetContacts(Nothing)

                    ' An opportunity with no contacts passes Nothing as the contact.
                    If ctnContacts.Count > 0 Then ctnContact = ctnContacts(0)

                    Document.OpportunityCreateFromTemplate(Me.HostApplication, _
                                                           Me.HostFramework, _
                                                           Me.cOpportunity, _
                                                           ctnContact, _
                                                           Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString(), _
                                                           txtDocumentname.Text, _
                                                           chkCreateHistory.Checked, _
                                                           chkAttach.Checked, _
                                                           cboBefore.SelectedIndex, _
                                                           cboAfter.SelectedIndex, _
                                                           bExpanded, _
                                                           Me.PreferencesPrint)
                    Exit For

                End If
            Next

            ' Reached only after every generation call returns. An exception is logged instead,
            ' and no result is set.
            DialogResult = DialogResult.OK
            Me.Close()

        Catch Ex As Exception
            LogError.Write(Ex, "btnCreate_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Asks for a name and creates NAME.DOC in the shared folder. If a bundled blank template
    ''' exists it is copied; otherwise MergeDocuments.DocumentCreate builds the file. The list is
    ''' then reloaded and the new template selected.
    ''' </summary>
    Private Sub AddTemplate()

        Try

            Using _Us As New frmDataEntryTextBox
            _Us.label1.Text = "Enter new template name"
            _Us.Text = "Template name"
            _Us.ShowDialog()

            If _Us.DialogResult = Windows.Forms.DialogResult.OK And _Us.TextBox1.Text <> "" Then


                Dim sFileDestination As String = Preferences.PreferenceFolderShared + _Us.TextBox1.Text.Trim + ".DOC"

                ' Replacing an existing template deletes it only after the user confirms.
                ' Answering No ends the method, and Using still disposes the prompt.
                If File.Exists(sFileDestination) Then
                    If MessageBox.Show(_Us.TextBox1.Text.Trim + ".DOC already exists. " + vbCr + "Do you want to replace it?                                                 ", _
                          "Confirm Save As", _
                          MessageBoxButtons.YesNo, _
                          MessageBoxIcon.Warning, _
                          MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        File.Delete(sFileDestination)
                    Else
                        Exit Sub
                    End If
                End If

                'Create the document
                Dim cPerson As Act.Framework.Contacts.Contact = Nothing
                Dim ctnContacts As Act.Framework.Contacts.ContactList = Nothing
                Dim Documents As MergeDocuments
                ' Merge fields are tied to the opportunity's first contact. When there are no
                ' contacts, MergeDocuments is built without one and cPerson stays Nothing.
                ctnContacts = cOpportunity.GetContacts(Nothing)

                If ctnContacts.Count = 0 Then

                    Documents = New MergeDocuments(Me.HostApplication, Me.HostFramework)
                Else
                    Documents = New MergeDocuments(Me.HostApplication, Me.HostFramework, ctnContacts(0))
                    cPerson = ctnContacts(0)

                End If


                ' Looks for the bundled blank template, and tries a second spelling of its name if
                ' the first is not found.
                Dim sTemplate As String = Application.StartupPath() + "\Plugins\Gallanex Computing\\BlankTemplates\_Blank.DOC"
                If Not File.Exists(sTemplate) Then
                    sTemplate = Application.StartupPath() + "\Plugins\Gallanex Computing\\BlankTemplates\_BLANK.DOC"
                End If

                ' With no blank file available, DocumentCreate builds the new template for the
                ' "Opportunity" type using the print preferences.
                If Not File.Exists(sTemplate) Then

                    'Create a template with these items

                    Documents.DocumentCreate(Me.HostApplication, sFileDestination, cPerson, True, False, "Opportunity", PreferencesPrint)
                Else

                    ' Overwrite is allowed because the destination was either absent or deleted
                    ' after confirmation.
                    File.Copy(sTemplate, sFileDestination, True)

                    If MessageBox.Show(_Us.TextBox1.Text.Trim + " was created. " + vbCr + "Do you want to edit it now?                                                 ", _
                                             "Edit Template", _
                                             MessageBoxButtons.YesNo, _
                                             MessageBoxIcon.Warning, _
                                             MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                        ' After the copy the file exists, so this branch opens it for editing.
                        If File.Exists(sFileDestination) Then
                            MergeDocuments.TemplateOpenWithWord(sFileDestination)

                        Else
                            Documents.DocumentCreate(Me.HostApplication, sFileDestination, ctnContacts(0), True, False, "Opportunity", PreferencesPrint)
                        End If
                    End If


                End If

                ' Reloads the list and selects the new file by a case-insensitive name match. The
                ' selection fires the change handlers, which update the document name and enable
                ' the buttons.
                LoadListTemplates()

                For Each objxxx As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                    If objxxx.Value.ToString.ToUpper = (_Us.TextBox1.Text.Trim + ".DOC").ToUpper Then
                        lstTemplates.SelectedItem = objxxx
                        Exit For
                    End If
                Next

            End If
            End Using

        Catch Ex As Exception
            LogError.Write(Ex, "AddNewTemplate")
        End Try


    End Sub

    ''' <summary>
    ''' Imports an existing file as a template. The file filter follows the host's default word
    ''' processor setting. The copy in the shared folder always gets a ".doc" extension and
    ''' overwrites any same-named file.
    ''' </summary>
    Private Sub uiBtnAddTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddTemplate.Click

        Try

            ' The first browse starts in the workgroup templates folder. After that, the folder
            ' last picked is used, and the email-template picker shares this dialog.
            If OpenFileDialog1.InitialDirectory = String.Empty Then OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path + "\templates\"
            OpenFileDialog1.FileName = Nothing
            Dim sTemplateType As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

            If sTemplateType = "ACT! Word Processor" Or sTemplateType = "ACT" Then

                OpenFileDialog1.DefaultExt = "tpl"
                OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            Else
                OpenFileDialog1.DefaultExt = "adt"
                OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End If

            OpenFileDialog1.Title = "Select template"

            If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' Keeps the base name and forces the extension, so Offer.tpl is stored as
                ' Offer.doc.
                Dim sLocation As String = Computer.JustFileNameNoExt(OpenFileDialog1.FileName) + ".doc"

                File.Copy(OpenFileDialog1.FileName, Preferences.PreferenceFolderShared + (sLocation), True)
                ' Remembers the chosen folder for the next time OpenFileDialog1 is shown.
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) + "\"

                LoadListTemplates()
                For Each objxxx As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                    If objxxx.Value.ToString.ToUpper = sLocation.ToUpper Then
                        lstTemplates.SelectedItem = objxxx
                        Exit For
                    End If
                Next

            End If


        Catch Ex As Exception
            LogError.Write(Ex, "btnAdd_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected file after confirmation, then reloads the list. The saved selection
    ''' names the deleted file, so no template is left selected.
    ''' </summary>
    Private Sub uiBtnRemoveTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click

        Try

            If MessageBox.Show("Are you sure you want to remove " + lstTemplates.SelectedItem.value.ToString + "?", "Remove", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                Dim sFile As String = Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString()
                If System.IO.File.Exists(sFile) Then File.Delete(sFile)
                LoadListTemplates()
            End If


        Catch Ex As Exception
            LogError.Write(Ex, "btnRemove_Click")
        End Try

    End Sub

    Private Sub uiBtnEditTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnModify.Click

        Try


            ' Opens the selected template from the shared folder for editing.
            Dim sFile As String = Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString()

            MergeDocuments.TemplateOpenWithWord(sFile)


        Catch Ex As Exception
            LogError.Write(Ex, "btnEdit_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected template under a new name in the same folder, keeping its extension.
    ''' File.Copy is called without overwrite, so an existing name raises an error, which is logged.
    ''' </summary>
    Private Sub btnDup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDuplicate.Click

        Try
            If lstTemplates.SelectedItems.Count <> 0 Then

                Using frm As New frmDataEntryTextBox
                frm.label1.Text = "Enter new template name"
                frm.Text = "Duplicate Template"
                frm.ShowDialog()

                If frm.DialogResult = Windows.Forms.DialogResult.OK And frm.TextBox1.Text <> "" Then

                    Dim sFileOrigine As String = Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString()
                    ' For example, "Quote.DOC" duplicated as "Quote v2" becomes "Quote v2.DOC".
                    Dim sFileDestination As String = Preferences.PreferenceFolderShared + frm.TextBox1.Text.Trim + Computer.JustExtension(lstTemplates.SelectedItem.value.ToString)

                    File.Copy(sFileOrigine, sFileDestination)

                    LoadListTemplates()

                End If    'PROMPT USER
                End Using
            End If    ' ITEM SELECTED

        Catch Ex As Exception
            LogError.Write(Ex, "btnDup_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the template list from the shared folder. ListBox1_SelectedIndexChanged is detached
    ''' while the items are cleared and refilled, so emptying the list does not overwrite the saved
    ''' selection.
    ''' </summary>
    Private Sub LoadListTemplates()

        Try

            RemoveHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
            lstTemplates.Items.Clear()

            Dim _DirListTemplates As New DirectoryInfo(Preferences.PreferenceFolderShared)

            ' .DOC files are listed before .ADT files. A three-letter pattern such as "*.DOC" also
            ' matches longer extensions such as .docx. Names starting with "~" are skipped.
            For Each _ListingDOC As FileInfo In _DirListTemplates.GetFiles("*.DOC")
                If Not _ListingDOC.Name.StartsWith("~") Then lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(_ListingDOC.Name, 0))

            Next
            For Each _ListingADT As FileInfo In _DirListTemplates.GetFiles("*.ADT")
                If Not _ListingADT.Name.StartsWith("~") Then lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(_ListingADT.Name, 0))
            Next

            ' The selection and template buttons are reset before the handler is reattached.
            ' Restoring the saved choice then runs ListBox1_SelectedIndexChanged, which enables
            ' the buttons again if the file exists.
            lstTemplates.SelectedIndex = -1

            uiBtnModify.Enabled = False
            uiBtnRemove.Enabled = False
            uiBtnDuplicate.Enabled = False

            Dim sToBeSelected As String
            ' The saved selection is a file name, matched case-insensitively against the listed
            ' items.
            sToBeSelected = PreferencesPrint.GetValue("Opportunity.CreateDocument.SelectedDocument")

            AddHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged

            For Each objxxx2 As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                If sToBeSelected.ToUpper = objxxx2.Value.ToString.ToUpper Then
                    lstTemplates.SelectedItem = objxxx2
                    Exit For
                End If
            Next

        Catch Ex As Exception
            LogError.Write(Ex, "LoadListTemplates")
        End Try

    End Sub

    ''' <summary>
    ''' Enables Create and the template buttons only when the selected file still exists on disk,
    ''' and updates the document name. The selected name is then saved so LoadListTemplates can
    ''' restore it.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged

        Try

            If lstTemplates.SelectedItems.Count <> 0 Then

                Dim sFile As String = Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString()

                If File.Exists(sFile) Then
                    txtDocumentname.Text = ReturnDocumentName()
                    btnCreate.Enabled = True
                    uiBtnModify.Enabled = True
                    uiBtnRemove.Enabled = True
                    uiBtnDuplicate.Enabled = True
                Else
                    MessageBox.Show("file is missing: " + sFile, "Missing File", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    btnCreate.Enabled = False
                    uiBtnModify.Enabled = False
                    uiBtnRemove.Enabled = False
                    uiBtnDuplicate.Enabled = False
                End If

            Else
                btnCreate.Enabled = False
                uiBtnModify.Enabled = False
                uiBtnRemove.Enabled = False
                uiBtnDuplicate.Enabled = False
            End If

            PreferencesPrint.SetValue("Opportunity.CreateDocument.SelectedDocument", lstTemplates.SelectedItem.value.ToString)

        Catch Ex As Exception
            LogError.Write(Ex, "ListBox1_SelectedIndexChanged")
        End Try

    End Sub

#End Region

#Region " Check Changed "

    ''' <summary>
    ''' The conversion choices apply only when the document is attached.
    ''' </summary>
    Private Sub chkAttach_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAttach.CheckedChanged
        cboBefore.Enabled = chkAttach.Checked
        cboAfter.Enabled = chkAttach.Checked
    End Sub

    ''' <summary>
    ''' This button has two roles. When cboAfter is at index 5 it only shows a message. Otherwise OK
    ''' lets the user choose a file whose path is saved as Email.Template, and Cancel clears that
    ''' setting.
    ''' </summary>
    Private Sub btnSelectEmailTemplate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectEmailTemplate.Click

        Dim sTemplateType As String

        If cboAfter.SelectedIndex = 5 Then
            MessageBox.Show("Cannot open 'Windows Fax and Scan' directly. You need to click on the Windows START button and select 'Windows fax and Scan'", _
       "Impact", _
        MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If MessageBox.Show("Click 'OK' to select a template on the next window." + vbCr + vbCr + "This template will be used to fill in the email 'body' " + vbCr + "or could be used as the 'signature' file." + vbCr + vbCr + "Click 'CANCEL' to clear the current template.", _
       Gallanex.Common.DocEngine.AssemblyInfo.Product, _
        MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then

            If OpenFileDialog1.InitialDirectory = String.Empty Then OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path + "\templates\"

            OpenFileDialog1.FileName = Nothing
            sTemplateType = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

            If sTemplateType = "ACT! Word Processor" Or sTemplateType = "ACT" Then

                OpenFileDialog1.DefaultExt = "tpl"
                OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            Else
                OpenFileDialog1.DefaultExt = "adt"
                OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End If
            OpenFileDialog1.Title = "Select template"

            If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                PreferencesPrint.SetValue("Email.Template", OpenFileDialog1.FileName)


                ' The caption shows the saved template's base name, taken back from the store.
                btnSelectEmailTemplate.Text = "Email Body : " + Computer.JustFileNameNoExt(PreferencesPrint.GetValue("Email.Template"))
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) + "\"

            End If
        Else
            PreferencesPrint.SetValue("Email.Template", "")

            btnSelectEmailTemplate.Text = "Email Body : " + Computer.JustFileNameNoExt(PreferencesPrint.GetValue("Email.Template"))

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Each change first enables cboBefore and disables the side button, so leaving a locked choice
    ''' restores the default state. Index 2 enables the email-body button. Indexes 3, 4 and 5 lock
    ''' cboBefore to a fixed index, and 5 also relabels the button.
    ''' </summary>
    Private Sub cboAfter_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboAfter.SelectedIndexChanged

        cboBefore.Enabled = True
        btnSelectEmailTemplate.Enabled = False

        If cboAfter.SelectedIndex = 2 Then
            btnSelectEmailTemplate.Text = "Email Body : " + Computer.JustFileNameNoExt(PreferencesPrint.GetValue("Email.Template"))
            btnSelectEmailTemplate.Enabled = True
        ElseIf cboAfter.SelectedIndex = 3 Then 'Email as text
            cboBefore.Enabled = False
            ' Forces cboBefore to index 4 and keeps it locked while the text-email choice is
            ' selected.
            cboBefore.SelectedIndex = 4
        ElseIf cboAfter.SelectedIndex = 4 Then 'print
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 0
        ElseIf cboAfter.SelectedIndex = 5 Then 'Fax document
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 0
            btnSelectEmailTemplate.Text = "Manage Faxes"
            btnSelectEmailTemplate.Enabled = True

        Else
            btnSelectEmailTemplate.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' The options dialog edits the same PreferencesPrint instance, so its changes are visible
    ''' here. A form shown with ShowDialog is not disposed when it closes, so it is disposed
    ''' explicitly.
    ''' </summary>
    Private Sub bntOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntOptions.Click

        Dim frm As New frmDialogPrintv12Options(Me.HostFramework, Me.PreferencesPrint)
        frm.ShowDialog()
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' The New button uses the same flow as AddTemplate.
    ''' </summary>
    Private Sub uiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click
        AddTemplate()
    End Sub
End Class
