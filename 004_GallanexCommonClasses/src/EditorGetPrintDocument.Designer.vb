<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditorGetPrintDocument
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
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UIComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditorGetPrintDocument))
        Me.lstTemplates = New System.Windows.Forms.ListBox()
        Me.chkPreviewEmail = New DevExpress.XtraEditors.CheckEdit()
        Me.cboBefore = New Janus.Windows.EditControls.UIComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboAfter = New Janus.Windows.EditControls.UIComboBox()
        Me.btnSelectEmailTemplate = New Janus.Windows.EditControls.UIButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.chkPreviewEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstTemplates
        '
        Me.lstTemplates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTemplates.FormattingEnabled = True
        Me.lstTemplates.Location = New System.Drawing.Point(12, 12)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(232, 121)
        Me.lstTemplates.TabIndex = 0
        '
        'chkPreviewEmail
        '
        Me.chkPreviewEmail.EditValue = True
        Me.chkPreviewEmail.Location = New System.Drawing.Point(480, 27)
        Me.chkPreviewEmail.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkPreviewEmail.Name = "chkPreviewEmail"
        Me.chkPreviewEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPreviewEmail.Properties.Appearance.Options.UseBackColor = True
        Me.chkPreviewEmail.Properties.Caption = "Preview email before sending"
        Me.chkPreviewEmail.Size = New System.Drawing.Size(179, 19)
        Me.chkPreviewEmail.TabIndex = 159
        Me.chkPreviewEmail.Visible = False
        '
        'cboBefore
        '
        Me.cboBefore.BackColor = System.Drawing.Color.White
        Me.cboBefore.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = "Same As template"
        UIComboBoxItem1.Value = "Same As template"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "Convert to PDF"
        UIComboBoxItem2.Value = "Convert to PDF"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "Convert to DOC"
        UIComboBoxItem3.Value = "Convert to DOC"
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "Convert to RTF"
        UIComboBoxItem4.Value = "Convert to RTF"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "Convert to Email"
        UIComboBoxItem5.Value = "Convert to Email"
        UIComboBoxItem6.FormatStyle.Alpha = 0
        UIComboBoxItem6.IsSeparator = False
        UIComboBoxItem6.Text = "Convert to Word.PDF"
        UIComboBoxItem6.Value = "Convert to Word.PDF"
        Me.cboBefore.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3, UIComboBoxItem4, UIComboBoxItem5, UIComboBoxItem6})
        Me.cboBefore.Location = New System.Drawing.Point(347, 54)
        Me.cboBefore.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboBefore.Name = "cboBefore"
        Me.cboBefore.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.cboBefore.Size = New System.Drawing.Size(127, 20)
        Me.cboBefore.TabIndex = 154
        Me.cboBefore.Tag = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(296, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 156
        Me.Label3.Text = "Format:"
        '
        'cboAfter
        '
        Me.cboAfter.BackColor = System.Drawing.Color.White
        Me.cboAfter.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem7.FormatStyle.Alpha = 0
        UIComboBoxItem7.IsSeparator = False
        UIComboBoxItem7.Text = "No Action"
        UIComboBoxItem7.Value = "No Action"
        UIComboBoxItem8.FormatStyle.Alpha = 0
        UIComboBoxItem8.IsSeparator = False
        UIComboBoxItem8.Text = "Open document"
        UIComboBoxItem8.Value = "Open document"
        UIComboBoxItem9.FormatStyle.Alpha = 0
        UIComboBoxItem9.IsSeparator = False
        UIComboBoxItem9.Text = "Email as attachment"
        UIComboBoxItem9.Value = "Email as attachment"
        UIComboBoxItem10.FormatStyle.Alpha = 0
        UIComboBoxItem10.IsSeparator = False
        UIComboBoxItem10.Text = "Email as body"
        UIComboBoxItem10.Value = "Email as body"
        UIComboBoxItem11.FormatStyle.Alpha = 0
        UIComboBoxItem11.IsSeparator = False
        UIComboBoxItem11.Text = "Print Document"
        UIComboBoxItem11.Value = "Print Document"
        UIComboBoxItem12.FormatStyle.Alpha = 0
        UIComboBoxItem12.IsSeparator = False
        UIComboBoxItem12.Text = "Fax Document"
        UIComboBoxItem12.Value = "Fax Document"
        Me.cboAfter.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem7, UIComboBoxItem8, UIComboBoxItem9, UIComboBoxItem10, UIComboBoxItem11, UIComboBoxItem12})
        Me.cboAfter.Location = New System.Drawing.Point(347, 26)
        Me.cboAfter.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboAfter.Name = "cboAfter"
        Me.cboAfter.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.cboAfter.Size = New System.Drawing.Size(127, 20)
        Me.cboAfter.TabIndex = 155
        Me.cboAfter.Tag = ""
        '
        'btnSelectEmailTemplate
        '
        Me.btnSelectEmailTemplate.Enabled = False
        Me.btnSelectEmailTemplate.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectEmailTemplate.Location = New System.Drawing.Point(480, 53)
        Me.btnSelectEmailTemplate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSelectEmailTemplate.Name = "btnSelectEmailTemplate"
        Me.btnSelectEmailTemplate.Size = New System.Drawing.Size(179, 22)
        Me.btnSelectEmailTemplate.TabIndex = 158
        Me.btnSelectEmailTemplate.Text = "..."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(263, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 157
        Me.Label4.Text = "Action to take:"
        '
        'btnSave
        '
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.Location = New System.Drawing.Point(449, 163)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(112, 33)
        Me.btnSave.TabIndex = 160
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(567, 163)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 33)
        Me.btnCancel.TabIndex = 161
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'EditorGetPrintDocument
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(712, 215)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.chkPreviewEmail)
        Me.Controls.Add(Me.cboBefore)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboAfter)
        Me.Controls.Add(Me.btnSelectEmailTemplate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lstTemplates)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditorGetPrintDocument"
        Me.Text = "Print Document Options"
        CType(Me.chkPreviewEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstTemplates As System.Windows.Forms.ListBox
    Friend WithEvents chkPreviewEmail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboBefore As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboAfter As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents btnSelectEmailTemplate As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
