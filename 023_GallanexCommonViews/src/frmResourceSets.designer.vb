<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceSets
    Inherits GALLANEX.Common.Classes.CustomControls.FormGallanex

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
Me.UiBtnModify = New System.Windows.Forms.Button
Me.uiBtnDuplicate = New System.Windows.Forms.Button
Me.uiBtnClose = New System.Windows.Forms.Button
Me.uiBtnDelete = New System.Windows.Forms.Button
Me.uiBtnNew = New System.Windows.Forms.Button
Me.pnlBottonMaster.SuspendLayout()
Me.SuspendLayout()
'
'pnlBottonMaster
'
Me.pnlBottonMaster.Controls.Add(Me.uiBtnClose)
Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 327)
Me.pnlBottonMaster.Size = New System.Drawing.Size(537, 65)
'
'ListBox1
'
Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
Me.ListBox1.FormattingEnabled = True
Me.ListBox1.Location = New System.Drawing.Point(12, 12)
Me.ListBox1.Name = "ListBox1"
Me.ListBox1.Size = New System.Drawing.Size(394, 303)
Me.ListBox1.TabIndex = 1
'
'UiBtnModify
'
Me.UiBtnModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.UiBtnModify.FlatStyle = System.Windows.Forms.FlatStyle.System
Me.UiBtnModify.Location = New System.Drawing.Point(425, 51)
Me.UiBtnModify.Name = "UiBtnModify"
Me.UiBtnModify.Size = New System.Drawing.Size(100, 30)
Me.UiBtnModify.TabIndex = 22
Me.UiBtnModify.Text = "&Edit"
'
'uiBtnDuplicate
'
Me.uiBtnDuplicate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.uiBtnDuplicate.FlatStyle = System.Windows.Forms.FlatStyle.System
Me.uiBtnDuplicate.Location = New System.Drawing.Point(425, 123)
Me.uiBtnDuplicate.Name = "uiBtnDuplicate"
Me.uiBtnDuplicate.Size = New System.Drawing.Size(100, 30)
Me.uiBtnDuplicate.TabIndex = 21
Me.uiBtnDuplicate.Text = "&Duplicate"
'
'uiBtnClose
'
Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.uiBtnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
Me.uiBtnClose.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.uiBtnClose.Location = New System.Drawing.Point(395, 17)
Me.uiBtnClose.Name = "uiBtnClose"
Me.uiBtnClose.Size = New System.Drawing.Size(130, 36)
Me.uiBtnClose.TabIndex = 19
Me.uiBtnClose.Text = "&Close"
'
'uiBtnDelete
'
Me.uiBtnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.uiBtnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
Me.uiBtnDelete.Location = New System.Drawing.Point(425, 87)
Me.uiBtnDelete.Name = "uiBtnDelete"
Me.uiBtnDelete.Size = New System.Drawing.Size(100, 30)
Me.uiBtnDelete.TabIndex = 20
Me.uiBtnDelete.Text = "Delete"
'
'uiBtnNew
'
Me.uiBtnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.uiBtnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
Me.uiBtnNew.Location = New System.Drawing.Point(425, 15)
Me.uiBtnNew.Name = "uiBtnNew"
Me.uiBtnNew.Size = New System.Drawing.Size(100, 30)
Me.uiBtnNew.TabIndex = 18
Me.uiBtnNew.Text = "&Add"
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
Me.Controls.Add(Me.uiBtnDelete)
Me.Controls.Add(Me.uiBtnDuplicate)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.Name = "frmResourceSets"
Me.ShowInTaskbar = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
Me.Text = "Resource Sets"
Me.Controls.SetChildIndex(Me.uiBtnDuplicate, 0)
Me.Controls.SetChildIndex(Me.uiBtnDelete, 0)
Me.Controls.SetChildIndex(Me.uiBtnNew, 0)
Me.Controls.SetChildIndex(Me.UiBtnModify, 0)
Me.Controls.SetChildIndex(Me.ListBox1, 0)
Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
Me.pnlBottonMaster.ResumeLayout(False)
Me.ResumeLayout(False)

End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents UiBtnModify As System.Windows.Forms.Button
    Friend WithEvents uiBtnDuplicate As System.Windows.Forms.Button
    Friend WithEvents uiBtnClose As System.Windows.Forms.Button
    Friend WithEvents uiBtnDelete As System.Windows.Forms.Button
    Friend WithEvents uiBtnNew As System.Windows.Forms.Button

End Class
