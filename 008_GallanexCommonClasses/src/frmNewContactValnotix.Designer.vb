<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewContactValnotix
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
        Me.btnCreateContact = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFName = New System.Windows.Forms.TextBox
        Me.txtConsultingRate = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtLinks = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtConsultingCurrency = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.dteStart1 = New System.Windows.Forms.DateTimePicker
        Me.dteEnd1 = New System.Windows.Forms.DateTimePicker
        Me.txtNote1 = New System.Windows.Forms.TextBox
        Me.txtNote2 = New System.Windows.Forms.TextBox
        Me.dteStart2 = New System.Windows.Forms.DateTimePicker
        Me.dteEnd2 = New System.Windows.Forms.DateTimePicker
        Me.txtNote3 = New System.Windows.Forms.TextBox
        Me.dteStart3 = New System.Windows.Forms.DateTimePicker
        Me.dteEnd3 = New System.Windows.Forms.DateTimePicker
        Me.txtNote4 = New System.Windows.Forms.TextBox
        Me.dteStart4 = New System.Windows.Forms.DateTimePicker
        Me.dteEnd4 = New System.Windows.Forms.DateTimePicker
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtCompany4 = New System.Windows.Forms.TextBox
        Me.txtCompany3 = New System.Windows.Forms.TextBox
        Me.txtCompany2 = New System.Windows.Forms.TextBox
        Me.txtCompany1 = New System.Windows.Forms.TextBox
        Me.cboIDStatus = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'btnCreateContact
        '
        Me.btnCreateContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreateContact.Location = New System.Drawing.Point(274, 502)
        Me.btnCreateContact.Name = "btnCreateContact"
        Me.btnCreateContact.Size = New System.Drawing.Size(126, 37)
        Me.btnCreateContact.TabIndex = 24
        Me.btnCreateContact.Text = "Save Contact"
        Me.btnCreateContact.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Name"
        '
        'txtFName
        '
        Me.txtFName.Location = New System.Drawing.Point(102, 25)
        Me.txtFName.Name = "txtFName"
        Me.txtFName.Size = New System.Drawing.Size(297, 20)
        Me.txtFName.TabIndex = 0
        '
        'txtConsultingRate
        '
        Me.txtConsultingRate.Location = New System.Drawing.Point(102, 77)
        Me.txtConsultingRate.Name = "txtConsultingRate"
        Me.txtConsultingRate.Size = New System.Drawing.Size(297, 20)
        Me.txtConsultingRate.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Consulting Rate"
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(102, 103)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(297, 20)
        Me.txtPhone.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Phone"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(102, 129)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(297, 20)
        Me.txtEmail.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Email"
        '
        'txtLinks
        '
        Me.txtLinks.Location = New System.Drawing.Point(102, 155)
        Me.txtLinks.Name = "txtLinks"
        Me.txtLinks.Size = New System.Drawing.Size(297, 20)
        Me.txtLinks.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Links"
        '
        'txtConsultingCurrency
        '
        Me.txtConsultingCurrency.Location = New System.Drawing.Point(102, 51)
        Me.txtConsultingCurrency.Name = "txtConsultingCurrency"
        Me.txtConsultingCurrency.Size = New System.Drawing.Size(297, 20)
        Me.txtConsultingCurrency.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Currency"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(135, 237)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Work Experience"
        '
        'dteStart1
        '
        Me.dteStart1.CustomFormat = " "
        Me.dteStart1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dteStart1.Location = New System.Drawing.Point(10, 286)
        Me.dteStart1.Name = "dteStart1"
        Me.dteStart1.Size = New System.Drawing.Size(98, 20)
        Me.dteStart1.TabIndex = 8
        Me.dteStart1.Value = New Date(2014, 2, 7, 0, 0, 0, 0)
        '
        'dteEnd1
        '
        Me.dteEnd1.CustomFormat = " "
        Me.dteEnd1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dteEnd1.Location = New System.Drawing.Point(112, 286)
        Me.dteEnd1.Name = "dteEnd1"
        Me.dteEnd1.Size = New System.Drawing.Size(98, 20)
        Me.dteEnd1.TabIndex = 9
        Me.dteEnd1.Value = New Date(2014, 2, 7, 0, 0, 0, 0)
        '
        'txtNote1
        '
        Me.txtNote1.Location = New System.Drawing.Point(216, 286)
        Me.txtNote1.Multiline = True
        Me.txtNote1.Name = "txtNote1"
        Me.txtNote1.Size = New System.Drawing.Size(183, 20)
        Me.txtNote1.TabIndex = 10
        '
        'txtNote2
        '
        Me.txtNote2.Location = New System.Drawing.Point(216, 338)
        Me.txtNote2.Multiline = True
        Me.txtNote2.Name = "txtNote2"
        Me.txtNote2.Size = New System.Drawing.Size(183, 20)
        Me.txtNote2.TabIndex = 14
        '
        'dteStart2
        '
        Me.dteStart2.CustomFormat = " "
        Me.dteStart2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dteStart2.Location = New System.Drawing.Point(10, 338)
        Me.dteStart2.Name = "dteStart2"
        Me.dteStart2.Size = New System.Drawing.Size(98, 20)
        Me.dteStart2.TabIndex = 12
        Me.dteStart2.Value = New Date(2014, 2, 7, 0, 0, 0, 0)
        '
        'dteEnd2
        '
        Me.dteEnd2.CustomFormat = " "
        Me.dteEnd2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dteEnd2.Location = New System.Drawing.Point(112, 338)
        Me.dteEnd2.Name = "dteEnd2"
        Me.dteEnd2.Size = New System.Drawing.Size(98, 20)
        Me.dteEnd2.TabIndex = 13
        Me.dteEnd2.Value = New Date(2014, 2, 7, 0, 0, 0, 0)
        '
        'txtNote3
        '
        Me.txtNote3.Location = New System.Drawing.Point(216, 390)
        Me.txtNote3.Multiline = True
        Me.txtNote3.Name = "txtNote3"
        Me.txtNote3.Size = New System.Drawing.Size(183, 20)
        Me.txtNote3.TabIndex = 18
        '
        'dteStart3
        '
        Me.dteStart3.CustomFormat = " "
        Me.dteStart3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dteStart3.Location = New System.Drawing.Point(10, 390)
        Me.dteStart3.Name = "dteStart3"
        Me.dteStart3.Size = New System.Drawing.Size(98, 20)
        Me.dteStart3.TabIndex = 16
        Me.dteStart3.Value = New Date(2014, 2, 7, 0, 0, 0, 0)
        '
        'dteEnd3
        '
        Me.dteEnd3.CustomFormat = " "
        Me.dteEnd3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dteEnd3.Location = New System.Drawing.Point(112, 390)
        Me.dteEnd3.Name = "dteEnd3"
        Me.dteEnd3.Size = New System.Drawing.Size(98, 20)
        Me.dteEnd3.TabIndex = 17
        Me.dteEnd3.Value = New Date(2014, 2, 7, 0, 0, 0, 0)
        '
        'txtNote4
        '
        Me.txtNote4.Location = New System.Drawing.Point(216, 442)
        Me.txtNote4.Multiline = True
        Me.txtNote4.Name = "txtNote4"
        Me.txtNote4.Size = New System.Drawing.Size(183, 20)
        Me.txtNote4.TabIndex = 22
        '
        'dteStart4
        '
        Me.dteStart4.CustomFormat = " "
        Me.dteStart4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dteStart4.Location = New System.Drawing.Point(10, 442)
        Me.dteStart4.Name = "dteStart4"
        Me.dteStart4.Size = New System.Drawing.Size(98, 20)
        Me.dteStart4.TabIndex = 20
        Me.dteStart4.Value = New Date(2014, 2, 7, 0, 0, 0, 0)
        '
        'dteEnd4
        '
        Me.dteEnd4.CustomFormat = " "
        Me.dteEnd4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dteEnd4.Location = New System.Drawing.Point(112, 442)
        Me.dteEnd4.Name = "dteEnd4"
        Me.dteEnd4.Size = New System.Drawing.Size(98, 20)
        Me.dteEnd4.TabIndex = 21
        Me.dteEnd4.Value = New Date(2014, 2, 7, 0, 0, 0, 0)
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 261)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 13)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Start Date"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(115, 261)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 13)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "End Date"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(219, 261)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 13)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Title/Company"
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(103, 181)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(297, 20)
        Me.txtCompany.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 181)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Company"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 207)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "ID/Status"
        '
        'txtCompany4
        '
        Me.txtCompany4.Location = New System.Drawing.Point(216, 468)
        Me.txtCompany4.Multiline = True
        Me.txtCompany4.Name = "txtCompany4"
        Me.txtCompany4.Size = New System.Drawing.Size(183, 20)
        Me.txtCompany4.TabIndex = 23
        '
        'txtCompany3
        '
        Me.txtCompany3.Location = New System.Drawing.Point(216, 416)
        Me.txtCompany3.Multiline = True
        Me.txtCompany3.Name = "txtCompany3"
        Me.txtCompany3.Size = New System.Drawing.Size(183, 20)
        Me.txtCompany3.TabIndex = 19
        '
        'txtCompany2
        '
        Me.txtCompany2.Location = New System.Drawing.Point(216, 364)
        Me.txtCompany2.Multiline = True
        Me.txtCompany2.Name = "txtCompany2"
        Me.txtCompany2.Size = New System.Drawing.Size(183, 20)
        Me.txtCompany2.TabIndex = 15
        '
        'txtCompany1
        '
        Me.txtCompany1.Location = New System.Drawing.Point(216, 312)
        Me.txtCompany1.Multiline = True
        Me.txtCompany1.Name = "txtCompany1"
        Me.txtCompany1.Size = New System.Drawing.Size(183, 20)
        Me.txtCompany1.TabIndex = 11
        '
        'cboIDStatus
        '
        Me.cboIDStatus.FormattingEnabled = True
        Me.cboIDStatus.Location = New System.Drawing.Point(103, 207)
        Me.cboIDStatus.Name = "cboIDStatus"
        Me.cboIDStatus.Size = New System.Drawing.Size(297, 21)
        Me.cboIDStatus.TabIndex = 7
        '
        'frmNewContactValnotix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(412, 551)
        Me.Controls.Add(Me.cboIDStatus)
        Me.Controls.Add(Me.txtCompany1)
        Me.Controls.Add(Me.txtCompany2)
        Me.Controls.Add(Me.txtCompany3)
        Me.Controls.Add(Me.txtCompany4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtCompany)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtNote4)
        Me.Controls.Add(Me.dteStart4)
        Me.Controls.Add(Me.dteEnd4)
        Me.Controls.Add(Me.txtNote3)
        Me.Controls.Add(Me.dteStart3)
        Me.Controls.Add(Me.dteEnd3)
        Me.Controls.Add(Me.txtNote2)
        Me.Controls.Add(Me.dteStart2)
        Me.Controls.Add(Me.dteEnd2)
        Me.Controls.Add(Me.txtNote1)
        Me.Controls.Add(Me.dteEnd1)
        Me.Controls.Add(Me.dteStart1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtConsultingCurrency)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtLinks)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtConsultingRate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCreateContact)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewContactValnotix"
        Me.Text = "New Contact"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCreateContact As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFName As System.Windows.Forms.TextBox
    Friend WithEvents txtConsultingRate As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLinks As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtConsultingCurrency As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dteStart1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dteEnd1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtNote1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNote2 As System.Windows.Forms.TextBox
    Friend WithEvents dteStart2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dteEnd2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtNote3 As System.Windows.Forms.TextBox
    Friend WithEvents dteStart3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dteEnd3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtNote4 As System.Windows.Forms.TextBox
    Friend WithEvents dteStart4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dteEnd4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCompany4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCompany3 As System.Windows.Forms.TextBox
    Friend WithEvents txtCompany2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCompany1 As System.Windows.Forms.TextBox
    Friend WithEvents cboIDStatus As System.Windows.Forms.ComboBox
End Class
