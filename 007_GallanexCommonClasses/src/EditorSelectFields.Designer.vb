<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditorSelectFields
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditorSelectFields))
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.mnuEdit_Cut = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Cut")
        Me.mnuEdit_Copy = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Copy")
        Me.mnuEdit_Paste = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Paste")
        Me.mnuEdit_Undo = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Undo")
        Me.mnuEdit_Redo = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Redo")
        Me.mnuEdit_Insert = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Insert")
        Me.mnuEdit_Open = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Open")
        Me.UiContextMenuEdit = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuEdit_Undo1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Undo")
        Me.mnuEdit_Redo1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Redo")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEdit_Cut1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Cut")
        Me.mnuEdit_Copy1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Copy")
        Me.mnuEdit_Paste1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Paste")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEdit_Insert1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Insert")
        Me.ImageListEdit = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenuEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEdit_Cut, Me.mnuEdit_Copy, Me.mnuEdit_Paste, Me.mnuEdit_Undo, Me.mnuEdit_Redo, Me.mnuEdit_Insert, Me.mnuEdit_Open})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenuEdit})
        Me.UiCommandManager1.Id = New System.Guid("eb1b9d98-ee40-49e1-829f-2dbf6f4eb4d2")
        Me.UiCommandManager1.ImageList = Me.ImageListEdit
        '
        'mnuEdit_Cut
        '
        Me.mnuEdit_Cut.ImageIndex = 0
        Me.mnuEdit_Cut.Key = "mnuEdit_Cut"
        Me.mnuEdit_Cut.Name = "mnuEdit_Cut"
        Me.mnuEdit_Cut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.mnuEdit_Cut.Text = "Cut"
        '
        'mnuEdit_Copy
        '
        Me.mnuEdit_Copy.ImageIndex = 1
        Me.mnuEdit_Copy.Key = "mnuEdit_Copy"
        Me.mnuEdit_Copy.Name = "mnuEdit_Copy"
        Me.mnuEdit_Copy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnuEdit_Copy.Text = "Copy"
        '
        'mnuEdit_Paste
        '
        Me.mnuEdit_Paste.ImageIndex = 2
        Me.mnuEdit_Paste.Key = "mnuEdit_Paste"
        Me.mnuEdit_Paste.Name = "mnuEdit_Paste"
        Me.mnuEdit_Paste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.mnuEdit_Paste.Text = "Paste"
        '
        'mnuEdit_Undo
        '
        Me.mnuEdit_Undo.ImageIndex = 3
        Me.mnuEdit_Undo.Key = "mnuEdit_Undo"
        Me.mnuEdit_Undo.Name = "mnuEdit_Undo"
        Me.mnuEdit_Undo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.mnuEdit_Undo.Text = "Undo"
        '
        'mnuEdit_Redo
        '
        Me.mnuEdit_Redo.ImageIndex = 4
        Me.mnuEdit_Redo.Key = "mnuEdit_Redo"
        Me.mnuEdit_Redo.Name = "mnuEdit_Redo"
        Me.mnuEdit_Redo.Text = "Redo"
        '
        'mnuEdit_Insert
        '
        Me.mnuEdit_Insert.ImageIndex = 5
        Me.mnuEdit_Insert.Key = "mnuEdit_Insert"
        Me.mnuEdit_Insert.Name = "mnuEdit_Insert"
        Me.mnuEdit_Insert.Shortcut = System.Windows.Forms.Shortcut.Ins
        Me.mnuEdit_Insert.Text = "Insert ACT! Field..."
        '
        'mnuEdit_Open
        '
        Me.mnuEdit_Open.Key = "mnuEdit_Open"
        Me.mnuEdit_Open.Name = "mnuEdit_Open"
        Me.mnuEdit_Open.Text = "Open URL Editor..."
        '
        'UiContextMenuEdit
        '
        Me.UiContextMenuEdit.CommandManager = Me.UiCommandManager1
        Me.UiContextMenuEdit.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEdit_Undo1, Me.mnuEdit_Redo1, Me.Separator1, Me.mnuEdit_Cut1, Me.mnuEdit_Copy1, Me.mnuEdit_Paste1, Me.Separator2, Me.mnuEdit_Insert1})
        Me.UiContextMenuEdit.Key = "UiContextMenuEdit"
        Me.UiContextMenuEdit.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'mnuEdit_Undo1
        '
        Me.mnuEdit_Undo1.Key = "mnuEdit_Undo"
        Me.mnuEdit_Undo1.Name = "mnuEdit_Undo1"
        '
        'mnuEdit_Redo1
        '
        Me.mnuEdit_Redo1.Key = "mnuEdit_Redo"
        Me.mnuEdit_Redo1.Name = "mnuEdit_Redo1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuEdit_Cut1
        '
        Me.mnuEdit_Cut1.Key = "mnuEdit_Cut"
        Me.mnuEdit_Cut1.Name = "mnuEdit_Cut1"
        '
        'mnuEdit_Copy1
        '
        Me.mnuEdit_Copy1.Key = "mnuEdit_Copy"
        Me.mnuEdit_Copy1.Name = "mnuEdit_Copy1"
        '
        'mnuEdit_Paste1
        '
        Me.mnuEdit_Paste1.Key = "mnuEdit_Paste"
        Me.mnuEdit_Paste1.Name = "mnuEdit_Paste1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuEdit_Insert1
        '
        Me.mnuEdit_Insert1.Key = "mnuEdit_Insert"
        Me.mnuEdit_Insert1.Name = "mnuEdit_Insert1"
        '
        'ImageListEdit
        '
        Me.ImageListEdit.ImageStream = CType(resources.GetObject("ImageListEdit.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListEdit.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListEdit.Images.SetKeyName(0, "")
        Me.ImageListEdit.Images.SetKeyName(1, "")
        Me.ImageListEdit.Images.SetKeyName(2, "")
        Me.ImageListEdit.Images.SetKeyName(3, "")
        Me.ImageListEdit.Images.SetKeyName(4, "")
        Me.ImageListEdit.Images.SetKeyName(5, "")
        '
        'EditorSelectFields
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(618, 339)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditorSelectFields"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "URL Editor"
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenuEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents mnuEdit_Cut As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Copy As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Paste As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Undo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Redo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Insert As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Open As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Undo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Redo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Cut1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Copy1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Paste1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Insert1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenuEdit As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents ImageListEdit As System.Windows.Forms.ImageList
End Class
