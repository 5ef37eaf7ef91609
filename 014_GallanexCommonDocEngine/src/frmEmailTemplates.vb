' Shows a list of email templates held in a DataTable handed in by the caller and lets the user
' add, edit and remove entries. The constructor keeps a reference to that table, and Load calls
' PopulateListView, which rebuilds the list and its image list from the table's rows. Add and
' Remove change the same table, call DocEngine.Preferences.SaveXMLTemplatesALL, and then
' repopulate the list so it matches the table. Edit reads the location column of the selected item
' and opens that file. Each handler logs exceptions through LogError.Write instead of raising
' them.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.IO
Imports Gallanex.Common.Utilities

Partial Public Class frmEmailTemplates

#Region "Declarations"
#End Region
    Public Enum ACTObjectType
        Activity
        Opportunity
    End Enum
    ''' <summary>
    ''' ANSI entry point of the shell icon extractor, which takes an instance handle, a file name
    ''' and an icon index and returns an icon handle as an Integer.
    ''' </summary>
    Public Declare Function ExtractIcon Lib "shell32.dll" Alias "ExtractIconA" (ByVal hInst As Integer, ByVal lpszExeFileName As String, ByVal nIconIndex As Integer) As Integer


    ''' <summary>
    ''' Flags for SHGetFileInfo: SHGFI_ICON asks for an icon handle, and the small or large flag
    ''' picks its size.
    ''' </summary>
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0

    ' Structure containing information about a Shell object
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        ''' <summary>
        ''' Fixed inline buffers of 260 and 80 characters, so the managed layout matches the native
        ''' structure's sizes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure

    ' Declaration of SHGetFileInfo API function
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" ( _
        ByVal pszPath As String, _
        ByVal dwFileAttributes As Integer, _
       ByRef psfi As SHFILEINFO, _
        ByVal cbFileInfo As Integer, _
        ByVal uFlags As Integer) As IntPtr

    ''' <summary>
    ''' Image index for the next list item; it is reset to 0 on each repopulate and advanced once
    ''' per row, so item i points at image i.
    ''' </summary>
    Private nIndex As Integer = 0
    Private AssemblyInfo As AssemblyInfo = New AssemblyInfo()
    ''' <summary>
    ''' Holds the caller's table by reference, so rows added or deleted here change the caller's
    ''' table as well.
    ''' </summary>
    Dim _TemplateTable As DataTable
    Dim TypeofEmail As DocEngine.ACTObjectType

    ''' <summary>
    ''' Only stores the table; the list is filled later by the Load handler.
    ''' </summary>
    Public Sub New(ByVal TemplateTable As DataTable, ByVal _TypeofEmail As ACTObjectType)
        ' Required for Windows Form Designer support.
        InitializeComponent()
        _TemplateTable = TemplateTable
    End Sub

    Private Sub frmEmailTemplates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateListView()
    End Sub

    ''' <summary>
    ''' Clears the image list and the list view together before refilling them, which keeps image
    ''' indexes and item positions in step; if a row throws, the error is logged and the list is
    ''' left partly filled.
    ''' </summary>
    Private Sub PopulateListView()
        Try

            Dim _currentImage As System.Drawing.Icon
            Dim fileInfo As SHFILEINFO = New SHFILEINFO
            Dim fileTypeDialog As OpenFileDialog = New OpenFileDialog()

            Dim listViewItem As ListViewItem

            fileTypeDialog.InitialDirectory = "c:\"
            fileTypeDialog.Filter = "All files (*.*)|*.*"
            fileTypeDialog.FilterIndex = 2
            fileTypeDialog.RestoreDirectory = True

            ' Prefills the strings with null characters to the same lengths as the marshaled
            ' buffers.
            fileInfo.szDisplayName = New [String](ControlChars.NullChar, 260)
            fileInfo.szTypeName = New [String](ControlChars.NullChar, 80)

            ImageList1.Images.Clear()
            listView1.Items.Clear()
            nIndex = 0


            For Each _DataRow As DataRow In _TemplateTable.Rows
                ' Every row gets the same embedded placeholder icon, but each row still adds its
                ' own image so the index count stays aligned.
                _currentImage = Images.GetEmbeddedIcon("UI_isMissing.ico")
                ImageList1.Images.Add(_currentImage)

                ' Bound 3 gives four slots, and only the first three are filled; the order is
                ' title, location, type, and the other handlers rely on SubItems(1) being the
                ' location.
                Dim _subitemstrings(3) As String

                _subitemstrings(0) = CType(_DataRow("EmailTemplateTitle"), String)
                _subitemstrings(1) = CType(_DataRow("EmailTemplateLocation"), String)
                _subitemstrings(2) = CType(_DataRow("EmailTemplateType"), String)

                listViewItem = New ListViewItem(_subitemstrings, nIndex)
                listView1.Items.Add(listViewItem)
                nIndex = nIndex + 1
            Next


        Catch ex As Exception
            LogError.Write(ex, "PopulateListView")
        End Try

    End Sub

#Region "Event Procedures"

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            ' Nothing happens with no selection; with several selected items, only the first is
            ' used.
            If listView1.SelectedItems.Count <> 0 Then
                ' The location is upper-cased here, so the path is passed on in upper case and the
                ' extension test below ignores case.
                Dim sEmailTemplateLocation As String = listView1.SelectedItems(0).SubItems(1).Text.ToUpper

                ' .TPL files open in frmMain as an Activity template; every other file goes to
                ' MergeDocuments.DocumentOpen.
                If sEmailTemplateLocation.ToUpper.EndsWith(".TPL") Then
                    Dim f As New frmMain(DocEngine.ACTAPP, True, Nothing, "Activity")
                    f.ShowDialog(sEmailTemplateLocation, True)
                Else
                    MergeDocuments.DocumentOpen(sEmailTemplateLocation, Nothing)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnEdit_Click")
        End Try
    End Sub


    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim DefaultWordProcessor As String
            Dim bFound As Boolean = False

            ' Only set the first time, to the workgroup's templates folder; after a successful
            ' add, the last-used folder is kept instead.
            If OpenFileDialog1.InitialDirectory = String.Empty Then
                OpenFileDialog1.InitialDirectory = DocEngine.ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            End If

            OpenFileDialog1.FileName = Nothing
            ' The user's default word processor decides which template type the filter lists
            ' first, tpl for the ACT word processor and adt otherwise.
            DefaultWordProcessor = DocEngine.ACTAPP.ActFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

            If DefaultWordProcessor = "ACT! Word Processor" Or DefaultWordProcessor = "ACT" Then
                OpenFileDialog1.DefaultExt = "tpl"
                OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            Else
                OpenFileDialog1.DefaultExt = "adt"
                OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End If

            OpenFileDialog1.Title = "Select email tempalte"

            If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
                Dim TemplateRow As DataRow
                Dim NewTemplateRow As DataRow

                bFound = False
                For Each TemplateRow In _TemplateTable.Rows
                    ' A duplicate is an exact match of the stored location against the chosen full
                    ' path; the loop runs on after a match, but the result is the same.
                    If TemplateRow("EmailTemplateLocation") = OpenFileDialog1.FileName Then
                        bFound = True
                    End If
                Next

                If bFound Then
                    MessageBox.Show("That template is in the list.", AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                NewTemplateRow = _TemplateTable.NewRow()
                NewTemplateRow("Guid") = Guid.NewGuid()
                ' For C:\t\Welcome.tpl the title is Welcome.tpl and the type is TPL; with no dot
                ' in the name, LastIndexOf gives -1, so the type becomes the whole path
                ' upper-cased.
                NewTemplateRow("EmailTemplateTitle") = OpenFileDialog1.FileName.Substring(OpenFileDialog1.FileName.LastIndexOf("\") + 1)
                NewTemplateRow("EmailTemplateLocation") = OpenFileDialog1.FileName
                NewTemplateRow("EmailTemplateType") = OpenFileDialog1.FileName.Substring(OpenFileDialog1.FileName.LastIndexOf(".") + 1).ToUpper
                _TemplateTable.Rows.Add(NewTemplateRow)
                ' The change is saved before repopulating, so the list shows the saved table.
                DocEngine.Preferences.SaveXMLTemplatesALL()
                PopulateListView()

                ' Remembers the chosen folder, so C:\t\Welcome.tpl makes the next dialog start in
                ' C:\t\.
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) & "\"
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnAdd_Click")
        End Try
    End Sub
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Try
            Dim sTemplateName As String
            ' Exactly one item must be selected; zero or several items show the prompt instead.
            If listView1.SelectedItems.Count = 1 Then
                sTemplateName = listView1.SelectedItems(0).SubItems(0).Text
                If MessageBox.Show("Remove template named:" & sTemplateName & "?", AssemblyInfo.Product, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    Dim _Row As DataRow

                    For Each _Row In _TemplateTable.Rows
                        ' Matches on trimmed location text and deletes only the first matching
                        ' row, leaving the loop straight away so the changed collection is not
                        ' enumerated further.
                        If _Row("EmailTemplateLocation").ToString.Trim = listView1.SelectedItems(0).SubItems(1).Text.ToString.Trim Then
                            _Row.Delete()
                            Exit For
                        End If
                    Next
                    DocEngine.Preferences.SaveXMLTemplatesALL()
                    PopulateListView()
                End If
            Else
                MessageBox.Show("Please select a template form the list.", AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnRemove_Click")
        End Try

    End Sub
    
    Private Sub btnAttachments_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAttachments.Click
        Try
        Catch ex As Exception
            LogError.Write(ex, "btnEdit_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by every instance of the form and starts empty.
    ''' </summary>
    Public Shared sFolderPath As String = String.Empty

#End Region
End Class
