<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertField = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlSubjectLine = New System.Windows.Forms.Panel()
        Me.txtSubjectLine = New System.Windows.Forms.TextBox()
        Me.lblSubjectLine = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lstFields = New System.Windows.Forms.ListBox()
        Me.lblFields = New System.Windows.Forms.Label()
        Me.TextControl1 = New TXTextControl.TextControl()
        Me.MenuStrip1.SuspendLayout()
        Me.pnlSubjectLine.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuInsert, Me.mnuTable})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(784, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpen, Me.mnuFileSave, Me.mnuFileSaveAs, Me.mnuFileExport, Me.ToolStripSeparator1, Me.mnuFileClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileOpen.Text = "&Open..."
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFileSave.Text = "&Save"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Name = "mnuFileSaveAs"
        Me.mnuFileSaveAs.Text = "Save &As..."
        '
        'mnuFileExport
        '
        Me.mnuFileExport.Name = "mnuFileExport"
        Me.mnuFileExport.Text = "&Export..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Name = "mnuFileClose"
        Me.mnuFileClose.Text = "&Close"
        '
        'mnuInsert
        '
        Me.mnuInsert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInsertFile, Me.mnuInsertField})
        Me.mnuInsert.Name = "mnuInsert"
        Me.mnuInsert.Text = "&Insert"
        '
        'mnuInsertFile
        '
        Me.mnuInsertFile.Name = "mnuInsertFile"
        Me.mnuInsertFile.Text = "&File..."
        '
        'mnuInsertField
        '
        Me.mnuInsertField.Name = "mnuInsertField"
        Me.mnuInsertField.Text = "ACT! &Field"
        '
        'mnuTable
        '
        Me.mnuTable.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTableInsert})
        Me.mnuTable.Name = "mnuTable"
        Me.mnuTable.Text = "&Table"
        '
        'mnuTableInsert
        '
        Me.mnuTableInsert.Name = "mnuTableInsert"
        Me.mnuTableInsert.Text = "Insert ACT! &Table"
        '
        'pnlSubjectLine
        '
        Me.pnlSubjectLine.Controls.Add(Me.txtSubjectLine)
        Me.pnlSubjectLine.Controls.Add(Me.lblSubjectLine)
        Me.pnlSubjectLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSubjectLine.Location = New System.Drawing.Point(0, 24)
        Me.pnlSubjectLine.Name = "pnlSubjectLine"
        Me.pnlSubjectLine.Size = New System.Drawing.Size(784, 30)
        Me.pnlSubjectLine.TabIndex = 1
        '
        'txtSubjectLine
        '
        Me.txtSubjectLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubjectLine.Location = New System.Drawing.Point(90, 4)
        Me.txtSubjectLine.Name = "txtSubjectLine"
        Me.txtSubjectLine.Size = New System.Drawing.Size(686, 20)
        Me.txtSubjectLine.TabIndex = 1
        '
        'lblSubjectLine
        '
        Me.lblSubjectLine.AutoSize = True
        Me.lblSubjectLine.Location = New System.Drawing.Point(8, 7)
        Me.lblSubjectLine.Name = "lblSubjectLine"
        Me.lblSubjectLine.Size = New System.Drawing.Size(70, 13)
        Me.lblSubjectLine.TabIndex = 0
        Me.lblSubjectLine.Text = "Subject Line:"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 54)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstFields)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblFields)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(784, 507)
        Me.SplitContainer1.SplitterDistance = 200
        Me.SplitContainer1.TabIndex = 2
        '
        'lstFields
        '
        Me.lstFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFields.IntegralHeight = False
        Me.lstFields.Location = New System.Drawing.Point(0, 18)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFields.Size = New System.Drawing.Size(200, 489)
        Me.lstFields.TabIndex = 1
        '
        'lblFields
        '
        Me.lblFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFields.Location = New System.Drawing.Point(0, 0)
        Me.lblFields.Name = "lblFields"
        Me.lblFields.Size = New System.Drawing.Size(200, 18)
        Me.lblFields.TabIndex = 0
        Me.lblFields.Text = "ACT! Fields"
        '
        'TextControl1
        '
        Me.TextControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextControl1.Location = New System.Drawing.Point(0, 0)
        Me.TextControl1.Name = "TextControl1"
        Me.TextControl1.Size = New System.Drawing.Size(580, 507)
        Me.TextControl1.TabIndex = 0
        Me.TextControl1.Text = ""
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.pnlSubjectLine)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Document Editor"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.pnlSubjectLine.ResumeLayout(False)
        Me.pnlSubjectLine.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertField As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTableInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlSubjectLine As System.Windows.Forms.Panel
    Friend WithEvents txtSubjectLine As System.Windows.Forms.TextBox
    Friend WithEvents lblSubjectLine As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents lblFields As System.Windows.Forms.Label
    Friend WithEvents TextControl1 As TXTextControl.TextControl
End Class
