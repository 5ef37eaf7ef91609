Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports Janus.Windows.EditControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class frmFilterManage
    Inherits FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(frmFilterManage))
        Me.UiBtnClose = New UIButton
        Me.UiBtnDelete = New UIButton
        Me.UiBtnSelect = New UIButton
        Me.UiBtnSave = New UIButton
        Me.uiBtnClear = New UIButton
        Me.ListBoxFilters = New ListBoxGallanex
        Me.SuspendLayout()
        '
        'UiBtnClose
        '
        Me.UiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiBtnClose.Location = New System.Drawing.Point(515, 362)
        Me.UiBtnClose.Name = "UiBtnClose"
        Me.UiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnClose.TabIndex = 2
        Me.UiBtnClose.Text = "&Close"
        '
        'UiBtnDelete
        '
        Me.UiBtnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnDelete.Enabled = False
        Me.UiBtnDelete.Location = New System.Drawing.Point(113, 362)
        Me.UiBtnDelete.Name = "UiBtnDelete"
        Me.UiBtnDelete.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnDelete.TabIndex = 5
        Me.UiBtnDelete.Text = "Remove"
        '
        'UiBtnSelect
        '
        Me.UiBtnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnSelect.Location = New System.Drawing.Point(406, 362)
        Me.UiBtnSelect.Name = "UiBtnSelect"
        Me.UiBtnSelect.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnSelect.TabIndex = 1
        Me.UiBtnSelect.Text = "Run"
        '
        'UiBtnSave
        '
        Me.UiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnSave.Location = New System.Drawing.Point(7, 362)
        Me.UiBtnSave.Name = "UiBtnSave"
        Me.UiBtnSave.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnSave.TabIndex = 4
        Me.UiBtnSave.Text = "Save"
        '
        'uiBtnClear
        '
        Me.uiBtnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClear.Location = New System.Drawing.Point(249, 362)
        Me.uiBtnClear.Name = "uiBtnClear"
        Me.uiBtnClear.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClear.TabIndex = 3
        Me.uiBtnClear.Text = "Clear Query"
        '
        'ListBoxFilters
        '
        Me.ListBoxFilters.ACTBindable = True
        Me.ListBoxFilters.ACTField = Nothing
        Me.ListBoxFilters.ACTisRemovable = "True"
        Me.ListBoxFilters.ACTSecurity = ""
        Me.ListBoxFilters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxFilters.BackColor = System.Drawing.Color.White
        Me.ListBoxFilters.FormattingEnabled = True
        Me.ListBoxFilters.isEnabled = True
        Me.ListBoxFilters.isVisible = True
        Me.ListBoxFilters.Location = New System.Drawing.Point(12, 12)
        Me.ListBoxFilters.Name = "ListBoxFilters"
        Me.ListBoxFilters.Size = New System.Drawing.Size(603, 316)
        Me.ListBoxFilters.TabIndex = 0
        Me.ListBoxFilters.Tooltip = ""
        '
        'frmFilterManage
        '
        Me.AcceptButton = Me.UiBtnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.UiBtnClose
        Me.ClientSize = New System.Drawing.Size(627, 404)
        Me.Controls.Add(Me.uiBtnClear)
        Me.Controls.Add(Me.UiBtnSave)
        Me.Controls.Add(Me.UiBtnSelect)
        Me.Controls.Add(Me.UiBtnDelete)
        Me.Controls.Add(Me.ListBoxFilters)
        Me.Controls.Add(Me.UiBtnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFilterManage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Queries"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiBtnClose As UIButton
    Friend WithEvents ListBoxFilters As ListBoxGallanex
    Friend WithEvents UiBtnDelete As UIButton
    Friend WithEvents UiBtnSelect As UIButton
    Friend WithEvents UiBtnSave As UIButton
    Friend WithEvents uiBtnClear As UIButton
End Class
