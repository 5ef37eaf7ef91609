Imports System.IO
Imports Act.Framework.CustomEntities

Namespace CustomControls

    ''' <summary>
    ''' The folder explorer of a layout (BaseControlExplorer builds on it; wzdFolderPicker edits its
    ''' options), written in its plainest working form from its callers, as no folder holds it: the
    ''' folders under StartupPath in a tree, the files of the folder picked (CurrentPath) in a list; a
    ''' double-click opens a file with the program the system has for it. With ShowOptions, an Options
    ''' button opens wzdFolderPicker and keeps the activity and history settings chosen there (the
    ''' usrExplorer_ properties); no caller shows more of what the control does with them, so they are
    ''' kept as set.
    ''' </summary>
    Public Class usrExplorer
        Inherits System.Windows.Forms.UserControl
        Implements Act.Shared.ComponentModel.IHostControlBoundComponent

        Friend WithEvents tvFolders As New TreeView
        Friend WithEvents lvFiles As New ListView
        Friend WithEvents btnOptions As New Button
        Private ReadOnly Split As New SplitContainer
        Private _StartupPath As String = String.Empty
        Private _ShowOptions As Boolean
        Private _CurrentPath As String = String.Empty

        Public Sub New()
            MyBase.New()
            Me.tvFolders.Name = "tvFolders"
            Me.lvFiles.Name = "lvFiles"
            Me.btnOptions.Name = "btnOptions"
            Me.tvFolders.Dock = DockStyle.Fill
            Me.tvFolders.HideSelection = False
            Me.lvFiles.Dock = DockStyle.Fill
            Me.lvFiles.View = View.Details
            Me.lvFiles.FullRowSelect = True
            Me.lvFiles.Columns.Add("Name", 250)
            Me.lvFiles.Columns.Add("Modified", 140)
            Me.lvFiles.Columns.Add("Size", 80, HorizontalAlignment.Right)
            Me.btnOptions.Text = "Options..."
            Me.btnOptions.Dock = DockStyle.Bottom
            Me.btnOptions.Visible = False
            Me.Split.Dock = DockStyle.Fill
            Me.Split.Panel1.Controls.Add(Me.tvFolders)
            Me.Split.Panel2.Controls.Add(Me.lvFiles)
            Me.Controls.Add(Me.Split)
            Me.Controls.Add(Me.btnOptions)
            Me.Size = New Size(700, 300)
        End Sub

#Region " Layout settings "
        Public Property ColumnName As String = String.Empty
        Public Property FieldName As String = String.Empty
        Public Property FieldNameDescription As String = String.Empty
        Public Property EntityName As String = String.Empty
        Public Property EntityNameParent As String = String.Empty
        Public Property EntityDescriptor As CustomEntityDescriptor
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Public Property EntityBindingSource As BindingSource
        Public Property TableType As ACTData.ACTTableName
        Public Property TableTypeParent As ACTData.ACTTableName
        Public Property RunDesignerWizard As Boolean
        Public Property HostControl As Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl

        ''' <summary>The font of the folder tree and file list.</summary>
        Public Property Fonts As Font
            Get
                Return Me.tvFolders.Font
            End Get
            Set(value As Font)
                Me.tvFolders.Font = value
                Me.lvFiles.Font = value
            End Set
        End Property

        ''' <summary>Shows the Options button.</summary>
        Public Property ShowOptions As Boolean
            Get
                Return _ShowOptions
            End Get
            Set(value As Boolean)
                _ShowOptions = value
                Me.btnOptions.Visible = value
            End Set
        End Property
#End Region

#Region " Activity and history options (wzdFolderPicker) "
        Public Property usrExplorer_ActivityName As String = String.Empty
        Public Property usrExplorer_Results As String = String.Empty
        Public Property usrExplorer_Open As Boolean
        Public Property usrExplorer_UseTimer As Boolean
        Public Property usrExplorer_TimeBilled As Boolean
        Public Property usrExplorer_Regarding As String = String.Empty
        Public Property usrExplorer_Notes As String = String.Empty
        Public Property usrExplorer_BillType As String = String.Empty
        Public Property usrExplorer_History_Create As Boolean
#End Region

#Region " Folders and files "
        ''' <summary>The root folder of the tree; setting it lists its folders and files.</summary>
        Public Property StartupPath As String
            Get
                Return _StartupPath
            End Get
            Set(value As String)
                _StartupPath = If(value, String.Empty)
                Me.tvFolders.Nodes.Clear()
                If DesignMode OrElse Not Directory.Exists(_StartupPath) Then Exit Property
                Dim Root As TreeNode = FolderNode(_StartupPath)
                Me.tvFolders.Nodes.Add(Root)
                Root.Expand()
                Me.tvFolders.SelectedNode = Root
            End Set
        End Property

        ''' <summary>The folder whose files the list shows; setting it lists them.</summary>
        Public Property CurrentPath As String
            Get
                Return _CurrentPath
            End Get
            Set(value As String)
                ShowFiles(value)
            End Set
        End Property

        ''' <summary>A tree node for the folder, with a node for each folder in it.</summary>
        Private Function FolderNode(ByVal Folder As String) As TreeNode
            Dim Node As New TreeNode(If(Path.GetFileName(Folder.TrimEnd(Path.DirectorySeparatorChar)), Folder)) With {.Tag = Folder}
            If Node.Text = String.Empty Then Node.Text = Folder
            Try
                For Each SubFolder As String In Directory.GetDirectories(Folder)
                    Node.Nodes.Add(New TreeNode(Path.GetFileName(SubFolder)) With {.Tag = SubFolder})
                Next
            Catch ex As UnauthorizedAccessException
            End Try
            Return Node
        End Function

        ''' <summary>Lists the files of the folder (none when it does not exist).</summary>
        Private Sub ShowFiles(ByVal Folder As String)
            _CurrentPath = If(Folder, String.Empty)
            Me.lvFiles.Items.Clear()
            If String.IsNullOrEmpty(Folder) OrElse Not Directory.Exists(Folder) Then Exit Sub
            For Each File As String In Directory.GetFiles(Folder)
                Dim Info As New FileInfo(File)
                Dim Item As New ListViewItem(Info.Name) With {.Tag = Info.FullName}
                Item.SubItems.Add(Info.LastWriteTime.ToString("g"))
                Item.SubItems.Add(Info.Length.ToString("N0"))
                Me.lvFiles.Items.Add(Item)
            Next
        End Sub

        Private Sub tvFolders_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles tvFolders.BeforeExpand
            For Each Child As TreeNode In e.Node.Nodes
                If Child.Nodes.Count = 0 Then
                    For Each Grand As TreeNode In FolderNode(CStr(Child.Tag)).Nodes
                        Child.Nodes.Add(Grand)
                    Next
                End If
            Next
        End Sub

        Private Sub tvFolders_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvFolders.AfterSelect
            ShowFiles(CStr(e.Node.Tag))
        End Sub

        Private Sub lvFiles_DoubleClick(sender As Object, e As EventArgs) Handles lvFiles.DoubleClick
            If Me.lvFiles.SelectedItems.Count = 0 Then Exit Sub
            Try
                Process.Start(CStr(Me.lvFiles.SelectedItems(0).Tag))
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "usrExplorer:OpenFile")
            End Try
        End Sub
#End Region

        ''' <summary>Opens the options wizard; on OK keeps the settings chosen.</summary>
        Private Sub btnOptions_Click(sender As Object, e As EventArgs) Handles btnOptions.Click
            Using Wizard As New wzdFolderPicker(Act.UI.ActApplication.Instance.ActFramework, Me)
                If Wizard.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Me.usrExplorer_ActivityName = Wizard.getActivityType
                Me.usrExplorer_Results = Wizard.getResults
                Me.usrExplorer_History_Create = CBool(Wizard.getCreate)
                Me.usrExplorer_Open = CBool(Wizard.getOpen)
                Me.usrExplorer_TimeBilled = CBool(Wizard.getTimeBilled)
                Me.usrExplorer_UseTimer = CBool(Wizard.getUseTimer)
                Me.usrExplorer_Regarding = Wizard.getRegaring
                Me.usrExplorer_Notes = Wizard.getNotes
                Me.usrExplorer_BillType = Wizard.getBillType
            End Using
        End Sub

    End Class

End Namespace
