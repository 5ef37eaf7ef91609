Imports Act.Framework
Imports Act.UI
Imports Act.Shared.Collections
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views

''' <summary>
''' Built by one of two constructors; only the opportunity one sets the host and preference fields
''' that template listing, naming and creation read.
''' </summary>
Public Class frmDialogPrintv12

#Region " Public Declarations"
    ''' <summary>
    ''' Selects which contact source PopulateContactList reads; each constructor sets it to its own
    ''' kind.
    ''' </summary>
    Public Enum ACTObjectType
        Activity
        Opportunity
    End Enum

    ''' <summary>
    ''' The opportunity whose contacts are listed and for which documents and new blank templates
    ''' are built.
    ''' </summary>
    Public cOpportunity As Opportunity
    Public cActivity As Activity
    ''' <summary>
    ''' Subject passed in by the caller; RefreshControls strips several path characters from it
    ''' before it seeds the document name.
    ''' </summary>
    Public cDocumentSubject As String = String.Empty
    Public cObjectType As ACTObjectType
#End Region

#Region " Private Declarations"
    Private AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Subject used by ReturnDocumentName: the cleaned cDocumentSubject, or the opportunity name
    ''' when that is empty; only the opportunity constructor assigns it.
    ''' </summary>
    Private gDocumentSubject As String
    Private HostFramework As ActFramework
    Private HostApplication As ActApplication
    ''' <summary>
    ''' Key/value store read by RefreshControls and ReturnDocumentName and written by
    ''' btnCreate_Click and the selection handlers; flags are kept as the strings "TRUE" and
    ''' "FALSE".
    ''' </summary>
    Private PreferencesPrint As PreferencesDataSet
    ''' <summary>
    ''' Declared without a type, so it is Object and members such as PreferenceFolderShared are
    ''' bound at run time; the migration casts it to Preferences_View instead.
    ''' PreferenceFolderShared is joined to file names without a separator everywhere here, so it is
    ''' expected to end with a backslash.
    ''' </summary>
    Private Preferences
#End Region

    ''' <summary>
    ''' Order matters here: fields are stored first, the template folder is migrated or seeded, the
    ''' controls are refreshed, and only then is gDocumentSubject set, so the name is computed again
    ''' at the end.
    ''' </summary>
    Sub New(ByVal HostFramework As ActFramework, ByVal HostApplication As ActApplication,
            ByVal Opportunity As Opportunity, ByVal sDocumentSubject As String, ByVal PreferencesPrint As PreferencesDataSet, ByVal Preferences As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        Dim sTemplatesFile As String
        ' The whole migration is wrapped once, so any failure in it is logged and the form still
        ' opens.
        Try
            cOpportunity = Opportunity
            Me.HostFramework = HostFramework
            Me.HostApplication = HostApplication
            Me.PreferencesPrint = PreferencesPrint
            Me.Preferences = Preferences
            cObjectType = ACTObjectType.Opportunity
            cDocumentSubject = sDocumentSubject
            'V4
            'This file should only be here for updates that was done prior to beta 16
            'It upgrades the file location.. And updates the xml file..
            sTemplatesFile = GallanexEnumorators.GetPreferencePath & "\Gallanex Impact V4\Gallanex.Common.DocEngine\Opportunity Templates.xml"

            ' The old template list exists only until it is migrated; it is renamed to .BAK at the
            ' end of this branch, so the migration runs once.
            If System.IO.File.Exists(sTemplatesFile) Then
                Try
                    'Open the xml file for the templates file
                    Dim ds As New DataSet
                    ' ReadXml loads each listed template as a row of the first table; a file with
                    ' no table fails here and is caught below.
                    ds.ReadXml(sTemplatesFile)
                    For Each dr As DataRow In ds.Tables(0).Rows
                        Try
                        ' Only rows whose EmailTemplateLocation ends in .ADT or .DOC, in any
                        ' letter case, are migrated; other rows are skipped.
                        If Computer.JustExtension(dr("EmailTemplateLocation").ToString.Trim).ToUpper = ".ADT" Or
                                Computer.JustExtension(dr("EmailTemplateLocation").ToString.Trim).ToUpper = ".DOC" Then

                            Dim sOriginalFile As String = dr("EmailTemplateLocation").ToString.Trim
                            ' The copy keeps the template's file name but places it in the shared
                            ' folder.
                            Dim sNewFile As String = CType(Preferences, Preferences_View).PreferenceFolderShared & Computer.JustFileName(dr("EmailTemplateLocation").ToString.Trim)

                            If System.IO.File.Exists(sNewFile) Then
                                ' Files of equal byte length are treated as the same template and
                                ' not copied again; both files are read in full just to compare
                                ' their sizes.
                                If System.IO.File.ReadAllBytes(sOriginalFile).Length = System.IO.File.ReadAllBytes(sNewFile).Length Then
                                Else
                                    Dim i As Integer = 0
                                    Do While System.IO.File.Exists(sNewFile)
                                        i += 1
                                        ' Finds a free name for a file whose size differs from the
                                        ' one already in the shared folder. The extension is
                                        ' upper-cased. Example: if Quote.doc is taken, it tries
                                        ' Quote-1.DOC, then Quote-2.DOC, each from the listed name.
                                        sNewFile = CType(Preferences, Preferences_View).PreferenceFolderShared & Computer.JustFileNameNoExt(dr("EmailTemplateLocation").ToString.Trim) & "-" & i.ToString & Computer.JustExtension(dr("EmailTemplateLocation").ToString.Trim).ToUpper
                                    Loop

                                    'the file exists, but they are diff. So copy it, and rename it.
                                    System.IO.File.Copy(sOriginalFile, sNewFile)
                                End If

                            Else
                                'the file does not exists so copy it
                                System.IO.File.Copy(sOriginalFile, sNewFile)
                            End If
                        End If
                        Catch exRow As Exception
                            ' A missing or locked template is logged and the next one is migrated.
                            LogError.Write(exRow, "frmDialogPrint:New:Opportunity")
                        End Try
                    Next
                Catch ex As Exception
                    ' If the XML itself cannot be read, the error is logged and the file is still
                    ' renamed to .BAK below.
                    LogError.Write(ex, "frmDialogPrint:New:Opportunity")
                End Try


                'See if it exists.. if is exists.. delete it.
                If System.IO.File.Exists(Computer.JustPath(sTemplatesFile) & "\" & Computer.JustFileNameNoExt(sTemplatesFile) & ".BAK") Then
                    System.IO.File.Delete(Computer.JustPath(sTemplatesFile) & "\" & Computer.JustFileNameNoExt(sTemplatesFile) & ".BAK")
                End If
                ' Each failed template is logged and skipped, so the XML is renamed even when some
                ' templates could not be copied.
                My.Computer.FileSystem.RenameFile(sTemplatesFile, Computer.JustFileNameNoExt(sTemplatesFile) & ".BAK")
            Else
                'If folder have no files.. then copy the templates from the exe.
                Dim di As New System.IO.DirectoryInfo(Preferences.PreferenceFolderShared)
                Dim di4 As New System.IO.DirectoryInfo(Preferences.PreferenceFolderShared)

                ' Seeding happens only when the shared folder holds no .DOC files. A three-letter
                ' pattern such as *.DOC also matches longer extensions that begin with it, such as
                ' .docx.
                If di.GetFiles("*.DOC").Length = 0 And di.GetFiles("*.DOC").Length = 0 Then
                    ' The plug-in's bundled .DOC templates, found under the application's startup
                    ' path.
                    Dim sSourceFolder As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\"
                    Dim di2 As New IO.DirectoryInfo(sSourceFolder)
                    Dim aryFi As IO.FileInfo() = di2.GetFiles("*.DOC")

                    Dim fi As IO.FileInfo
                    For Each fi In aryFi
                        ' Copies without overwrite, which the empty-folder check above allows.
                        System.IO.File.Copy(fi.FullName, Preferences.PreferenceFolderShared + Computer.JustFileName(fi.FullName))
                    Next fi
                End If

            End If
        Catch ex As Exception
            ' Migration and seeding errors are logged so the dialog can still be shown.
            LogError.Write(ex, "frmDialogPrint:New:Opportunity")
        End Try

        Try
            RefreshControls()
            ' Runs after RefreshControls so it sees the cleaned subject; an empty subject falls
            ' back to the opportunity name.
            gDocumentSubject = If(cDocumentSubject = String.Empty AndAlso cOpportunity IsNot Nothing, cOpportunity.Name, cDocumentSubject)
            ' Needed because LoadListTemplates may already have selected the remembered template,
            ' firing the name handlers while gDocumentSubject was still unset.
            txtDocumentname.Text = ReturnDocumentName()
        Catch ex As Exception
            LogError.Write(ex, "frmDialogPrint:New:RefreshGUI")
        End Try
    End Sub
    ''' <summary>
    ''' Sets only the activity, the object type and the subject before refreshing; HostFramework,
    ''' HostApplication, PreferencesPrint and Preferences keep their default of Nothing, and
    ''' gDocumentSubject is not assigned.
    ''' </summary>
    Sub New(ByVal Activity As Activity, sEmailSubject As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            cActivity = Activity
            cObjectType = ACTObjectType.Activity
            cDocumentSubject = sEmailSubject
            RefreshControls()
        Catch ex As Exception
            LogError.Write(ex, "frmDialogPrint:New:Activity")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the suggested name in step with the chosen template; ListBox1_SelectedIndexChanged
    ''' handles the same event and sets the name as well.
    ''' </summary>
    Private Sub ListBoxTemplates_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged
        txtDocumentname.Text = ReturnDocumentName()
    End Sub
    ''' <summary>
    ''' Has no return type, so it returns Object; it falls through to Nothing when dating is on and
    ''' no template is selected, or after an error is logged.
    ''' </summary>
    Private Function ReturnDocumentName()
        Dim strFileName As String = String.Empty
        Dim sNewDocumentName As String
        Try
            ' A missing setting is written back as "FALSE", so names carry no date until the
            ' setting changes; any value other than exactly "FALSE" turns dating on.
            If PreferencesPrint.GetValue("Print.DocumentNameWithDate") = String.Empty Then PreferencesPrint.SetValue("Print.DocumentNameWithDate", "FALSE")

            If PreferencesPrint.GetValue("Print.DocumentNameWithDate") = "FALSE" Then
                Return Gallanex.Common.Utilities.Strings.StripInvalidCharacters(gDocumentSubject)
            End If

            If lstTemplates.SelectedIndex >= 0 Then
                ' Only the file name without its extension is used; the folder prefix does not
                ' affect the result.
                strFileName = IO.Path.GetFileNameWithoutExtension(Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString)
                ' A leading "Craft " is dropped, case-sensitively. Example: subject "Renewal" with
                ' template "Craft Quote.doc" gives "Renewal (year-month-day) Quote".
                If strFileName.StartsWith("Craft ") Then
                    strFileName = strFileName.Substring(6, strFileName.Length - 6)
                End If

                ' The "yyy" specifier pads the year to at least three digits, so a four-digit year
                ' prints in full; the subject is cleaned again by StripInvalidCharacters.
                sNewDocumentName = String.Format("{0} ({1}) {2}", Gallanex.Common.Utilities.Strings.StripInvalidCharacters(gDocumentSubject), Format(Now, "yyy-MM-dd"), strFileName)
                Return sNewDocumentName
            End If
        Catch ex As Exception
            LogError.Write(ex, "ReturnDocumentName")
        End Try

    End Function
    ''' <summary>
    ''' Fills both lists first, then restores each option from PreferencesPrint; setting the check
    ''' boxes and combo boxes here fires their change handlers.
    ''' </summary>
    Private Sub RefreshControls()
        Try

            PopulateContactList()
            LoadListTemplates()

            ' Removes nine characters, including both slashes, the colon, wildcards and the
            ' apostrophe. Example: "Q3: Plan/Draft" becomes "Q3 PlanDraft".
            If cDocumentSubject IsNot Nothing Then
                cDocumentSubject = cDocumentSubject.Replace("\", "")
                cDocumentSubject = cDocumentSubject.Replace("/", "")
                cDocumentSubject = cDocumentSubject.Replace(":", "")
                cDocumentSubject = cDocumentSubject.Replace("*", "")
                cDocumentSubject = cDocumentSubject.Replace("?", "")
                cDocumentSubject = cDocumentSubject.Replace("'", "")
                cDocumentSubject = cDocumentSubject.Replace(">", "")
                cDocumentSubject = cDocumentSubject.Replace("<", "")
                cDocumentSubject = cDocumentSubject.Replace("|", "")
            End If

            ' An empty subject falls back to the opportunity name; the opportunity constructor
            ' replaces this text again afterwards.
            If cDocumentSubject <> String.Empty Then
                txtDocumentname.Text = cDocumentSubject
            Else
                If cOpportunity IsNot Nothing Then txtDocumentname.Text = cOpportunity.Name
            End If

            ' The per-contact option is offered only with two or more listed contacts; otherwise
            ' it is forced off and locked, whatever the saved value.
            If ListBoxContacts.Items.Count > 1 Then
                ' Defaults to off: only the exact string "TRUE" checks it.
                chkUnique.Checked = IIf(PreferencesPrint.GetValue("Document.UniquePerContact") = "TRUE", True, False)
                chkUnique.Enabled = True
            Else
                chkUnique.Enabled = False
                chkUnique.Checked = False
            End If
            ' These options default to on: only the exact string "FALSE" clears them, so a missing
            ' setting leaves them checked.
            chkCreateHistory.Checked = IIf(PreferencesPrint.GetValue("Document.CreateHistory") = "FALSE", False, True)

            ' Setting chkAttach fires chkAttach_CheckedChanged, which enables or disables
            ' cboAfter.
            chkAttach.Checked = IIf(PreferencesPrint.GetValue("Document.Attach") = "FALSE", False, True)
            'cboBefore
            If PreferencesPrint.GetValue("Document.BeforeAttach") <> String.Empty Then
                ' The order matters: cboBefore is set before cboAfter because setting cboAfter
                ' fires cboAfter_SelectedIndexChanged, which may force cboBefore to a fixed index
                ' and lock it, overriding the saved value.
                cboBefore.SelectedItem = PreferencesPrint.GetValue("Document.BeforeAttach")
            Else
                cboBefore.SelectedItem = "No Conversion"
            End If
            'cboAfter
            If PreferencesPrint.GetValue("Document.AfterAttach") <> String.Empty Then
                cboAfter.SelectedItem = PreferencesPrint.GetValue("Document.AfterAttach")
            Else
                cboAfter.SelectedItem = "Open document"
            End If

            chkAutoExpand.Checked = IIf(PreferencesPrint.GetValue("Document.AutoExpandLineItems") = "FALSE", False, True)

        Catch ex As Exception
            LogError.Write(ex, "frmEmail:New:RefreshControls")
        End Try
    End Sub
    ''' <summary>
    ''' Lists every contact as checked. The items are ActivityContact entries for an activity and
    ''' Contact objects for an opportunity, so their type depends on cObjectType.
    ''' </summary>
    Private Sub PopulateContactList()
        Try
            ListBoxContacts.Items.Clear()

            If cObjectType = ACTObjectType.Activity Then
                For Each item As ActivityContact In cActivity.ActivityContacts
                    ListBoxContacts.Items.Add(item, True)
                Next
            ElseIf cObjectType = ACTObjectType.Opportunity Then
                For Each item As Contact In cOpportunity.GetContacts(Nothing)
                    ListBoxContacts.Items.Add(item, True)
                Next
            Else
                Exit Sub
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateContactList")
        End Try
    End Sub
    ''' <summary>
    ''' ItemCheck is raised before the new state is applied, so CheckedIndices still holds the old
    ''' count and is adjusted by one. Example: with two checked, unchecking one shows "Create [1]";
    ''' unchecking the last shows "Create [0]" and disables the button.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles ListBoxContacts.ItemCheck
        Try
            If e.NewValue = CheckState.Checked Then
                btnCreate.Text = "&Create [" & (ListBoxContacts.CheckedIndices.Count + 1).ToString & "]"
                btnCreate.Enabled = True
            Else
                btnCreate.Text = "&Create [" & (ListBoxContacts.CheckedIndices.Count - 1).ToString & "]"
                If (ListBoxContacts.CheckedIndices.Count - 1) = 0 Then
                    btnCreate.Enabled = False
                Else
                    btnCreate.Enabled = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "CheckedListBox1_ItemCheck")
        End Try
    End Sub
    Private Sub btnCreate_Click(sender As Object, e As EventArgs) Handles btnCreate.Click
        ' The options are saved before the template check below, so they persist even when the
        ' user is sent back to pick a template.
        Try
            'Save the prefs
            PreferencesPrint.SetValue("Document.UniquePerContact", IIf(chkUnique.Checked = True, "TRUE", "FALSE"))
            PreferencesPrint.SetValue("Document.CreateHistory", IIf(chkCreateHistory.Checked = True, "TRUE", "FALSE"))
            PreferencesPrint.SetValue("Document.Attach", IIf(chkAttach.Checked = True, "TRUE", "FALSE"))
            PreferencesPrint.SetValue("Document.BeforeAttach", cboBefore.SelectedItem)
            PreferencesPrint.SetValue("Document.AfterAttach", cboAfter.SelectedItem)
            PreferencesPrint.SetValue("Document.AutoExpandLineItems", IIf(chkAutoExpand.Checked = True, "TRUE", "FALSE"))

            Dim bIsLineItemAutoExpand As Boolean = chkAutoExpand.Checked

            ' Without a selected template nothing is generated and the dialog stays open.
            If lstTemplates.SelectedItem Is Nothing Then
                MessageBox.Show("Please select a template to use when printing from the list on the bottom.", DocEngine.AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Hiding the dialog and pumping messages removes it from the screen before document
            ' generation, which runs on this thread.
            Hide()
            System.Windows.Forms.Application.DoEvents()

            'Selected Template

            PreferencesPrint.SetValue("SelectedTemplate.Opportunity", lstTemplates.SelectedIndex)

            ' Passed unchanged to every document call below.
            Dim bEnsureActivityDate As Boolean = True
            ' With chkUnique set, one document is made per checked contact; otherwise exactly one
            ' is made and the loop exits after its first pass. If nothing is checked, the body
            ' never runs, no document is made, and the dialog still closes with OK.
            For Each ItemChecked As Object In ListBoxContacts.CheckedItems
                If chkUnique.Checked = True Then
                    ' The template path is the shared folder plus the selected file name, and the
                    ' combo box indexes, not their texts, are passed.
                    Document.OpportunityCreateFromTemplate(HostApplication, HostFramework, cOpportunity, ItemChecked, Me.Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString, txtDocumentname.Text, chkCreateHistory.Checked,
                                                           chkAttach.Checked, cboBefore.SelectedIndex, cboAfter.SelectedIndex, bIsLineItemAutoExpand, PreferencesPrint, bEnsureActivityDate)
                Else
                    ' Compared case-insensitively with the stored ContactGeneration text; a match
                    ' uses the first checked item as the merge contact.
                    If PreferencesPrint.GetValue("Document.ContactGeneration").ToString.ToUpper = "Use first checked contact in list".ToUpper Then
                        Dim oContactCurrent As Contact = Nothing
                        oContactCurrent = ListBoxContacts.CheckedItems.Item(0)
                        Document.OpportunityCreateFromTemplate(HostApplication, HostFramework, cOpportunity, oContactCurrent, Me.Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString, txtDocumentname.Text, chkCreateHistory.Checked,
                        chkAttach.Checked, cboBefore.SelectedIndex, cboAfter.SelectedIndex, bIsLineItemAutoExpand, PreferencesPrint, bEnsureActivityDate)
                        Exit For
                    Else
                        Dim oContactCurrent As Contact = Nothing
                        Dim oContactList As ContactList = Nothing

                        ' Any other setting merges with the opportunity's first contact regardless
                        ' of which boxes are checked, or with Nothing when the opportunity has no
                        ' contacts.
                        oContactList = cOpportunity.GetContacts(Nothing)
                        If oContactList.Count > 0 Then
                            oContactCurrent = oContactList.Item(0)
                        End If
                        Document.OpportunityCreateFromTemplate(HostApplication, HostFramework, cOpportunity, oContactCurrent, Me.Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString, txtDocumentname.Text, chkCreateHistory.Checked,
                        chkAttach.Checked, cboBefore.SelectedIndex, cboAfter.SelectedIndex, bIsLineItemAutoExpand, PreferencesPrint, bEnsureActivityDate)
                        Exit For
                    End If

                End If
            Next

            ' Reached only after every call above returns; an error skips this and is logged
            ' instead.
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()

        Catch ex As Exception
            LogError.Write(ex, "btnCreate_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Parses the string as a GUID, looks up that single contact and returns the first result; any
    ''' error, such as a malformed GUID, is logged and gives Nothing.
    ''' </summary>
    Private Function GetCurrentContact(CurrentIDString As String, SetCurrent As Boolean) As Contact
        Dim Id As Guid()
        Dim currentContact As ContactList
        Dim oContact As Contact
        Try
            ReDim Id(0)
            Id(0) = New Guid(CurrentIDString)
            currentContact = HostFramework.Contacts.GetContactsByID(Nothing, Id)
            oContact = currentContact(0)
        Catch ex As Exception
            LogError.Write(ex, "Common:GetCurrentContact")
            Return Nothing
        End Try
        Return oContact
    End Function
    ''' <summary>
    ''' Creates a template named by the user in the shared folder, either copying the plug-in's
    ''' blank document or having MergeDocuments build one, then reloads the list and selects the new
    ''' entry.
    ''' </summary>
    Private Sub AddTemplate()
        Try

            Using InputBoxPrompt As New frmDataEntryTextBox
            InputBoxPrompt.label1.Text = "Enter new template name"
            InputBoxPrompt.Text = "Template name"

            InputBoxPrompt.ShowDialog()
            ' Both conditions are evaluated because And does not short-circuit; a name made only
            ' of spaces passes this check and trims to an empty base name, giving ".DOC".
            If InputBoxPrompt.DialogResult = DialogResult.OK And InputBoxPrompt.TextBox1.Text <> "" Then
                ' New templates always get the .DOC extension, which LoadListTemplates lists.
                Dim templateDestination As String = Preferences.PreferenceFolderShared + InputBoxPrompt.TextBox1.Text.Trim + ".DOC"

                'check if file exists
                If System.IO.File.Exists(templateDestination) Then

                    ' Declining returns from inside the Using block, which still disposes the
                    ' prompt.
                    Dim rsp As DialogResult = MessageBox.Show(InputBoxPrompt.TextBox1.Text.Trim & ".DOC already exists. " & vbCr & "Do you want to replace it?                                                 ", "Confirm Save As", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    If rsp = Windows.Forms.DialogResult.Yes Then
                        'delete it first
                        System.IO.File.Delete(templateDestination)
                    Else
                        'Exit the sub routine
                        Exit Sub
                    End If
                End If

                'Now create the blank template from the folder.
                'Must be opportunity for this function.
                Dim oContactCurrent As Contact = Nothing
                Dim oContactList As ContactList = Nothing

                ' Requires an opportunity; its first contact, when there is one, is handed to
                ' MergeDocuments.
                oContactList = cOpportunity.GetContacts(Nothing)
                Dim oMerge As MergeDocuments
                If oContactList.Count = 0 Then
                    oMerge = New MergeDocuments(HostApplication, HostFramework)
                Else
                    oMerge = New MergeDocuments(HostApplication, HostFramework, oContactList(0))
                End If

                Dim sourceFile As String

                ' The blank is looked for under two spellings of its name; on a case-insensitive
                ' file system both checks find the same file.
                sourceFile = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\\BlankTemplates\_Blank.DOC"

                'Find the template to copy
                If Not System.IO.File.Exists(sourceFile) Then sourceFile = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\\BlankTemplates\_BLANK.DOC"

                ' With no blank available, DocumentCreate builds the template, passing the first
                ' contact or Nothing.
                If Not File.Exists(sourceFile) Then
                    'Create the document when the blank template does not exist
                    oMerge.DocumentCreate(HostApplication, templateDestination, If(oContactList.Count > 0, oContactList(0), Nothing), True, False, "Opportunity", PreferencesPrint)
                Else
                    ' Overwrite is allowed because any existing file was already confirmed and
                    ' deleted above.
                    IO.File.Copy(sourceFile, templateDestination, True)
                    Dim rsp As DialogResult = MessageBox.Show(InputBoxPrompt.TextBox1.Text.Trim & " was created. " & vbCr & "Do you want to edit it now?                                                 ", "Edit Template", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    If rsp = Windows.Forms.DialogResult.Yes Then
                        If System.IO.File.Exists(templateDestination) Then
                            MergeDocuments.TemplateOpenWithWord(templateDestination)
                        Else
                            'Create the document when it does not exist
                            oMerge.DocumentCreate(HostApplication, templateDestination, oContactList(0), True, False, "Opportunity", PreferencesPrint)
                        End If
                    End If
                End If

                ' Reloading clears the selection, so the new file is found by name,
                ' case-insensitively, and selected, which fires the selection handlers.
                LoadListTemplates()

                For Each item As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                    If item.Value.ToString.ToUpper = (InputBoxPrompt.TextBox1.Text.Trim & ".DOC").ToUpper Then
                        lstTemplates.SelectedItem = item
                        Exit For
                    End If
                Next
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "AddNewTemplate")
        End Try
    End Sub
    ''' <summary>
    ''' Imports a template picked by the user into the shared folder and selects it.
    ''' </summary>
    Private Sub uiBtnAddTemplate_Click(sender As Object, e As EventArgs) Handles uiBtnAddTemplate.Click
        Try
            Dim sWPT As String
            Dim sDestination As String

            ' The first use starts in the workgroup's templates folder; later uses start where the
            ' previous file came from.
            If OpenFileDialog1.InitialDirectory = String.Empty Then
                OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            End If
            OpenFileDialog1.FileName = Nothing
            sWPT = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            ' The default word processor setting decides which template type leads the filter list
            ' and the default extension.
            If sWPT = "ACT! Word Processor" Or sWPT = "ACT" Then
                OpenFileDialog1.DefaultExt = "tpl"
                OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            Else
                OpenFileDialog1.DefaultExt = "adt"
                OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End If
            OpenFileDialog1.Title = "Select template"
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                'load the list

                sDestination = Computer.JustFileNameNoExt(OpenFileDialog1.FileName) & ".doc"
                ' Whatever its format, the copy gets a .doc extension and overwrites any template
                ' of that name. Example: picking D:\T\Quote.adt stores Quote.doc in the shared
                ' folder.
                System.IO.File.Copy(OpenFileDialog1.FileName, Preferences.PreferenceFolderShared + sDestination, True)

                ' Keeps the picked file's folder, with its trailing backslash, for the next
                ' dialog.
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) + "\"


                LoadListTemplates()

                For Each item As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items

                    If item.Value.ToString.ToUpper = sDestination.ToUpper Then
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
    ''' Deletes the selected template after confirmation and reloads; a file already gone is simply
    ''' dropped from the list.
    ''' </summary>
    Private Sub uiBtnRemoveTemplate_Click(sender As Object, e As EventArgs) Handles uiBtnRemove.Click
        Try
            Dim ResultFromDialog As DialogResult = MessageBox.Show("Are you sure you want to remove " & lstTemplates.SelectedItem.value.ToString & "?", "Remove", MessageBoxButtons.YesNo,
                                                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If ResultFromDialog = DialogResult.Yes Then
                Dim sFilePath As String = Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString
                If File.Exists(sFilePath) Then
                    File.Delete(sFilePath)
                End If
                LoadListTemplates()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnRemove_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the selected template through MergeDocuments.TemplateOpenWithWord; the button is
    ''' enabled only while the selected file exists.
    ''' </summary>
    Private Sub uiBtnEditTemplate_Click(sender As Object, e As EventArgs) Handles UiBtnModify.Click
        Try
            Dim sLocation As String
            sLocation = Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString
            MergeDocuments.TemplateOpenWithWord(sLocation)
        Catch ex As Exception
            LogError.Write(ex, "btnEdit_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the selected template under a new name with the same extension and reloads without
    ''' selecting the copy; File.Copy does not overwrite, so an existing name raises an error that
    ''' is logged.
    ''' </summary>
    Private Sub btnDup_Click(sender As Object, e As EventArgs) Handles uiBtnDuplicate.Click
        Try
            'Check if any templates have been selected to duplicate
            If lstTemplates.SelectedItems.Count <> 0 Then


                'Set up the dialog box
                Using InputBoxPrompt As New frmDataEntryTextBox
                InputBoxPrompt.label1.Text = "Enter new template name"
                InputBoxPrompt.Text = "Duplicate Template"

                'Show the dialog box
                InputBoxPrompt.ShowDialog()

                'Check if a new name was entered
                If InputBoxPrompt.DialogResult = DialogResult.OK And InputBoxPrompt.TextBox1.Text <> "" Then

                    'Store the current file to copy
                    Dim sCurrentFName As String = Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString

                    'Store the new file name
                    Dim sNewFName As String = Preferences.PreferenceFolderShared + InputBoxPrompt.TextBox1.Text.Trim + Computer.JustExtension(lstTemplates.SelectedItem.value.ToString)

                    'Copy the file
                    System.IO.File.Copy(sCurrentFName, sNewFName)

                    'Update list
                    LoadListTemplates()
                End If
                End Using
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnDup_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the template list from the shared folder and restores the template remembered in
    ''' PreferencesPrint.
    ''' </summary>
    Private Sub LoadListTemplates()
        Dim sLastDocumentTemplate As String
        Try
            ' Detaching keeps this handler's file check, button toggling and preference write from
            ' running while the list is emptied, refilled and cleared;
            ' ListBoxTemplates_SelectedIndexChanged stays attached.
            RemoveHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
            lstTemplates.Items.Clear()
            ' Lists .DOC then .ADT files, skipping names that begin with "~".
            For Each item As IO.FileInfo In New IO.DirectoryInfo(CStr(Preferences.PreferenceFolderShared)).GetFiles("*.DOC")
                If Not item.Name.StartsWith("~") Then
                    lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(item.Name, 0))
                End If
            Next
            For Each item As IO.FileInfo In New IO.DirectoryInfo(CStr(Preferences.PreferenceFolderShared)).GetFiles("*.ADT")
                If Not item.Name.StartsWith("~") Then
                    lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(item.Name, 0))
                End If
            Next

            ' Sorting is applied after filling, so the order does not depend on the two passes.
            lstTemplates.SortOrder = SortOrder.Ascending
            ' Starts with nothing selected and the template buttons off until a template is
            ' selected.
            lstTemplates.SelectedIndex = -1
            UiBtnModify.Enabled = False
            uiBtnRemove.Enabled = False
            uiBtnDuplicate.Enabled = False
            sLastDocumentTemplate = PreferencesPrint.GetValue("Opportunity.CreateDocument.SelectedDocument")
            ' Reattached before the restore, so selecting the remembered template below updates
            ' the name and buttons as a click would.
            AddHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
            For Each item As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                ' The match ignores case; if the remembered file is gone, nothing is selected.
                If sLastDocumentTemplate.ToUpper = item.Value.ToString.ToUpper Then
                    lstTemplates.SelectedItem = item
                    Exit For
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "LoadListTemplates")
        End Try
    End Sub
    ''' <summary>
    ''' Enables create, edit, remove and duplicate only while the selected file exists in the shared
    ''' folder, warns when it is missing, and saves the selection under
    ''' Opportunity.CreateDocument.SelectedDocument for LoadListTemplates to restore.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged
        Try
            Dim strSelectedItem As String
            If lstTemplates.SelectedItems.Count <> 0 Then
                strSelectedItem = Preferences.PreferenceFolderShared + lstTemplates.SelectedItem.value.ToString
                If File.Exists(strSelectedItem) Then
                    txtDocumentname.Text = ReturnDocumentName()
                    btnCreate.Enabled = True
                    UiBtnModify.Enabled = True
                    uiBtnRemove.Enabled = True
                    uiBtnDuplicate.Enabled = True
                Else
                    MessageBox.Show("file is missing: " & strSelectedItem, "Missing File", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    btnCreate.Enabled = False
                    UiBtnModify.Enabled = False
                    uiBtnRemove.Enabled = False
                    uiBtnDuplicate.Enabled = False
                End If
            Else
                btnCreate.Enabled = False
                UiBtnModify.Enabled = False
                uiBtnRemove.Enabled = False
                uiBtnDuplicate.Enabled = False
            End If
            'Save the prefs... 

            PreferencesPrint.SetValue("Opportunity.CreateDocument.SelectedDocument", lstTemplates.SelectedItem.value.ToString)


        Catch ex As Exception
            LogError.Write(ex, "ListBox1_SelectedIndexChanged")
        End Try
    End Sub
    Private Sub chkAttach_CheckedChanged(sender As Object, e As EventArgs) Handles chkAttach.CheckedChanged
        ' The after-creation choice can be changed only while chkAttach is checked.
        cboAfter.Enabled = chkAttach.Checked
    End Sub
    Private Sub btnSelectEmailTemplate_Click(sender As Object, e As EventArgs) Handles btnSelectEmailTemplate.Click

        ' Index 5 is the choice for which cboAfter_SelectedIndexChanged relabels this button
        ' "Manage Faxes"; in that case only instructions are shown.
        If cboAfter.SelectedIndex = 5 Then
            MessageBox.Show("Cannot open 'Windows Fax and Scan' directly. You need to click on the Windows START button and select 'Windows fax and Scan'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' OK leads to a file picker; Cancel clears the stored template. Cancelling the file picker
        ' itself keeps the previous value.
        If MessageBox.Show("Click 'OK' to select a template on the next window." & ChrW(13) & ChrW(13) &
                            "This template will be used to fill in the email 'body' " & ChrW(13) &
                           "or could be used as the 'signature' file." & ChrW(13) & ChrW(13) &
                           "Click 'CANCEL' to clear the current template.", DocEngine.AssemblyInfo.Product, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then

            Dim sWPT As String

            If OpenFileDialog1.InitialDirectory = String.Empty Then
                OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            End If
            OpenFileDialog1.FileName = Nothing
            sWPT = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            If sWPT = "ACT! Word Processor" Or sWPT = "ACT" Then
                OpenFileDialog1.DefaultExt = "tpl"
                OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            Else
                OpenFileDialog1.DefaultExt = "adt"
                OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End If
            OpenFileDialog1.Title = "Select template"
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Stores the full path; the button shows only the base name.
                PreferencesPrint.SetValue("Email.Template", OpenFileDialog1.FileName)
                btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(PreferencesPrint.GetValue("Email.Template"))
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) + "\"
            End If
        Else
            ' Cancel stores an empty path and the label is refreshed from it.
            PreferencesPrint.SetValue("Email.Template", "")
            btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(PreferencesPrint.GetValue("Email.Template"))
        End If

    End Sub
    ''' <summary>
    ''' Each change first re-enables cboBefore and disables the email button, then applies the rule
    ''' for the new index. Index 2 enables the email body button, index 3 locks cboBefore at index
    ''' 4, and indexes 4 and 5 lock it at index 0; index 5 also relabels the button "Manage Faxes".
    ''' </summary>
    Private Sub cboAfter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAfter.SelectedIndexChanged

        cboBefore.Enabled = True
        btnSelectEmailTemplate.Enabled = False

        If cboAfter.SelectedIndex = 2 Then
            btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(PreferencesPrint.GetValue("Email.Template"))
            btnSelectEmailTemplate.Enabled = True
        ElseIf cboAfter.SelectedIndex = 3 Then
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 4
        ElseIf cboAfter.SelectedIndex = 4 Then
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 0
        ElseIf cboAfter.SelectedIndex = 5 Then
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 0
            btnSelectEmailTemplate.Text = "Manage Faxes"
            btnSelectEmailTemplate.Enabled = True
        Else
            btnSelectEmailTemplate.Enabled = False

        End If
    End Sub
    Private Sub bntOptions_Click(sender As Object, e As EventArgs) Handles bntOptions.Click
        ' The options dialog receives the same PreferencesPrint object, so its edits are visible
        ' here.
        Dim PrintOptions As New frmDialogPrintv12Options(HostFramework, PreferencesPrint)
        PrintOptions.ShowDialog()
        ' A form shown with ShowDialog is not disposed on close, so it is released explicitly.
        PrintOptions.Dispose()
    End Sub
    Private Sub uiBtnNew_Click(sender As Object, e As EventArgs) Handles uiBtnNew.Click
        AddTemplate()
    End Sub

End Class
