<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutomationEmailOptions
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
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutomationEmailOptions))
        Me.RepositoryItemFontEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemFontEdit()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uibtnOK = New Janus.Windows.EditControls.UIButton()
        Me.txtEMAILSubject = New System.Windows.Forms.TextBox()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.radEmailField = New System.Windows.Forms.RadioButton()
        Me.radEmailText = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtEMAILTo = New System.Windows.Forms.TextBox()
        Me.uibtnInsertFieldSubject = New Janus.Windows.EditControls.UIButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEMAILAttachmentName = New System.Windows.Forms.TextBox()
        Me.cboEMAILTo = New Janus.Windows.EditControls.UIComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtEMAILCc = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEMAILBcc = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlFill = New System.Windows.Forms.Panel()
        Me.txtEMAILBody = New System.Windows.Forms.TextBox()
        Me.pnlReport = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.uibtnInsertFieldHTML = New Janus.Windows.EditControls.UIButton()
        Me.pnlToolbar = New System.Windows.Forms.Panel()
        Me.BarButtonGroup3 = New DevExpress.XtraBars.BarButtonGroup()
        Me.barbtnFontFamily = New DevExpress.XtraBars.BarEditItem()
        Me.barbtnOpen = New DevExpress.XtraBars.BarButtonItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.RepositoryItemFontEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.pnlFill.SuspendLayout()
        Me.pnlReport.SuspendLayout()
        Me.pnlToolbar.SuspendLayout()
        Me.SuspendLayout()
        '
        'RepositoryItemFontEdit4
        '
        Me.RepositoryItemFontEdit4.AutoHeight = False
        Me.RepositoryItemFontEdit4.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines)), New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemFontEdit4.Name = "RepositoryItemFontEdit4"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(736, 9)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 5
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uibtnOK
        '
        Me.uibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uibtnOK.Location = New System.Drawing.Point(620, 9)
        Me.uibtnOK.Name = "uibtnOK"
        Me.uibtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uibtnOK.TabIndex = 4
        Me.uibtnOK.Text = "OK"
        '
        'txtEMAILSubject
        '
        Me.txtEMAILSubject.Location = New System.Drawing.Point(71, 173)
        Me.txtEMAILSubject.Name = "txtEMAILSubject"
        Me.txtEMAILSubject.Size = New System.Drawing.Size(347, 20)
        Me.txtEMAILSubject.TabIndex = 6
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.Button1)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.radEmailField)
        Me.pnlTop.Controls.Add(Me.radEmailText)
        Me.pnlTop.Controls.Add(Me.Label9)
        Me.pnlTop.Controls.Add(Me.txtEMAILTo)
        Me.pnlTop.Controls.Add(Me.uibtnInsertFieldSubject)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.txtEMAILAttachmentName)
        Me.pnlTop.Controls.Add(Me.cboEMAILTo)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.txtEMAILCc)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.txtEMAILBcc)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.txtEMAILSubject)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(854, 205)
        Me.pnlTop.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(264, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(196, 13)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "(These fields are from the SQL statment)"
        '
        'radEmailField
        '
        Me.radEmailField.AutoSize = True
        Me.radEmailField.Location = New System.Drawing.Point(68, 57)
        Me.radEmailField.Name = "radEmailField"
        Me.radEmailField.Size = New System.Drawing.Size(176, 17)
        Me.radEmailField.TabIndex = 33
        Me.radEmailField.TabStop = True
        Me.radEmailField.Text = "Select the email field to email to."
        Me.radEmailField.UseVisualStyleBackColor = True
        '
        'radEmailText
        '
        Me.radEmailText.AutoSize = True
        Me.radEmailText.Location = New System.Drawing.Point(68, 30)
        Me.radEmailText.Name = "radEmailText"
        Me.radEmailText.Size = New System.Drawing.Size(192, 17)
        Me.radEmailText.TabIndex = 32
        Me.radEmailText.TabStop = True
        Me.radEmailText.Text = "Manually enter the email to send to:"
        Me.radEmailText.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(610, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(197, 13)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "(Leave blank to use the report file name)"
        '
        'txtEMAILTo
        '
        Me.txtEMAILTo.Location = New System.Drawing.Point(266, 28)
        Me.txtEMAILTo.Name = "txtEMAILTo"
        Me.txtEMAILTo.Size = New System.Drawing.Size(236, 20)
        Me.txtEMAILTo.TabIndex = 30
        '
        'uibtnInsertFieldSubject
        '
        Me.uibtnInsertFieldSubject.ImageHorizontalAlignment = CType(2, Janus.Windows.EditControls.ImageHorizontalAlignment)
        Me.uibtnInsertFieldSubject.ImageKey = "RibbonUserDesigner_BackColor.png"
        Me.uibtnInsertFieldSubject.Location = New System.Drawing.Point(469, 168)
        Me.uibtnInsertFieldSubject.Name = "uibtnInsertFieldSubject"
        Me.uibtnInsertFieldSubject.Size = New System.Drawing.Size(150, 25)
        Me.uibtnInsertFieldSubject.TabIndex = 28
        Me.uibtnInsertFieldSubject.Text = "Insert field into subject line"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(608, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(192, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "When attaching the report rename it to:"
        '
        'txtEMAILAttachmentName
        '
        Me.txtEMAILAttachmentName.Location = New System.Drawing.Point(609, 28)
        Me.txtEMAILAttachmentName.Name = "txtEMAILAttachmentName"
        Me.txtEMAILAttachmentName.Size = New System.Drawing.Size(227, 20)
        Me.txtEMAILAttachmentName.TabIndex = 15
        '
        'cboEMAILTo
        '
        Me.cboEMAILTo.ComboStyle = CType(1, Janus.Windows.EditControls.ComboStyle)
        Me.cboEMAILTo.Location = New System.Drawing.Point(266, 55)
        Me.cboEMAILTo.Name = "cboEMAILTo"
        Me.cboEMAILTo.Size = New System.Drawing.Size(236, 20)
        Me.cboEMAILTo.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "To:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Cc:"
        '
        'txtEMAILCc
        '
        Me.txtEMAILCc.Location = New System.Drawing.Point(72, 105)
        Me.txtEMAILCc.Name = "txtEMAILCc"
        Me.txtEMAILCc.Size = New System.Drawing.Size(380, 20)
        Me.txtEMAILCc.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 134)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Bcc:"
        '
        'txtEMAILBcc
        '
        Me.txtEMAILBcc.Location = New System.Drawing.Point(72, 131)
        Me.txtEMAILBcc.Name = "txtEMAILBcc"
        Me.txtEMAILBcc.Size = New System.Drawing.Size(380, 20)
        Me.txtEMAILBcc.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Subject:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(69, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(271, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "NOTE - Both body and subject line support merge fields."
        '
        'pnlFill
        '
        Me.pnlFill.Controls.Add(Me.Button2)
        Me.pnlFill.Controls.Add(Me.txtEMAILBody)
        Me.pnlFill.Controls.Add(Me.pnlReport)
        Me.pnlFill.Controls.Add(Me.Label8)
        Me.pnlFill.Controls.Add(Me.uibtnInsertFieldHTML)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(0, 205)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.pnlFill.Size = New System.Drawing.Size(854, 418)
        Me.pnlFill.TabIndex = 8
        '
        'txtEMAILBody
        '
        Me.txtEMAILBody.Location = New System.Drawing.Point(70, 20)
        Me.txtEMAILBody.Multiline = True
        Me.txtEMAILBody.Name = "txtEMAILBody"
        Me.txtEMAILBody.Size = New System.Drawing.Size(751, 138)
        Me.txtEMAILBody.TabIndex = 7
        '
        'pnlReport
        '
        Me.pnlReport.BackColor = System.Drawing.Color.Silver
        Me.pnlReport.Controls.Add(Me.Label10)
        Me.pnlReport.Location = New System.Drawing.Point(71, 158)
        Me.pnlReport.Name = "pnlReport"
        Me.pnlReport.Size = New System.Drawing.Size(749, 221)
        Me.pnlReport.TabIndex = 30
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(118, 99)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(507, 24)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Report will be placed here below any notes you add above."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Body :"
        '
        'uibtnInsertFieldHTML
        '
        Me.uibtnInsertFieldHTML.ImageHorizontalAlignment = CType(2, Janus.Windows.EditControls.ImageHorizontalAlignment)
        Me.uibtnInsertFieldHTML.ImageKey = "RibbonUserDesigner_BackColor.png"
        Me.uibtnInsertFieldHTML.Location = New System.Drawing.Point(70, 390)
        Me.uibtnInsertFieldHTML.Name = "uibtnInsertFieldHTML"
        Me.uibtnInsertFieldHTML.Size = New System.Drawing.Size(150, 25)
        Me.uibtnInsertFieldHTML.TabIndex = 29
        Me.uibtnInsertFieldHTML.Text = "Insert field into body"
        '
        'pnlToolbar
        '
        Me.pnlToolbar.Controls.Add(Me.uiBtnCancel)
        Me.pnlToolbar.Controls.Add(Me.uibtnOK)
        Me.pnlToolbar.Controls.Add(Me.Label7)
        Me.pnlToolbar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlToolbar.Location = New System.Drawing.Point(0, 623)
        Me.pnlToolbar.Name = "pnlToolbar"
        Me.pnlToolbar.Size = New System.Drawing.Size(854, 48)
        Me.pnlToolbar.TabIndex = 8
        '
        'BarButtonGroup3
        '
        Me.BarButtonGroup3.Caption = "BarButtonGroup3"
        Me.BarButtonGroup3.Id = 28
        Me.BarButtonGroup3.Name = "BarButtonGroup3"
        '
        'barbtnFontFamily
        '
        Me.barbtnFontFamily.Caption = "BarEditItem2"
        Me.barbtnFontFamily.Edit = Me.RepositoryItemFontEdit4
        Me.barbtnFontFamily.Id = 65
        Me.barbtnFontFamily.Name = "barbtnFontFamily"
        '
        'barbtnOpen
        '
        Me.barbtnOpen.Caption = "Open"
        Me.barbtnOpen.Id = 6
        Me.barbtnOpen.Name = "barbtnOpen"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.ImageIndex = 7
        Me.Button1.Location = New System.Drawing.Point(424, 173)
        Me.Button1.Name = "Button1"
        Me.Button1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Button1.Size = New System.Drawing.Size(27, 23)
        Me.Button1.TabIndex = 318
        Me.Button1.Text = "<>"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.ImageIndex = 7
        Me.Button2.Location = New System.Drawing.Point(38, 158)
        Me.Button2.Name = "Button2"
        Me.Button2.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Button2.Size = New System.Drawing.Size(27, 23)
        Me.Button2.TabIndex = 318
        Me.Button2.Text = "<>"
        '
        'frmAutomationEmailOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(854, 671)
        Me.Controls.Add(Me.pnlFill)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlToolbar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutomationEmailOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Design Email"
        CType(Me.RepositoryItemFontEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlFill.ResumeLayout(False)
        Me.pnlFill.PerformLayout()
        Me.pnlReport.ResumeLayout(False)
        Me.pnlReport.PerformLayout()
        Me.pnlToolbar.ResumeLayout(False)
        Me.pnlToolbar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtEMAILSubject As System.Windows.Forms.TextBox
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents pnlToolbar As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEMAILCc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEMAILBcc As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboEMAILTo As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtEMAILAttachmentName As System.Windows.Forms.TextBox
    Friend WithEvents BarButtonGroup3 As DevExpress.XtraBars.BarButtonGroup
    Friend WithEvents barbtnFontFamily As DevExpress.XtraBars.BarEditItem
    Friend WithEvents barbtnOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents uibtnInsertFieldSubject As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnInsertFieldHTML As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtEMAILTo As System.Windows.Forms.TextBox
    Friend WithEvents txtEMAILBody As System.Windows.Forms.TextBox
    Friend WithEvents RepositoryItemFontEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemFontEdit
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlReport As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents radEmailField As System.Windows.Forms.RadioButton
    Friend WithEvents radEmailText As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
