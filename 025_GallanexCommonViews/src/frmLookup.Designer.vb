<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLookup
    Inherits System.Windows.Forms.Form

    ' Written in its plainest working form (no folder holds this form): the query list and the dialog's buttons.
    Private Sub InitializeComponent()
        Me.lstQueries = New System.Windows.Forms.CheckedListBox()
        Me.uiBtnRemove = New System.Windows.Forms.Button()
        Me.uiBtnAdvanced = New System.Windows.Forms.Button()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lstQueries.Name = "lstQueries"
        Me.lstQueries.Location = New System.Drawing.Point(12, 12)
        Me.lstQueries.Size = New System.Drawing.Size(360, 200)
        Me.lstQueries.CheckOnClick = True
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Text = "Remove"
        Me.uiBtnRemove.Location = New System.Drawing.Point(12, 224)
        Me.uiBtnAdvanced.Name = "uiBtnAdvanced"
        Me.uiBtnAdvanced.Text = "Advanced Query..."
        Me.uiBtnAdvanced.Location = New System.Drawing.Point(95, 224)
        Me.uiBtnAdvanced.Size = New System.Drawing.Size(110, 23)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.Location = New System.Drawing.Point(216, 224)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(297, 224)
        Me.ClientSize = New System.Drawing.Size(384, 259)
        Me.Controls.Add(Me.lstQueries)
        Me.Controls.Add(Me.uiBtnRemove)
        Me.Controls.Add(Me.uiBtnAdvanced)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.CancelButton = Me.uiBtnCancel
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmLookup"
        Me.Text = "Lookup Rules"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lstQueries As System.Windows.Forms.CheckedListBox
    Friend WithEvents uiBtnRemove As System.Windows.Forms.Button
    Friend WithEvents uiBtnAdvanced As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
End Class
