' A dialog for setting up a print-document button: which template file from a folder it uses, the
' actions before and after attaching, and whether an email preview is shown. The constructor
' copies the button's stored settings into the controls, builds the preference objects and an
' entity manager, then fills the template list from a folder picked by the shared-preference flag.
' Selecting a list item writes folder plus file name straight back to the button. The before and
' after choices and the preview flag are copied back only by Save. The after-action combo enables,
' disables or presets the before combo and the email-template button.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Data
Imports Act.Framework

Public Class EditorGetPrintDocument
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    Private PreferencesEntity As Preferences_View

    ''' <summary>
    ''' Assigned only when a descriptor is found for the entity name; otherwise it stays Nothing.
    ''' </summary>
    Public Property EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

    Private Property EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor

    Dim ButtonPrint As Gallanex.Common.Classes.CustomControls.ButtonPrintDocumentGallanex
    Dim Entityname As String = ""
    ''' <summary>
    ''' Set by PopulateListTemplates to the folder the list was read from, then joined to a file
    ''' name by plain concatenation with no separator added, so the folder string must supply any
    ''' trailing separator.
    ''' </summary>
    Private TemplateDirectory As String = String.Empty

    ''' <summary>
    ''' Reads the default word processor preference on each access: either of the two matching names
    ''' gives TPL, any other value gives DOC. PopulateListTemplates turns this into the file
    ''' pattern, for example "*.DOC".
    ''' </summary>
    Private ReadOnly Property TemplateExtensions() As String
        Get
            Dim ext As String = String.Empty
            Dim WordProcessor As String
            WordProcessor = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            If WordProcessor = "ACT! Word Processor" Or WordProcessor = "ACT" Then
                ext = "TPL"
            Else
                ext = "DOC" 'use the standard template extension 
            End If
            Return ext
        End Get
    End Property


    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Entityname As String, ByVal ButtonPrintDocumentGallanex As Gallanex.Common.Classes.CustomControls.ButtonPrintDocumentGallanex)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Entityname = Entityname
        ButtonPrint = ButtonPrintDocumentGallanex

        ' Setting cboAfter after cboBefore fires cboAfter_SelectedIndexChanged, so the stored
        ' before value can be replaced: a stored after index of 3 forces cboBefore to 4, and 4 or
        ' 5 force it to 0.
        chkPreviewEmail.Checked = ButtonPrint.PreviewEmail
        cboBefore.SelectedIndex = ButtonPrint.BeforeAttach
        cboAfter.SelectedIndex = ButtonPrint.AfterAttach

        ' Any failure here is logged. Preferences then stays Nothing, so PopulateListTemplates
        ' logs the error and leaves the list empty.
        Try
            ' VB strings have no escape sequences, so the doubled backslash stays as two
            ' characters in the path.
            Dim WorkgroupGallanexView As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V10\Gallanex.UI.Toolkit\"
            PreferencesEntity = New Preferences_View(WorkgroupGallanexView, HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase, Me.Entityname, False, String.Empty)
            Preferences = New Preferences_Impact(WorkgroupGallanexView, Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

            ' A missing descriptor leaves EntityManager as Nothing instead of raising.
            EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Entityname)
            If Not EntityDescriptor Is Nothing Then
                EntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
            End If
        Catch ex As Exception
            LogError.Write(ex, "EditorGetPrintDocument:New")
        End Try

        'Here we load all the Template documents
        PopulateListTemplates()

    End Sub


    Private Sub PopulateListTemplates()
        ' Detaching first means clearing the list and resetting SelectedIndex to -1 do not blank
        ' ButtonPrint.TemplateNameAndPath.
        RemoveHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged

        lstTemplates.Items.Clear()

        'Populate the list
        Try
            Dim directory As String = String.Empty
            ' With the shared flag set, the folder comes from the view preferences; otherwise it
            ' comes from the Preferences default indexer, keyed by entity name.
            If Preferences.SharedPreferences Then
                directory = PreferencesEntity.PreferenceFolderShared
            Else
                directory = Preferences(Entityname)
            End If
            TemplateDirectory = directory
            Dim Directories As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(directory)
            ' A three-letter extension in the pattern also matches longer extensions that start
            ' with it, so "*.DOC" returns "a.docx" as well.
            Dim files As System.IO.FileInfo() = Directories.GetFiles("*." & TemplateExtensions.ToString())
            Dim File As System.IO.FileInfo
            For Each File In files
                If Not File.Name.StartsWith("~") Then
                    ' Each item's value is the bare file name, which the selection handler and
                    ' Save later append to TemplateDirectory.
                    lstTemplates.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(File.Name, 0))
                End If
            Next
            lstTemplates.SelectedIndex = -1

            'Here we store the selected template
            Dim SelectedTemplate As String = ButtonPrint.TemplateNameAndPath

            ' The handler is reattached before the matching loop, so selecting the match writes
            ' the folder plus that item's file name back to ButtonPrint.TemplateNameAndPath.
            AddHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged

            'And here we check if the current template matches any of the items
            For Each item As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstTemplates.Items
                ' Only file names are compared, without regard to case, so a stored
                ' "C:\old\Quote.doc" selects the item "quote.DOC", and the handler then rewrites
                ' the path to the current folder. The first match wins.
                If System.IO.Path.GetFileName(SelectedTemplate).ToUpper = item.Value.ToString.ToUpper Then
                    lstTemplates.SelectedItem = item
                    Exit For
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "LoadListTemplates:DOCS")
        End Try

    End Sub
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged
        Try
            'Here it will be triggered when the selected is changed and set the current template
            If lstTemplates.SelectedItems.Count <> 0 Then
                ButtonPrint.TemplateNameAndPath = TemplateDirectory & CType(lstTemplates.SelectedItem.value, String)
            Else
                ButtonPrint.TemplateNameAndPath = String.Empty
            End If
        Catch ex As Exception
            LogError.Write(ex, "ListBox1_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Each change first restores the defaults (before combo enabled, preview hidden, template
    ''' button disabled), and the branches below then adjust them, so switching away from an index
    ''' undoes what that index set.
    ''' </summary>
    Private Sub cboAfter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAfter.SelectedIndexChanged
        'Here we do all the adjustments if printer/fax/email is selected

        cboBefore.Enabled = True


        chkPreviewEmail.Visible = False
        btnSelectEmailTemplate.Enabled = False

        If cboAfter.SelectedIndex = 2 Then
            'WE NEED TO DISPLAY THE BUTTON TO SELECT THE EMAIL TEMPLATE.
            btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(ButtonPrint.TemplateEmail)
            btnSelectEmailTemplate.Enabled = True
            chkPreviewEmail.Visible = True

        ElseIf cboAfter.SelectedIndex = 3 Then
            'EMAIL AS BODY
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 4
            chkPreviewEmail.Visible = True

        ElseIf cboAfter.SelectedIndex = 4 Then
            'PRINT DOCUMENT
            cboBefore.Enabled = False : cboBefore.SelectedIndex = 0


        ElseIf cboAfter.SelectedIndex = 5 Then
            'FAX DOCUMENTS
            cboBefore.Enabled = False : cboBefore.SelectedIndex = 0
            btnSelectEmailTemplate.Text = "Manage Faxes"
            btnSelectEmailTemplate.Enabled = True

        Else
            ' Indices 0 and 1 and any other value fall here, leaving the template button disabled.
            btnSelectEmailTemplate.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' At after index 5 the button only shows a message. Otherwise OK opens the file picker and
    ''' Cancel clears ButtonPrint.TemplateEmail.
    ''' </summary>
    Private Sub btnSelectEmailTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectEmailTemplate.Click
        If cboAfter.SelectedIndex = 5 Then
            MessageBox.Show("Cannot open 'Windows Fax and Scan' directly. You need to click on the Windows START button and select 'Windows fax and Scan'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            'BRING UP THE CONFIRMATION WINDOW
            If MessageBox.Show("Click 'OK' to select a template on the next window." & Chr(13) & Chr(13) & "This template will be used to fill in the email 'body' " & Chr(13) & "or could be used as the 'signature' file." & Chr(13) & Chr(13) & "Click 'CANCEL' to clear the current template.", "Impact", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then

                ' The workgroup templates folder is used only while no initial directory is set.
                ' After a pick it keeps the folder of the last chosen file.
                If OpenFileDialog1.InitialDirectory = String.Empty Then
                    OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
                End If
                ' Clearing the file name stops the previous choice from being offered again as the
                ' default.
                OpenFileDialog1.FileName = Nothing

                Dim WordProcessor As String
                WordProcessor = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                ' Uses the same preference test as TemplateExtensions, choosing the dialog's
                ' default extension and filter instead of the list pattern.
                If WordProcessor = "ACT! Word Processor" Or WordProcessor = "ACT" Then
                    OpenFileDialog1.DefaultExt = "tpl"
                    OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
                Else
                    OpenFileDialog1.DefaultExt = "adt"
                    OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
                End If
                OpenFileDialog1.Title = "Select template"

                If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    ButtonPrint.TemplateEmail = OpenFileDialog1.FileName
                    btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(ButtonPrint.TemplateEmail)
                    ' The text up to the last backslash, plus a backslash, gives the folder, for
                    ' example "C:\t\body.rtf" becomes "C:\t\".
                    OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) & "\"

                End If
            Else
                ButtonPrint.TemplateEmail = ""
                ' With an empty template the caption ends right after "Email Body : ".
                btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(ButtonPrint.TemplateEmail)
            End If
        End If
    End Sub


    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' The saved path is the folder the list was filled from plus the file name. With nothing
            ' selected, the template path is left as it is and the other fields are still saved.
            If lstTemplates.SelectedItem IsNot Nothing Then
                ButtonPrint.TemplateNameAndPath = TemplateDirectory & CStr(CType(lstTemplates.SelectedItem, DevExpress.XtraEditors.Controls.ListBoxItem).Value)
            End If
            ' The preview flag and the before and after indices reach the button only here.
            ' Closing the dialog any other way leaves them as they were, though a list selection
            ' was already written by the handler.
            ButtonPrint.PreviewEmail = chkPreviewEmail.Checked
            ButtonPrint.BeforeAttach = cboBefore.SelectedIndex
            ButtonPrint.AfterAttach = cboAfter.SelectedIndex

            ' Close runs only when nothing above throws. On an error the dialog stays open after
            ' logging.
            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "btnCreate_Click")
        End Try

    End Sub

End Class
