<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAttributes
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblReportName = New System.Windows.Forms.Label()
        Me.txtReportName = New System.Windows.Forms.TextBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.txtCategory = New System.Windows.Forms.TextBox()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.txtAuthor = New System.Windows.Forms.TextBox()
        Me.lblSecurity = New System.Windows.Forms.Label()
        Me.cboSecurity = New System.Windows.Forms.ComboBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.chkHideReportRunner = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        Me.lblReportName.Location = New System.Drawing.Point(12, 15)
        Me.lblReportName.Size = New System.Drawing.Size(80, 20)
        Me.lblReportName.Text = "Report name:"
        Me.txtReportName.Location = New System.Drawing.Point(100, 12)
        Me.txtReportName.Size = New System.Drawing.Size(300, 20)
        Me.txtReportName.Name = "txtReportName"
        '
        Me.lblCategory.Location = New System.Drawing.Point(12, 43)
        Me.lblCategory.Size = New System.Drawing.Size(80, 20)
        Me.lblCategory.Text = "Category:"
        Me.txtCategory.Location = New System.Drawing.Point(100, 40)
        Me.txtCategory.Size = New System.Drawing.Size(300, 20)
        Me.txtCategory.Name = "txtCategory"
        '
        Me.lblAuthor.Location = New System.Drawing.Point(12, 71)
        Me.lblAuthor.Size = New System.Drawing.Size(80, 20)
        Me.lblAuthor.Text = "Author:"
        Me.txtAuthor.Location = New System.Drawing.Point(100, 68)
        Me.txtAuthor.Size = New System.Drawing.Size(300, 20)
        Me.txtAuthor.Name = "txtAuthor"
        '
        Me.lblSecurity.Location = New System.Drawing.Point(12, 99)
        Me.lblSecurity.Size = New System.Drawing.Size(80, 20)
        Me.lblSecurity.Text = "Security:"
        Me.cboSecurity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecurity.Location = New System.Drawing.Point(100, 96)
        Me.cboSecurity.Size = New System.Drawing.Size(150, 21)
        Me.cboSecurity.Name = "cboSecurity"
        '
        Me.lblDescription.Location = New System.Drawing.Point(12, 127)
        Me.lblDescription.Size = New System.Drawing.Size(80, 20)
        Me.lblDescription.Text = "Description:"
        Me.txtDescription.Location = New System.Drawing.Point(100, 124)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Size = New System.Drawing.Size(300, 80)
        Me.txtDescription.Name = "txtDescription"
        '
        Me.chkHideReportRunner.Location = New System.Drawing.Point(100, 212)
        Me.chkHideReportRunner.Size = New System.Drawing.Size(300, 20)
        Me.chkHideReportRunner.Text = "Hide in the report runner"
        Me.chkHideReportRunner.Name = "chkHideReportRunner"
        '
        Me.btnOK.Location = New System.Drawing.Point(244, 244)
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        Me.btnOK.Name = "btnOK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(325, 244)
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.Name = "btnCancel"
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(414, 280)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblReportName, Me.txtReportName, Me.lblCategory, Me.txtCategory, Me.lblAuthor, Me.txtAuthor, Me.lblSecurity, Me.cboSecurity, Me.lblDescription, Me.txtDescription, Me.chkHideReportRunner, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAttributes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblReportName As System.Windows.Forms.Label
    Friend WithEvents txtReportName As System.Windows.Forms.TextBox
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents txtCategory As System.Windows.Forms.TextBox
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents lblSecurity As System.Windows.Forms.Label
    Friend WithEvents cboSecurity As System.Windows.Forms.ComboBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents chkHideReportRunner As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
