' Keeps a list of email template files held in the EmailTemplates table of
' ImpactforACT.oDSEmailTemplates, shows them in a list view with shell icons, and lets the user
' add, duplicate, create, remove and open them. Every change goes through AddTemplate or the
' remove handler. These edit the table, save it with PreferencesDataSet.SaveXMLTemplates under the
' "EMAILS" name, and then call PopulateListView to rebuild the list from the table. Which rows are
' shown, which file filters are offered and which opener is used all depend on the
' General/DefaultWordProcessor user preference, which is read again at each use. The list view's
' second column holds the full path, and the edit, remove and duplicate handlers read it back to
' find the file or the table row.
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.Framework

Public Class frmEmailTemplates
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Host application, used as the owner window for dialogs and as the source of the current
    ''' contact when a template is opened.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Public Shared sFolderPath As String = String.Empty

    ''' <summary>
    ''' Mirrors the shell's file-info structure; the two strings are marshalled in place as fixed
    ''' 260- and 80-character buffers, so Marshal.SizeOf gives the byte count passed as cbFileInfo.
    ''' </summary>
    Private Structure SHFILEINFO
        Dim hIcon As IntPtr
        Dim iIcon As Integer
        Dim dwAttributes As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=260)> Dim szDisplayName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=80)> Dim szTypeName As String
    End Structure
    ''' <summary>
    ''' SHGFI_ICON asks the shell to return an icon handle in hIcon, and SHGFI_SMALLICON selects the
    ''' small size; the large flag is zero, so leaving out the small flag gives the large icon.
    ''' </summary>
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0

    ''' <summary>
    ''' Fills psfi for the given path; the caller owns any hIcon it returns and must release it with
    ''' DestroyIcon.
    ''' </summary>
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    Private Declare Auto Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean
    Public Declare Function ExtractIcon Lib "shell32.dll" _
        Alias "ExtractIconA" (ByVal hInst As Integer, _
        ByVal lpszExeFileName As String, ByVal nIconIndex As Integer) As Integer
    ''' <summary>
    ''' Number of items shown by the last PopulateListView, reset to zero at the start of each
    ''' rebuild.
    ''' </summary>
    Private nIndex As Integer = 0
    ''' <summary>
    ''' The host objects are stored before PopulateListView because its row filter reads
    ''' HostFramework preferences; if the order were reversed that read would fail, PopulateListView
    ''' would log it, and the list would stay empty.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        PopulateListView()

    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch: it clears the images and items, then walks every table row,
    ''' fetches an icon when the file exists, and lists the row only when the filter below leaves
    ''' bFileExists False. An icon is added to ImageList1 only for a listed row, so that row's image
    ''' index is Count - 1; a listed row without an icon gets -1.
    ''' </summary>
    Private Sub PopulateListView()

        Dim sCaption As String
        Dim myHWND As IntPtr
        Dim myFileInfo As SHFILEINFO
        Dim OpenFileDialog1 As OpenFileDialog
        Try
            myFileInfo = New SHFILEINFO()
            OpenFileDialog1 = New OpenFileDialog()

            OpenFileDialog1.InitialDirectory = "c:\"
            OpenFileDialog1.Filter = "All files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True

            ' Prefills the buffers with 260 and 80 null characters so their lengths match the
            ' fixed sizes declared on the structure.
            myFileInfo.szDisplayName = New String(Convert.ToChar(0), 260)
            myFileInfo.szTypeName = New String(Convert.ToChar(0), 80)
            ImageList1.Images.Clear()
            ListView1.Items.Clear()
            nIndex = 0

            Dim bFileExists As Boolean

            ' Each row needs EmailTemplateLocation, EmailTemplateType and EmailTemplateTitle; a
            ' null location makes CStr throw, and the outer catch then logs it and stops with only
            ' the rows added so far listed.
            For Each TemplateDataRow As DataRow In ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows
                Dim sFileName As String = CStr(TemplateDataRow.Item("EmailTemplateLocation"))
                Dim myIcon As Drawing.Icon = Nothing
                ' Icons are fetched only for files that exist; a missing file can still be listed,
                ' just without an icon.
                If File.Exists(sFileName) Then
                    myHWND = SHGetFileInfo(sFileName, 0, myFileInfo, Marshal.SizeOf(myFileInfo), SHGFI_ICON Or SHGFI_SMALLICON)
                    Try
                        ' The icon is cloned so the list keeps its own copy, independent of the
                        ' shell handle that is destroyed just below.
                        Dim tmpIcon As Drawing.Icon = Drawing.Icon.FromHandle(myFileInfo.hIcon)
                        myIcon = DirectCast(tmpIcon.Clone(), Drawing.Icon)
                        tmpIcon.Dispose()
                    Catch ex As Exception
                        LogError.Write(ex, "myIcon")
                    End Try
                    ' The handle is released and zeroed on each pass because myFileInfo is reused;
                    ' if the shell returns no icon for a later file, FromHandle on a zero handle
                    ' throws, the error is logged, and myIcon stays Nothing.
                    If myFileInfo.hIcon <> IntPtr.Zero Then
                        DestroyIcon(myFileInfo.hIcon)
                        myFileInfo.hIcon = IntPtr.Zero
                    End If
                Else
                End If

                bFileExists = True
                ' Under the host's own word processor setting, TPL and HTM rows set bFileExists
                ' False and so are listed. Under any other setting, only non-TPL rows are listed.
                ' For example, a row typed "rtf" under another processor becomes "RTF", which is
                ' not "TPL", so the flag is False and the row is shown. The ToUpper calls make the
                ' type match case-insensitive.
                Select Case HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                    Case "ACT! Word Processor", "ACT"
                        If TemplateDataRow.Item("EmailTemplateType").ToString.ToUpper = "TPL" _
                            Or TemplateDataRow.Item("EmailTemplateType").ToString.ToUpper = "HTM" Then
                            bFileExists = False
                        Else
                            bFileExists = True
                        End If
                    Case Else
                        If TemplateDataRow.Item("EmailTemplateType").ToString.ToUpper = "TPL" Then
                            bFileExists = True
                        Else
                            bFileExists = False
                        End If
                End Select

                If Not bFileExists Then
                    If Not myIcon Is Nothing Then ImageList1.Images.Add(myIcon)
                    ' The column order is title, full path, type; the other handlers depend on
                    ' SubItems(1) being the path.
                    Dim myItems(3) As String
                    myItems(0) = CStr(TemplateDataRow.Item("EmailTemplateTitle"))
                    myItems(1) = CStr(TemplateDataRow.Item("EmailTemplateLocation"))
                    myItems(2) = CStr(TemplateDataRow.Item("EmailTemplateType"))

                    Dim myLVI As ListViewItem = New ListViewItem(myItems, If(myIcon Is Nothing, -1, ImageList1.Images.Count - 1))
                    ListView1.Items.Add(myLVI)
                    ' Counts listed rows only.
                    nIndex = nIndex + 1
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateListView")
        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        ' Only the first selected item is edited; with nothing selected the click does nothing.
        If ListView1.SelectedItems.Count > 0 Then
            EditTemplate(ListView1.SelectedItems(0).SubItems(1).Text)
        End If

    End Sub

    ''' <summary>
    ''' Uses the form's OpenFileDialog1 field, so the folder chosen last time is kept between
    ''' clicks. The first time, it falls back to the templates folder under the workgroup path.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        'Add new template BY SELECTING AN EXISTING ONE
        Try

            If OpenFileDialog1.InitialDirectory = String.Empty Then OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            OpenFileDialog1.FileName = Nothing

            Select Case HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                Case "ACT! Word Processor", "ACT"
                    OpenFileDialog1.DefaultExt = "TPL"
                    OpenFileDialog1.Filter = "ACT! Template (*.TPL)|*.tpl|Web Document (*.htm, *html)|*.htm"
                Case Else
                    OpenFileDialog1.DefaultExt = "tpl"
                    OpenFileDialog1.Filter = "Word Document (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End Select

            OpenFileDialog1.Title = "Select email template"

            If OpenFileDialog1.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                AddTemplate(OpenFileDialog1.FileName)
                ' Remembers the chosen file's folder with a trailing backslash; for example,
                ' C:\T\a.tpl gives "C:\T\".
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) & "\"
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row for a file path unless the same location is already in the table, then saves and
    ''' rebuilds the list. The title is the text after the last backslash and the type is the
    ''' upper-cased text after the last dot; for example, C:\T\Welcome.htm gives the title
    ''' "Welcome.htm" and the type "HTM". A name with no dot makes LastIndexOf return -1, so the
    ''' type becomes the whole path in upper case.
    ''' </summary>
    Private Sub AddTemplate(ByVal sFileNameAndPath As String)
        Dim bExists As Boolean = False
        For Each TemplateDataRow As DataRow In ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows
            ' The loop does not stop early; any matching row sets the flag.
            If TemplateDataRow.Item("EmailTemplateLocation") = sFileNameAndPath Then bExists = True
        Next

        If bExists Then
            MessageBox.Show("That template is in the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If


        Dim NewTemplateDataRow As DataRow
        NewTemplateDataRow = ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").NewRow()
        NewTemplateDataRow.Item("Guid") = System.Guid.NewGuid
        NewTemplateDataRow.Item("EmailTemplateTitle") = sFileNameAndPath.Substring(sFileNameAndPath.LastIndexOf("\") + 1)
        NewTemplateDataRow.Item("EmailTemplateLocation") = sFileNameAndPath
        NewTemplateDataRow.Item("EmailTemplateType") = sFileNameAndPath.Substring(sFileNameAndPath.LastIndexOf(".") + 1).ToUpper

        ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows.Add(NewTemplateDataRow)
        ' The table is saved before the rebuild so the stored templates match what the list shows.
        PreferencesDataSet.SaveXMLTemplates(ImpactforACT.oDSEmailTemplates, PreferencesDataSet.GetXMLTemplatesName("EMAILS"))

        PopulateListView()
    End Sub

    ''' <summary>
    ''' Needs exactly one selection and asks for confirmation with No as the default. It then
    ''' deletes the first row whose trimmed location equals the trimmed path in the list, saves, and
    ''' rebuilds.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        'Remove the selected template from the list
        Try
            If ListView1.SelectedItems.Count = 1 Then
                Dim sTemplateTitle As String = ListView1.SelectedItems(0).SubItems(0).Text
                If MessageBox.Show("Remove template named: '" & sTemplateTitle & "' from this list?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    For Each TemplateDataRow As DataRow In ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows
                        If TemplateDataRow.Item("EmailTemplateLocation").ToString.Trim = ListView1.SelectedItems(0).SubItems(1).Text.ToString.Trim Then
                            ' Leaving the loop right after Delete keeps the enumeration from going
                            ' on over a collection Delete may have changed; a row added since the
                            ' last AcceptChanges is removed outright rather than marked.
                            TemplateDataRow.Delete()
                            Exit For
                        End If
                    Next
                    PreferencesDataSet.SaveXMLTemplates(ImpactforACT.oDSEmailTemplates, PreferencesDataSet.GetXMLTemplatesName("EMAILS"))
                    PopulateListView()
                End If
            Else
                MessageBox.Show("Please select a template form the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnRemove_Click")
        End Try
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        'Edit the selected template
        EditTemplate(ListView1.SelectedItems(0).SubItems(1).Text)
    End Sub

    ''' <summary>
    ''' Chooses an opener by the upper-cased extension, including its dot; for example, C:\T\a.tpl
    ''' gives ".TPL". A path with no dot makes Substring(-1) throw, which the catch logs.
    ''' </summary>
    Private Sub EditTemplate(ByVal sFileName As String)
        'Edit the selected template
        Try
            Dim sExten As String = sFileName.Substring(sFileName.LastIndexOf(".")).ToUpper
            Select Case sExten
                Case ".TPL"
                    Dim myMergeDoc As MergeDocuments = New MergeDocuments(HostFramework)
                    ' we need to open the ACT! Template because of it's reliance on an instance of ACT!
                    MergeDocuments.TemplateOpenWithVerb(sFileName, HostApplication.ApplicationState.CurrentContact, "Contacts")
                Case ".ADT"
                    'Open Word application
                    Dim myMergeDoc As MergeDocuments = New MergeDocuments(HostFramework)
                    MergeDocuments.DocumentOpenWithWord(sFileName)
                Case ".HTM"
                    ' HTM files and any other extension are handed to the shell's default handler
                    ' for that file type.
                    System.Diagnostics.Process.Start(sFileName)
                Case Else
                    System.Diagnostics.Process.Start(sFileName)
                    'Use this for non word documents
            End Select

        Catch ex As Exception
            LogError.Write(ex, "EditTemplate")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected file to a path the user picks, overwriting any file there, then adds the
    ''' copy through AddTemplate. If the target path is already listed, AddTemplate shows its
    ''' message and adds no row, but the copy has still been made.
    ''' </summary>
    Private Sub btnDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuplicate.Click
        'Duplicate the selected template
        Try
            If ListView1.SelectedItems.Count <> 0 Then
                ' The path is upper-cased first, so the folder, name and extension all come from
                ' the upper-case text. For example, C:\T\Welcome.rtf gives the folder "C:\T\" and
                ' the filter "Template (*.RTF)|*.RTF".
                Dim sSourceFile As String = ListView1.SelectedItems(0).SubItems(1).Text.ToUpper
                Dim sTemplateTitle As String = sSourceFile.Substring(sSourceFile.LastIndexOf("\") + 1)
                Dim sPath As String = sSourceFile.Substring(0, sSourceFile.LastIndexOf("\") + 1)
                Dim SaveFileDialog1 As SaveFileDialog = New SaveFileDialog()

                ' A TPL is duplicated as TPL. Any other type keeps its own extension.
                If sSourceFile.ToUpper.EndsWith(".TPL") Then
                    SaveFileDialog1.Filter = "ACT Template (*.TPL)|*.TPL"
                Else
                    SaveFileDialog1.Filter = "Template (*" & System.IO.Path.GetExtension(sSourceFile) & ")|*" & System.IO.Path.GetExtension(sSourceFile)
                End If

                SaveFileDialog1.InitialDirectory = sPath
                SaveFileDialog1.FilterIndex = 1
                SaveFileDialog1.RestoreDirectory = True

                If SaveFileDialog1.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                    File.Copy(sSourceFile, SaveFileDialog1.FileName, True)

                    AddTemplate(SaveFileDialog1.FileName)
                    SaveFileDialog1.InitialDirectory = SaveFileDialog1.FileName.Substring(0, SaveFileDialog1.FileName.LastIndexOf("\")) & "\"
                End If
            Else
                MessageBox.Show("Please select a template from the list to duplicate.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnDuplicate_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new template at a path the user picks. Under the host's own word processor, a
    ''' blank TPL is copied there, added to the list and opened for editing. Under any other
    ''' setting, the chosen file is added and opened only if it already exists; nothing here creates
    ''' it.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim SaveFileDialog1 As SaveFileDialog = New SaveFileDialog()
        Dim sWordProcessor As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

        Select Case sWordProcessor
            Case "ACT! Word Processor", "ACT"
                SaveFileDialog1.Filter = "ACT Template (*.TPL)|*.TPL"
            Case Else
                SaveFileDialog1.Filter = "Word Template (*.DOC)|*.DOC"
        End Select

        SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\\Gallanex.Templates\Email Templates"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim myMergeDoc As MergeDocuments = New MergeDocuments(HostFramework)
            Select Case sWordProcessor
                Case "ACT! Word Processor", "ACT"
                    'purpose of this is to choose a blank ACT! Template instead of a blank Word Document
                    Dim sBlankTemplate As String
                    ' The blank template is looked for first under the user's documents folder,
                    ' then under the plugins folder beside the running application; if neither
                    ' exists, the user is told and nothing is created.
                    sBlankTemplate = (Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + ("\Gallanex Impact V4\\Gallanex.Templates\BlankTemplates\_Blank.TPL"))

                    If IO.File.Exists(sBlankTemplate) = False Then
                        sBlankTemplate = (Application.StartupPath & "\Plugins\Gallanex Computing\\BlankTemplates\_BLANK.TPL")
                    End If

                    If IO.File.Exists(sBlankTemplate) = False Then
                        MessageBox.Show(("File is missing: " & sBlankTemplate), "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    File.Copy(sBlankTemplate, SaveFileDialog1.FileName, True)
                    If IO.File.Exists(SaveFileDialog1.FileName) Then
                        'Add the template to the list!
                        AddTemplate(SaveFileDialog1.FileName)
                        'Edit (New) Template Now
                        MergeDocuments.TemplateOpenWithVerb(SaveFileDialog1.FileName, HostApplication.ApplicationState.CurrentContact, "Contacts")
                    End If
                Case Else
                    If IO.File.Exists(SaveFileDialog1.FileName) Then
                        AddTemplate(SaveFileDialog1.FileName)
                        MergeDocuments.DocumentOpenWithWord(SaveFileDialog1.FileName)
                    End If
            End Select
            ' The progress bar is closed after either branch; it is not reached when the blank
            ' template is missing, because that case exits early.
            myMergeDoc.ProgressBarClose()

            myMergeDoc = Nothing
            SaveFileDialog1.InitialDirectory = SaveFileDialog1.FileName.Substring(0, SaveFileDialog1.FileName.LastIndexOf("\")) & "\"
        End If
    End Sub

End Class
