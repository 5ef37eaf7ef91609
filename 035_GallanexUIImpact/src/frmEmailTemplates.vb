' Shows, adds, removes, duplicates, creates and opens the email templates held in the shared
' EmailTemplates table of ImpactforACT.oDSEmailTemplates. PopulateListView rebuilds the list view
' and its small-icon image list from that table, filtered by the user's default word processor
' preference. Every change goes through AddTemplate or the remove handler, which edit the table,
' save it to EmailTemplates.xml under the plug-in folder and then call PopulateListView again.
' Opening a template goes through EditTemplate, which picks a merge-engine or shell call from the
' file extension.
Option Strict Off

Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.DocEngine
Imports Act.Framework.Preferences
Imports System.Runtime.InteropServices

Public Class frmEmailTemplates
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Const SHGFI_ICON = &H100
    Private Const SHGFI_SMALLICON = &H1
    Private Const SHGFI_LARGEICON = &H0
    ''' <summary>
    ''' Receives the output of SHGetFileInfo; the fixed-size string fields give the structure the
    ''' in-line buffers the shell writes into, so Marshal.SizeOf returns the full size passed as
    ''' cbFileInfo.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr ' : icon 
        Public iIcon As Integer ' : icoIndex 
        Public dwAttributes As Integer ' : SFGAO_ flags 
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfo" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    Declare Function ExtractIcon Lib "shell32.dll" Alias "ExtractIconA" (ByVal hInst As Integer, ByVal lpszExeFileName As String, ByVal nIconIndex As Integer) As Integer
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean
    Public Shared sFolderPath As String = String.Empty
    Private nIndex As Integer = 0
    Private PreferencesPrint As PreferencesDataSet

#Region "Methods"

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' Preferences read from the DocEngine folder under the user's documents folder;
        ' EditTemplate and btnNew_Click pass them on when opening a .TPL template.
        PreferencesPrint = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\Gallanex.Common.DocEngine\")
        ' The list is built during construction, so the shared dataset must already hold an
        ' EmailTemplates table when the form is created; PopulateListView logs any failure instead
        ' of throwing, so the form still opens.
        PopulateListView()
    End Sub

#End Region

#Region "Buttons Click Events"

    ''' <summary>
    ''' Clears and refills ListView1 and ImageList1 from the EmailTemplates rows, showing title,
    ''' location and type per row and, where the file exists, its shell small icon.
    ''' </summary>
    Private Sub PopulateListView()
        Try
            Dim myfile As String
            Dim myIcon As Icon
            Dim imghandle As IntPtr
            Dim myFileDlg As OpenFileDialog
            Dim fi As New SHFILEINFO

            myFileDlg = New OpenFileDialog()
            myFileDlg.InitialDirectory = "c:\"
            myFileDlg.Filter = "All files (*.*)|*.*"
            myFileDlg.FilterIndex = 2
            myFileDlg.RestoreDirectory = True
            ' Fills the string fields to their declared buffer sizes before the structure is
            ' handed to the shell call.
            fi.szDisplayName = New String(Chr(0), 260)
            fi.szTypeName = New String(Chr(0), 80)

            Me.ImageList1.Images.Clear()
            Me.ListView1.Items.Clear()
            ' Reset together with the image list so that nIndex always equals the count of icons
            ' added, which is the index the next icon will get.
            nIndex = 0
            Dim row As DataRow
            Dim bPutInList As Boolean
            For Each row In ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows
                myfile = CStr(row("EmailTemplateLocation"))
                myIcon = Nothing
                If System.IO.File.Exists(myfile) Then
                    ' Requests the small icon for the file; the handle comes back in fi.hIcon, and
                    ' the same fi is reused for every row.
                    imghandle = SHGetFileInfo(myfile, 0, fi, Marshal.SizeOf(fi), SHGFI_ICON Or SHGFI_SMALLICON)
                    Try
                        ' Icon.FromHandle wraps the native handle without copying it, so the clone
                        ' is taken first; then the native icon can be destroyed without affecting
                        ' the image added to the list.
                        myIcon = CType(System.Drawing.Icon.FromHandle(fi.hIcon).Clone(), Icon)
                        DestroyIcon(fi.hIcon)
                        fi.hIcon = IntPtr.Zero
                    Catch ex As System.Exception
                        Gallanex.Common.Utilities.LogError.Write(ex, "myIcon")
                    End Try
                End If
                bPutInList = True
                ' The preference is read again for each row. With either of the two host-processor
                ' values, TPL and HTM rows end with bPutInList False; with any other value, every
                ' type except TPL does.
                Dim sWordProcessor As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                If sWordProcessor = "ACT! Word Processor" Or sWordProcessor = "ACT" Then
                    If row("EmailTemplateType").ToString.ToUpper = "TPL" Or row("EmailTemplateType").ToString.ToUpper = "HTM" Then
                        bPutInList = False
                    Else
                        bPutInList = True
                    End If
                Else
                    If row("EmailTemplateType").ToString.ToUpper = "TPL" Then
                        bPutInList = True
                    Else
                        bPutInList = False
                    End If

                End If
                ' Rows are listed when bPutInList is False. With the host processor, types "TPL"
                ' and "HTM" are shown and "RTF" is hidden. With any other processor, "TPL" is
                ' hidden and "RTF" or "DOC" is shown.
                If bPutInList = False Then
                    If Not myIcon Is Nothing Then
                        Me.ImageList1.Images.Add(myIcon)
                    End If
                    Dim aItems(3) As String
                    aItems(0) = CStr(row("EmailTemplateTitle"))
                    aItems(1) = CStr(row("EmailTemplateLocation"))
                    aItems(2) = CStr(row("EmailTemplateType"))
                    ' Rows without an icon get image index -1 and do not advance nIndex. If the
                    ' first row has no icon, the second row with an icon still gets index 0,
                    ' matching its position in ImageList1.
                    Dim li As New ListViewItem(aItems, CInt(IIf(myIcon Is Nothing, -1, nIndex)))
                    Me.ListView1.Items.Add(li)
                    If Not myIcon Is Nothing Then nIndex = nIndex + 1
                End If
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateListView")
        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected item is used; sub-item 1 holds the template's full path.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If Me.ListView1.SelectedItems.Count > 0 Then
            EditTemplate(Me.ListView1.SelectedItems(0).SubItems(1).Text)
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' Starts in the workgroup templates folder only the first time; later calls keep the
            ' folder remembered after the last successful pick.
            If OpenFileDialog1.InitialDirectory = String.Empty Then
                OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            End If
            OpenFileDialog1.FileName = Nothing
            Dim sWordProcessor As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            ' Offers only .tpl and .htm files for the host processor; otherwise several document
            ' types and all files are offered.
            If sWordProcessor = "ACT! Word Processor" Or sWordProcessor = "ACT" Then
                OpenFileDialog1.DefaultExt = "TPL"
                OpenFileDialog1.Filter = "ACT! Template (*.TPL)|*.tpl|Web Document (*.htm, *html)|*.htm"
            Else
                OpenFileDialog1.DefaultExt = "tpl"
                OpenFileDialog1.Filter = "Word Document (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End If
            OpenFileDialog1.Title = "Select email template"
            If OpenFileDialog1.ShowDialog(HostApplication) = DialogResult.OK Then
                AddTemplate(OpenFileDialog1.FileName)
                ' Remembers the chosen file's folder, keeping the trailing separator; "C:\T\a.tpl"
                ' gives "C:\T\".
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) & "\"
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a file path to the shared table unless a row already holds exactly that location, then
    ''' saves the table and rebuilds the list.
    ''' </summary>
    Private Sub AddTemplate(ByVal sFileNameAndPath As String)
        Dim bAlreadyInList As Boolean = False
        Dim rowItem As DataRow
        For Each rowItem In ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows
            ' Exact match on the stored location, so the same file written with different letter
            ' case counts as a new entry; the loop checks every row.
            If rowItem("EmailTemplateLocation") = sFileNameAndPath Then
                bAlreadyInList = True
            End If
        Next
        If bAlreadyInList Then
            MessageBox.Show("That template is in the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim rowNew As DataRow = ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").NewRow()
            rowNew("Guid") = System.Guid.NewGuid
            ' Title and type are derived from the path. "C:\T\Offer.tpl" gives title "Offer.tpl"
            ' and type "TPL". A name with no dot gets the whole path, upper-cased, as its type.
            rowNew("EmailTemplateTitle") = sFileNameAndPath.Substring(sFileNameAndPath.LastIndexOf("\") + 1)
            rowNew("EmailTemplateLocation") = sFileNameAndPath
            rowNew("EmailTemplateType") = sFileNameAndPath.Substring(sFileNameAndPath.LastIndexOf(".") + 1).ToUpper
            ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows.Add(rowNew)
            ' Saved at once so the XML file and the in-memory table stay in step; the rebuild then
            ' shows the new row if it passes the word processor filter.
            PreferencesDataSet.SaveXMLTemplates(ImpactforACT.oDSEmailTemplates, Application.StartupPath + "\Plugins\Gallanex Computing\EmailTemplates\EmailTemplates.xml")
            PopulateListView()
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Try
            ' Removal needs exactly one selected item; zero or several selections get the prompt
            ' instead.
            If Me.ListView1.SelectedItems.Count = 1 Then
                Dim sMessage As String = Me.ListView1.SelectedItems(0).SubItems(0).Text
                ' The confirmation defaults to No, so pressing Enter keeps the template.
                If MessageBox.Show("Remove template named: '" + sMessage + "' from this list?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Dim rowItem As DataRow
                    For Each rowItem In ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows
                        ' Rows are matched on the trimmed location against the selected item's
                        ' path sub-item, and only the first match is deleted.
                        If rowItem("EmailTemplateLocation").ToString.Trim = Me.ListView1.SelectedItems(0).SubItems(1).Text.ToString.Trim Then
                            rowItem.Delete()
                            ' Leaves the loop straight after Delete, so the Rows collection is not
                            ' enumerated further once a row has been deleted.
                            Exit For
                        End If
                    Next
                    PreferencesDataSet.SaveXMLTemplates(ImpactforACT.oDSEmailTemplates, Application.StartupPath + "\Plugins\Gallanex Computing\EmailTemplates\EmailTemplates.xml")
                    PopulateListView()
                End If
            Else
                MessageBox.Show("Please select a template form the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the first selected item the same way as the Edit button.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        EditTemplate(Me.ListView1.SelectedItems(0).SubItems(1).Text)
    End Sub

    Private Sub EditTemplate(ByVal sFileName As String)
        Dim sExtenstion As String
        Try
            ' The extension is taken from the last dot and upper-cased, so "C:\T\Offer.tpl" gives
            ' ".TPL". A name with no dot makes Substring throw, and the error is logged.
            sExtenstion = sFileName.Substring(sFileName.LastIndexOf(".")).ToUpper
            Select Case sExtenstion
                Case ".TPL"
                    Dim md As New MergeDocuments(HostApplication, HostFramework)
                    MergeDocuments.TemplateOpenWithVerb(HostApplication, sFileName, HostApplication.ApplicationState.CurrentContact, "Contacts", PreferencesPrint)
                Case ".ADT"
                    Dim md As New MergeDocuments(HostApplication, HostFramework)
                    MergeDocuments.DocumentOpenWithWord(sFileName)
                ' HTM and every unmatched extension are handed to the shell, which opens them with
                ' their associated program.
                Case ".HTM"
                    System.Diagnostics.Process.Start(sFileName)
                Case Else
                    System.Diagnostics.Process.Start(sFileName)
            End Select
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "EditTemplate")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected template to a file chosen by the user, then registers the copy through
    ''' AddTemplate.
    ''' </summary>
    Private Sub btnDuplicate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDuplicate.Click
        Dim sFilePath As String
        Dim sFilename As String
        Dim sFileFolder As String
        Try
            If Me.ListView1.SelectedItems.Count <> 0 Then

                ' The path is upper-cased here, so the derived file name, folder and extension are
                ' upper case as well.
                sFilePath = Me.ListView1.SelectedItems(0).SubItems(1).Text.ToUpper
                'Return only the file name.
                sFilename = sFilePath.Substring(sFilePath.LastIndexOf("\") + 1)
                sFileFolder = sFilePath.Substring(0, sFilePath.LastIndexOf("\") + 1)
                Dim saveFileDialog1 As New SaveFileDialog()
                If sFilePath.ToUpper.EndsWith(".TPL") Then
                    saveFileDialog1.Filter = "ACT Template (*.TPL)|*.TPL"
                Else
                    ' The filter is built from the source extension; a source ending ".RTF" gives
                    ' "Template (*.RTF)|*.RTF".
                    saveFileDialog1.Filter = "Template (*" & System.IO.Path.GetExtension(sFilePath) & ")|*" & System.IO.Path.GetExtension(sFilePath)
                End If
                saveFileDialog1.InitialDirectory = sFileFolder
                saveFileDialog1.FilterIndex = 1
                saveFileDialog1.RestoreDirectory = True
                If saveFileDialog1.ShowDialog(HostApplication) = DialogResult.OK Then
                    ' Overwrites any existing target. If the target is already in the table,
                    ' AddTemplate only shows its message.
                    System.IO.File.Copy(sFilePath, saveFileDialog1.FileName, True)
                    AddTemplate(saveFileDialog1.FileName)
                    saveFileDialog1.InitialDirectory = saveFileDialog1.FileName.Substring(0, saveFileDialog1.FileName.LastIndexOf("\")) & "\"
                End If
            Else
                MessageBox.Show("Please select a template from the list to duplicate.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDuplicate_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new template file at a user-chosen path, registers it and opens it for editing.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim saveFileDialog1 As New SaveFileDialog()
        Dim sWordProcessor As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
        ' With the host processor a .TPL is created from a blank template; otherwise only a .DOC
        ' path is offered and no file is created here.
        If sWordProcessor = "ACT! Word Processor" Or sWordProcessor = "ACT" Then
            saveFileDialog1.Filter = "ACT Template (*.TPL)|*.TPL"
        Else
            saveFileDialog1.Filter = "Word Template (*.DOC)|*.DOC"
        End If
        saveFileDialog1.InitialDirectory = System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex Computing\EmailTemplates"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.RestoreDirectory = True
        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim md As New MergeDocuments(HostApplication, HostFramework)
            If sWordProcessor = "ACT! Word Processor" Or sWordProcessor = "ACT" Then
                ' Two path spellings of the blank template are tried in turn; if neither exists, a
                ' message names the last one tried and nothing is created.
                Dim sTempFile As String = System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex Computing\\BlankTemplates\_Blank.TPL"
                If System.IO.File.Exists(sTempFile) = False Then
                    sTempFile = System.Windows.Forms.Application.StartupPath + "\\Plugins\Gallanex Computing\BlankTemplates\_BLANK.TPL"
                End If
                If System.IO.File.Exists(sTempFile) = False Then
                    MessageBox.Show("File is missing: " + sTempFile, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                System.IO.File.Copy(sTempFile, saveFileDialog1.FileName, True)
                'We need to see if it has copied over and that means the entry exists
                If System.IO.File.Exists(saveFileDialog1.FileName) Then
                    AddTemplate(saveFileDialog1.FileName)
                    MergeDocuments.TemplateOpenWithVerb(HostApplication, saveFileDialog1.FileName, HostApplication.ApplicationState.CurrentContact, "Contacts", PreferencesPrint)
                End If
            Else
                ' In this branch the file is registered and opened only if it already existed at
                ' the chosen path.
                If System.IO.File.Exists(saveFileDialog1.FileName) Then
                    AddTemplate(saveFileDialog1.FileName)
                    MergeDocuments.DocumentOpenWithWord(saveFileDialog1.FileName)
                End If
            End If
            ' Closes the merge engine's progress bar whichever branch ran.
            md.ProgressBarClose()
            md = Nothing
            saveFileDialog1.InitialDirectory = saveFileDialog1.FileName.Substring(0, saveFileDialog1.FileName.LastIndexOf("\")) & "\"
        End If
    End Sub

#End Region

End Class
