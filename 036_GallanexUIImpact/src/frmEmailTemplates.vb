' A form that lists the email templates held in the "EmailTemplates" table of the shared
' ImpactforACT.oDSEmailTemplates DataSet, showing each one with its small shell icon and filtering
' the rows by the user's default word processor preference. The Add, Duplicate and New handlers
' feed a file path into AddTemplate, and Remove deletes a row. Each of these saves the table
' through PreferencesDataSet.SaveXMLTemplates under the "EMAILS" name and then rebuilds the list
' with PopulateListView. In every list item, subitem 0 holds the title, 1 the full path and 2 the
' type, and the handlers read the path from subitem 1. The constructor must store HostFramework
' before calling PopulateListView, because the filter reads preferences from it.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Runtime.InteropServices
Imports Act.UI
Imports Act.Framework
Imports Act.Shared
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports System.Environment
Partial Public Class frmEmailTemplates

    Public Shared sFolderPath As String = String.Empty

    ''' <summary>
    ''' Used as the owner of the file dialogs and as the source of the current contact passed to
    ''' template merges.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Supplies the word processor preference, the workgroup path for the Add dialog and the
    ''' MergeDocuments engine.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        MyBase.New()
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        ' Runs after both host fields are set, because PopulateListView reads HostFramework
        ' preferences.
        PopulateListView()
    End Sub

    ''' <summary>
    ''' Managed layout for the structure that SHGetFileInfo fills; the two strings are marshalled as
    ''' fixed inline character buffers of 260 and 80 characters.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr ' : icon
        Public iIcon As Integer ' : iIcon
        Public dwAttributes As Integer ' : SFGAO_ flags
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
            Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
            Public szTypeName As String
    End Structure
    ''' <summary>
    ''' Auto selects the ANSI or Unicode entry point to match the string marshalling. With
    ''' SHGFI_ICON Or SHGFI_SMALLICON (&amp;H101) the call places a small icon handle in hIcon, and
    ''' the caller must later free that handle with DestroyIcon.
    ''' </summary>
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean
    ''' <summary>
    ''' Position that the next icon added to ImageList1 will take; reset to 0 on every repopulation.
    ''' </summary>
    Private nIndex As Integer = 0
    Declare Function ExtractIcon Lib "shell32.dll" Alias "ExtractIconA" (ByVal hInst As Int32, ByVal lpszExeFileName As String, ByVal nIconIndex As Int32) As Int32

    Private Sub PopulateListView()
        Dim sFileName As String
        Dim retval As IntPtr
        Dim tlp As ListViewItem
        Dim myIcon As System.Drawing.Icon
        Dim openFD As New OpenFileDialog
        Dim dr As DataRow
        Dim bExit As Boolean
        Dim shinfo As New SHFILEINFO

        Try
            With openFD
                .InitialDirectory = "c:\"
                .Filter = "All files (*.*)|*.*"
                .FilterIndex = 2
                .RestoreDirectory = True
            End With
            'Create it with blank names (less than 260 chars as otherwise get memory corruption)
            shinfo.szDisplayName = New String(Chr(0), 260)
            shinfo.szTypeName = New String(Chr(0), 80)

            ' Clearing both collections and zeroing nIndex together keeps each stored image index
            ' equal to that icon's position in ImageList1.
            ImageList1.Images.Clear()
            ListView1.Items.Clear()
            nIndex = 0

            'For each row
            For Each dr In ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows
                'Get filename and path
                sFileName = dr("EmailTemplateLocation")

                'If file exists
                myIcon = Nothing
                ' When the file is missing, myIcon stays Nothing, but the row can still be listed
                ' without an image.
                If IO.File.Exists(sFileName) Then
                    'Return a pointer to the icon for this file
                    retval = Gallanex.UI.Impact.frmEmailTemplates.SHGetFileInfo(sFileName, 0, shinfo, System.Runtime.InteropServices.Marshal.SizeOf(shinfo), Gallanex.UI.Impact.frmEmailTemplates.SHGFI_ICON Or Gallanex.UI.Impact.frmEmailTemplates.SHGFI_SMALLICON)

                    Try

                        ' If SHGetFileInfo returned no handle, FromHandle fails; the error is
                        ' logged and the row stays icon-less.
                        Dim hIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(shinfo.hIcon)
                        ' The clone keeps myIcon usable after the native handle is destroyed a few
                        ' lines below.
                        myIcon = CType(hIcon.Clone(), System.Drawing.Icon)
                    Catch ex As Exception
                        Gallanex.Common.Utilities.LogError.Write(ex, "myIcon")
                    End Try
                    ' shinfo is reused for every row, so the handle is zeroed after DestroyIcon so
                    ' that a stale handle is never reused or freed twice.
                    If Not shinfo.hIcon.Equals(IntPtr.Zero) Then
                        DestroyIcon(shinfo.hIcon)
                        shinfo.hIcon = IntPtr.Zero
                    End If
                End If

                ' Rows shown by type: with the ACT word processor only TPL and HTM are shown; with
                ' any other processor every type except TPL is shown. The type is upper-cased
                ' first, so "rtf" is hidden under ACT and shown otherwise, and "tpl" is hidden
                ' under any other processor.
                bExit = True
                Dim sWP As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                If sWP = "ACT! Word Processor" Or sWP = "ACT" Then
                    If dr("EmailTemplateType").ToString.ToUpper = "TPL" Or dr("EmailTemplateType").ToString.ToUpper = "HTM" Then
                        bExit = False
                    Else
                        bExit = True
                    End If
                Else
                    If dr("EmailTemplateType").ToString.ToUpper = "TPL" Then
                        bExit = True
                    Else
                        bExit = False
                    End If
                End If

                If bExit = False Then
                    ' -1 means no image, used when the row's file is missing or its icon could not
                    ' be obtained.
                    Dim iImage As Integer = -1
                    If myIcon IsNot Nothing Then
                        ImageList1.Images.Add(myIcon)
                        iImage = nIndex
                        nIndex = nIndex + 1
                    End If

                    'Put result in the list
                    Dim sTemp(3) As String
                    sTemp(0) = dr("EmailTemplateTitle")
                    sTemp(1) = dr("EmailTemplateLocation")
                    sTemp(2) = dr("EmailTemplateType")

                    ' iImage is the item's image index in ImageList1, or -1 when no icon was
                    ' added; nIndex counts only the images added for rows that pass the filter.
                    tlp = New ListViewItem(sTemp, iImage)

                    ListView1.Items.Add(tlp)
                End If

            Next dr
        Catch ex As Exception
            ' On an error, the list keeps whatever rows were added before the failure.
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateListView")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the first selected template by its path from subitem 1; does nothing when nothing is
    ''' selected.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If ListView1.SelectedItems.Count > 0 Then
            EditTemplate(ListView1.SelectedItems(0).SubItems(1).Text)
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' The workgroup templates folder is used only the first time; afterwards the dialog
            ' reopens in the folder of the last file picked.
            If OpenFileDialog1.InitialDirectory = String.Empty Then
                OpenFileDialog1.InitialDirectory = Me.HostFramework.SupplementalFileManager.Workgroup.Path + "\templates\"
            End If
            OpenFileDialog1.FileName = Nothing

            Dim sWP As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

            ' The offered file types follow the same word processor preference that filters the
            ' list.
            If sWP = "ACT! Word Processor" Or sWP = "ACT" Then
                OpenFileDialog1.DefaultExt = "TPL"
                OpenFileDialog1.Filter = "ACT! Template (*.TPL)|*.tpl|Web Document (*.htm, *html)|*.htm"
            Else
                OpenFileDialog1.DefaultExt = "tpl"
                OpenFileDialog1.Filter = "Word Document (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End If
            OpenFileDialog1.Title = "Select email template"

            If OpenFileDialog1.ShowDialog(HostApplication) = DialogResult.OK Then
                AddTemplate(OpenFileDialog1.FileName)
                ' Keeps everything up to and including the last backslash, so "C:\T\a.tpl" gives
                ' "C:\T\".
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) + "\"
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row for the path unless a row with an equal EmailTemplateLocation exists, then
    ''' persists and redraws. The title is the text after the last backslash and the type is the
    ''' text after the last dot, upper-cased. For example, "C:\T\Welcome.htm" gives the title
    ''' "Welcome.htm" and the type "HTM". With no dot, LastIndexOf returns -1, so the whole path
    ''' becomes the type.
    ''' </summary>
    Private Sub AddTemplate(ByVal sFileNameAndPath As String)
        Dim dr As DataRow
        Dim newTemplate As DataRow
        Dim bInTheList As Boolean = False

        ' The loop does not stop at a match; it only sets the flag.
        For Each dr In ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows
            If dr("EmailTemplateLocation") = sFileNameAndPath Then
                bInTheList = True
            End If
        Next

        If bInTheList Then
            MessageBox.Show("That template is in the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else

            newTemplate = ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").NewRow
            ' Each new row gets a fresh Guid value.
            newTemplate.Item("Guid") = System.Guid.NewGuid 'Also add guid
            newTemplate.Item("EmailTemplateTitle") = sFileNameAndPath.Substring(sFileNameAndPath.LastIndexOf("\") + 1)
            newTemplate.Item("EmailTemplateLocation") = sFileNameAndPath
            newTemplate.Item("EmailTemplateType") = sFileNameAndPath.Substring(sFileNameAndPath.LastIndexOf(".") + 1).ToUpper

            ' The row is saved to the preferences XML before the list is rebuilt, so the stored
            ' file and the view stay in step.
            ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows.Add(newTemplate)
            PreferencesDataSet.SaveXMLTemplates(ImpactforACT.oDSEmailTemplates, PreferencesDataSet.GetXMLTemplatesName("EMAILS"))
            PopulateListView()
        End If
    End Sub

    ''' <summary>
    ''' Needs exactly one selected item. The confirmation defaults to No, and on Yes the first row
    ''' whose trimmed path equals the item's trimmed path is deleted, the table is saved, and the
    ''' list is rebuilt.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Try
            If ListView1.SelectedItems.Count = 1 Then

                Dim sFileName As String = ListView1.SelectedItems(0).SubItems(0).Text
                If MessageBox.Show("Remove template named: '" & sFileName & "' from this list?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    'Delete row
                    For Each ro As DataRow In ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Rows
                        If ro("EmailTemplateLocation").ToString.Trim = ListView1.SelectedItems(0).SubItems(1).Text.ToString.Trim Then
                            ' Leaving the loop right after Delete stops the enumeration from going
                            ' on over a row collection that Delete may have changed.
                            ro.Delete()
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
            Gallanex.Common.Utilities.LogError.Write(ex, "btnRemove_Click")
        End Try
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Uses the same path column as the Edit button.
        EditTemplate(ListView1.SelectedItems(0).SubItems(1).Text)
    End Sub

    ''' <summary>
    ''' Chooses how to open a template from the text after its last dot, upper-cased. TPL goes to
    ''' MergeDocuments with the current contact and the "Contacts" entity, ADT opens in Word, and
    ''' any other type is passed to Process.Start to open with its associated program. A name with
    ''' no dot makes Substring(-1) throw, and that error is logged.
    ''' </summary>
    Private Sub EditTemplate(ByVal sFileName As String)
        Dim sFileType As String
        Try
            sFileType = sFileName.Substring(sFileName.LastIndexOf(".")).ToUpper
            Select Case sFileType
                Case ".TPL"
                    Dim htmlmerge As New Gallanex.Common.DocEngine.MergeDocuments(Me.HostFramework)
                    Gallanex.Common.DocEngine.MergeDocuments.TemplateOpenWithVerb(sFileName, Me.HostApplication.ApplicationState.CurrentContact, "Contacts")
                Case ".ADT"
                    Dim htmlmerge As New Gallanex.Common.DocEngine.MergeDocuments(Me.HostFramework)
                    Gallanex.Common.DocEngine.MergeDocuments.DocumentOpenWithWord(sFileName)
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
    ''' Copies the selected template to a path the user picks, overwriting any file already there,
    ''' and then registers the copy through AddTemplate.
    ''' </summary>
    Private Sub btnDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuplicate.Click
        Try
            If ListView1.SelectedItems.Count <> 0 Then

                ' The path is upper-cased here, so the copy source and the directory passed to the
                ' dialog come from the upper-cased text. For example, "C:\T\Offer.adt" gives
                ' "C:\T\" as sPath.
                Dim sFN As String = ListView1.SelectedItems(0).SubItems(1).Text.ToUpper
                Dim sFileName As String = sFN.Substring(sFN.LastIndexOf("\") + 1)
                Dim sPath As String = sFN.Substring(0, sFN.LastIndexOf("\") + 1)

                Dim saveFileDialog As New SaveFileDialog()
                ' A TPL source is saved as TPL; any other type keeps its own extension.
                If sFN.ToUpper.EndsWith(".TPL") Then
                    saveFileDialog.Filter = "ACT Template (*.TPL)|*.TPL"
                Else
                    ' GetExtension returns the extension with its dot, so an ".ADT" source gives
                    ' the filter "Template (*.ADT)|*.ADT".
                    saveFileDialog.Filter = "Template (*" & System.IO.Path.GetExtension(sFN) & ")|*" & System.IO.Path.GetExtension(sFN)
                End If
                saveFileDialog.InitialDirectory = sPath
                saveFileDialog.FilterIndex = 1
                saveFileDialog.RestoreDirectory = True

                If saveFileDialog.ShowDialog(HostApplication) = DialogResult.OK Then
                    IO.File.Copy(sFN, saveFileDialog.FileName, True)

                    ' If the chosen target is already in the list, AddTemplate shows its message
                    ' and no row is added, but the file copy has already happened.
                    AddTemplate(saveFileDialog.FileName)

                    saveFileDialog.InitialDirectory = saveFileDialog.FileName.Substring(0, saveFileDialog.FileName.LastIndexOf("\")) + "\"
                End If
            Else
                MessageBox.Show("Please select a template from the list to duplicate.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDuplicate_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new template whose kind depends on the word processor preference, then registers
    ''' it and opens it for editing.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim sBlankFileName As String
        Dim saveFileDialog As New SaveFileDialog()

        Dim sWP As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

        If sWP = "ACT! Word Processor" Or sWP = "ACT" Then
            saveFileDialog.Filter = "ACT Template (*.TPL)|*.TPL"
        Else
            saveFileDialog.Filter = "Word Template (*.DOC)|*.DOC"
        End If

        ' The dialog starts in the Email Templates folder under the user's Documents.
        saveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Templates\Email Templates"

        saveFileDialog.FilterIndex = 1
        saveFileDialog.RestoreDirectory = True

        If saveFileDialog.ShowDialog() = DialogResult.OK Then
            Dim htmlmerge As New Gallanex.Common.DocEngine.MergeDocuments(Me.HostFramework)

            If sWP = "ACT! Word Processor" Or sWP = "ACT" Then
                ' The blank TPL is looked for first under Documents and then under the
                ' application's plugin folder; if neither exists, a warning is shown and nothing
                ' is created.
                sBlankFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Templates\BlankTemplates\_Blank.TPL"
                If IO.File.Exists(sBlankFileName) = False Then
                    sBlankFileName = Application.StartupPath & "\Plugins\Gallanex Computing\\BlankTemplates\_BLANK.TPL"
                End If

                If IO.File.Exists(sBlankFileName) = False Then
                    MessageBox.Show("File is missing: " & sBlankFileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' The blank is copied over the chosen name, replacing any existing file, and is
                ' registered and opened only if the copy now exists.
                IO.File.Copy(sBlankFileName, saveFileDialog.FileName, True)
                If IO.File.Exists(saveFileDialog.FileName) = True Then
                    AddTemplate(saveFileDialog.FileName)
                    Gallanex.Common.DocEngine.MergeDocuments.TemplateOpenWithVerb(saveFileDialog.FileName, Me.HostApplication.ApplicationState.CurrentContact, "Contacts")
                End If
            Else
                ' On the Word path nothing is copied, so the chosen file is added and opened only
                ' if it already exists.
                If IO.File.Exists(saveFileDialog.FileName) = True Then
                    AddTemplate(saveFileDialog.FileName)
                    Gallanex.Common.DocEngine.MergeDocuments.DocumentOpenWithWord(saveFileDialog.FileName)
                End If
            End If

            ' Runs after either branch, closing any progress bar that the MergeDocuments instance
            ' shows.
            htmlmerge.ProgressBarClose()
            htmlmerge = Nothing

            saveFileDialog.InitialDirectory = saveFileDialog.FileName.Substring(0, saveFileDialog.FileName.LastIndexOf("\")) + "\"
        End If
    End Sub


End Class
