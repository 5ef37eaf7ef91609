Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Class frmFieldBuilder
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextControl1 As TXTextControl.TextControl
    Friend WithEvents UiBtnInsertIFElseString As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnInsertIFElseDate As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnTest As Janus.Windows.EditControls.UIButton

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents ListBoxFields As System.Windows.Forms.ListBox
    Friend WithEvents lblFieldSQL As System.Windows.Forms.Label
    Friend WithEvents lblFieldName As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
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
    Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFieldBuilder))
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.uiBtnClose = New Janus.Windows.EditControls.UIButton
        Me.ListBoxFields = New System.Windows.Forms.ListBox
        Me.lblFieldSQL = New System.Windows.Forms.Label
        Me.lblFieldName = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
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
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.UiButton1 = New Janus.Windows.EditControls.UIButton
        Me.UiBtnInsertIFElseString = New Janus.Windows.EditControls.UIButton
        Me.UiBtnInsertIFElseDate = New Janus.Windows.EditControls.UIButton
        Me.uiBtnTest = New Janus.Windows.EditControls.UIButton
        Me.GroupBox1.SuspendLayout()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenuEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(8, 16)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(562, 301)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = "TextBox1"
        Me.TextBox1.Visible = False
        '
        'uiBtnClose
        '
        Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnClose.Location = New System.Drawing.Point(533, 399)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClose.TabIndex = 1
        Me.uiBtnClose.Text = "&OK"
        '
        'ListBoxFields
        '
        Me.ListBoxFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxFields.Location = New System.Drawing.Point(576, 16)
        Me.ListBoxFields.Name = "ListBoxFields"
        Me.ListBoxFields.Size = New System.Drawing.Size(165, 303)
        Me.ListBoxFields.TabIndex = 9
        '
        'lblFieldSQL
        '
        Me.lblFieldSQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFieldSQL.Location = New System.Drawing.Point(253, 350)
        Me.lblFieldSQL.Name = "lblFieldSQL"
        Me.lblFieldSQL.Size = New System.Drawing.Size(289, 25)
        Me.lblFieldSQL.TabIndex = 7
        '
        'lblFieldName
        '
        Me.lblFieldName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFieldName.Location = New System.Drawing.Point(5, 350)
        Me.lblFieldName.Name = "lblFieldName"
        Me.lblFieldName.Size = New System.Drawing.Size(232, 25)
        Me.lblFieldName.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.BottomRebar1)
        Me.GroupBox1.Controls.Add(Me.LeftRebar1)
        Me.GroupBox1.Controls.Add(Me.RightRebar1)
        Me.GroupBox1.Controls.Add(Me.lblFieldSQL)
        Me.GroupBox1.Controls.Add(Me.ListBoxFields)
        Me.GroupBox1.Controls.Add(Me.lblFieldName)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(750, 381)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(3, 378)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(744, 0)
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEdit_Cut, Me.mnuEdit_Copy, Me.mnuEdit_Paste, Me.mnuEdit_Undo, Me.mnuEdit_Redo, Me.mnuEdit_Insert, Me.mnuEdit_Open})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenuEdit})
        Me.UiCommandManager1.Id = New System.Guid("eb1b9d98-ee40-49e1-829f-2dbf6f4eb4d2")
        Me.UiCommandManager1.ImageList = Me.ImageListEdit
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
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
        Me.UiContextMenuEdit.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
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
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(3, 16)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 362)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(747, 16)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 362)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(770, 0)
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(253, 334)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "SQL Column:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(5, 334)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "ACT! Field:"
        '
        'UiButton1
        '
        Me.UiButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiButton1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiButton1.Location = New System.Drawing.Point(649, 399)
        Me.UiButton1.Name = "UiButton1"
        Me.UiButton1.Size = New System.Drawing.Size(100, 30)
        Me.UiButton1.TabIndex = 2
        Me.UiButton1.Text = "&Cancel"
        '
        'UiBtnInsertIFElseString
        '
        Me.UiBtnInsertIFElseString.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnInsertIFElseString.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.UiBtnInsertIFElseString.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertIFElseString.Location = New System.Drawing.Point(16, 399)
        Me.UiBtnInsertIFElseString.Name = "UiBtnInsertIFElseString"
        Me.UiBtnInsertIFElseString.Size = New System.Drawing.Size(142, 30)
        Me.UiBtnInsertIFElseString.TabIndex = 3
        Me.UiBtnInsertIFElseString.Text = "Insert If/Else String"
        '
        'UiBtnInsertIFElseDate
        '
        Me.UiBtnInsertIFElseDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnInsertIFElseDate.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.UiBtnInsertIFElseDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertIFElseDate.Location = New System.Drawing.Point(164, 399)
        Me.UiBtnInsertIFElseDate.Name = "UiBtnInsertIFElseDate"
        Me.UiBtnInsertIFElseDate.Size = New System.Drawing.Size(148, 30)
        Me.UiBtnInsertIFElseDate.TabIndex = 4
        Me.UiBtnInsertIFElseDate.Text = "Insert If/Else Date"
        '
        'uiBtnTest
        '
        Me.uiBtnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnTest.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnTest.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnTest.Location = New System.Drawing.Point(340, 399)
        Me.uiBtnTest.Name = "uiBtnTest"
        Me.uiBtnTest.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnTest.TabIndex = 5
        Me.uiBtnTest.Text = "Test"
        '
        'frmFieldBuilder
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(770, 437)
        Me.Controls.Add(Me.uiBtnTest)
        Me.Controls.Add(Me.UiBtnInsertIFElseDate)
        Me.Controls.Add(Me.UiBtnInsertIFElseString)
        Me.Controls.Add(Me.UiButton1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.uiBtnClose)
        Me.Controls.Add(Me.TopRebar1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFieldBuilder"
        Me.Text = "Editor"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenuEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
