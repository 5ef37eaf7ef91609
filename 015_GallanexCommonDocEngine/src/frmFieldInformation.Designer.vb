<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFieldInformation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFieldInformation))
        Me.btnRemove = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.chkDeleteable = New DevExpress.XtraEditors.CheckEdit
        Me.chkDoubledInputPosition = New DevExpress.XtraEditors.CheckEdit
        Me.chkEditable = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowActivated = New DevExpress.XtraEditors.CheckEdit
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtText = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.UiComboBox1 = New Janus.Windows.EditControls.UIComboBox
        Me.SuspendLayout()
        '
        'btnRemove
        '
        Me.btnRemove.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnRemove.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Location = New System.Drawing.Point(55, 180)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(100, 30)
        Me.btnRemove.TabIndex = 130
        Me.btnRemove.Text = "&Delete"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(328, 180)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 129
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(215, 180)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 30)
        Me.btnOK.TabIndex = 131
        Me.btnOK.Text = "&OK"
        '
        'chkDeleteable
        '
        Me.chkDeleteable.AutoSize = True
        Me.chkDeleteable.Location = New System.Drawing.Point(133, 121)
        Me.chkDeleteable.Name = "chkDeleteable"
        Me.chkDeleteable.Size = New System.Drawing.Size(77, 17)
        Me.chkDeleteable.TabIndex = 132
        Me.chkDeleteable.Text = "Deleteable"
        '
        'chkDoubledInputPosition
        '
        Me.chkDoubledInputPosition.AutoSize = True
        Me.chkDoubledInputPosition.Location = New System.Drawing.Point(275, 1)
        Me.chkDoubledInputPosition.Name = "chkDoubledInputPosition"
        Me.chkDoubledInputPosition.Size = New System.Drawing.Size(133, 17)
        Me.chkDoubledInputPosition.TabIndex = 133
        Me.chkDoubledInputPosition.Text = "Doubled Input Position"
        Me.chkDoubledInputPosition.Visible = False
        '
        'chkEditable
        '
        Me.chkEditable.AutoSize = True
        Me.chkEditable.Location = New System.Drawing.Point(55, 121)
        Me.chkEditable.Name = "chkEditable"
        Me.chkEditable.Size = New System.Drawing.Size(64, 17)
        Me.chkEditable.TabIndex = 134
        Me.chkEditable.Text = "Editable"
        '
        'chkShowActivated
        '
        Me.chkShowActivated.AutoSize = True
        Me.chkShowActivated.Location = New System.Drawing.Point(228, 121)
        Me.chkShowActivated.Name = "chkShowActivated"
        Me.chkShowActivated.Size = New System.Drawing.Size(137, 17)
        Me.chkShowActivated.TabIndex = 135
        Me.chkShowActivated.Text = "Select the field on entry"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(55, 24)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(373, 20)
        Me.txtName.TabIndex = 136
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Name:"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(55, 55)
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(373, 20)
        Me.txtText.TabIndex = 138
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 139
        Me.Label2.Text = "Text:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(7, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "Format:"
        '
        'UiComboBox1
        '
        Me.UiComboBox1.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiComboBox1.Enabled = False
        Me.UiComboBox1.Location = New System.Drawing.Point(55, 85)
        Me.UiComboBox1.Name = "UiComboBox1"
        Me.UiComboBox1.Size = New System.Drawing.Size(373, 20)
        Me.UiComboBox1.TabIndex = 141
        '
        'frmFieldInformation
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(440, 222)
        Me.Controls.Add(Me.UiComboBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.chkShowActivated)
        Me.Controls.Add(Me.chkEditable)
        Me.Controls.Add(Me.chkDoubledInputPosition)
        Me.Controls.Add(Me.chkDeleteable)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFieldInformation"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACT Field Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents chkDeleteable As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoubledInputPosition As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEditable As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowActivated As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UiComboBox1 As Janus.Windows.EditControls.UIComboBox
End Class
