Imports Gallanex.Common.Utilities
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceSets
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.UiBtnModify = New Janus.Windows.EditControls.UIButton
        Me.uiBtnDuplicate = New Janus.Windows.EditControls.UIButton
        Me.uiBtnClose = New Janus.Windows.EditControls.UIButton
        Me.uiBtnDelete = New Janus.Windows.EditControls.UIButton
        Me.uiBtnNew = New Janus.Windows.EditControls.UIButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(12, 12)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(378, 316)
        Me.ListBox1.TabIndex = 1
        '
        'UiBtnModify
        '
        Me.UiBtnModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnModify.Location = New System.Drawing.Point(409, 51)
        Me.UiBtnModify.Name = "UiBtnModify"
        Me.UiBtnModify.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnModify.TabIndex = 22
        Me.UiBtnModify.Text = "&Edit"
        '
        'uiBtnDuplicate
        '
        Me.uiBtnDuplicate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDuplicate.Location = New System.Drawing.Point(409, 123)
        Me.uiBtnDuplicate.Name = "uiBtnDuplicate"
        Me.uiBtnDuplicate.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnDuplicate.TabIndex = 21
        Me.uiBtnDuplicate.Text = "&Duplicate"
        '
        'uiBtnClose
        '
        Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnClose.Location = New System.Drawing.Point(409, 9)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClose.TabIndex = 19
        Me.uiBtnClose.Text = "&Close"
        '
        'uiBtnDelete
        '
        Me.uiBtnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDelete.Location = New System.Drawing.Point(409, 87)
        Me.uiBtnDelete.Name = "uiBtnDelete"
        Me.uiBtnDelete.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnDelete.TabIndex = 20
        Me.uiBtnDelete.Text = "Delete"
        '
        'uiBtnNew
        '
        Me.uiBtnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnNew.Location = New System.Drawing.Point(409, 15)
        Me.uiBtnNew.Name = "uiBtnNew"
        Me.uiBtnNew.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnNew.TabIndex = 18
        Me.uiBtnNew.Text = "&Add"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 342)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(537, 50)
        Me.Panel1.TabIndex = 185
        '
        'frmResourceSets
        '
        Me.AcceptButton = Me.uiBtnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnClose
        Me.ClientSize = New System.Drawing.Size(537, 392)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.UiBtnModify)
        Me.Controls.Add(Me.uiBtnNew)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.uiBtnDelete)
        Me.Controls.Add(Me.uiBtnDuplicate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmResourceSets"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resource Sets"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents UiBtnModify As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnDuplicate As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnDelete As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnNew As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
