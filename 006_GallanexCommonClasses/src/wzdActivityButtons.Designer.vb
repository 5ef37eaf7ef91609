<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdActivityButtons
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
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboActivityType = New Janus.Windows.EditControls.UIComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboAnchorField = New Janus.Windows.EditControls.UIComboBox()
        Me.numDayOffset = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboOffsetType = New Janus.Windows.EditControls.UIComboBox()
        Me.cboRegarding = New Janus.Windows.EditControls.UIComboBox()
        Me.cboTime = New Janus.Windows.EditControls.UIComboBox()
        Me.numMinutes = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlExtend = New System.Windows.Forms.Panel()
        Me.chkExtend = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtButtonText = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.btnImage = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnDesign = New DevExpress.XtraEditors.DropDownButton()
        Me.btnImageRemove = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkEdit = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboUsers = New Janus.Windows.EditControls.UIComboBox()
        Me.chkUseUser = New System.Windows.Forms.CheckBox()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.numDayOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExtend.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.ButtonOK)
        Me.pnlBottonMaster.Controls.Add(Me.ButtonCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 409)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(425, 65)
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancel.Location = New System.Drawing.Point(313, 23)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(100, 30)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOK.Location = New System.Drawing.Point(207, 23)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(100, 30)
        Me.ButtonOK.TabIndex = 0
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 144)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Activity Type:"
        '
        'cboActivityType
        '
        Me.cboActivityType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboActivityType.Location = New System.Drawing.Point(97, 140)
        Me.cboActivityType.Name = "cboActivityType"
        Me.cboActivityType.Size = New System.Drawing.Size(246, 20)
        Me.cboActivityType.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Start Date:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Start Time:"
        '
        'cboAnchorField
        '
        Me.cboAnchorField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboAnchorField.Location = New System.Drawing.Point(78, 11)
        Me.cboAnchorField.Name = "cboAnchorField"
        Me.cboAnchorField.Size = New System.Drawing.Size(218, 20)
        Me.cboAnchorField.TabIndex = 0
        '
        'numDayOffset
        '
        Me.numDayOffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numDayOffset.Location = New System.Drawing.Point(78, 41)
        Me.numDayOffset.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numDayOffset.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.numDayOffset.Name = "numDayOffset"
        Me.numDayOffset.Size = New System.Drawing.Size(71, 20)
        Me.numDayOffset.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Reguarding:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Date offset:"
        '
        'cboOffsetType
        '
        Me.cboOffsetType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "Calendar Days"
        UiComboBoxItem1.Value = "Calendar Days"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "Business Days"
        UiComboBoxItem2.Value = "Business Days"
        Me.cboOffsetType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2})
        Me.cboOffsetType.Location = New System.Drawing.Point(162, 41)
        Me.cboOffsetType.Name = "cboOffsetType"
        Me.cboOffsetType.Size = New System.Drawing.Size(134, 20)
        Me.cboOffsetType.TabIndex = 2
        '
        'cboRegarding
        '
        Me.cboRegarding.Location = New System.Drawing.Point(78, 101)
        Me.cboRegarding.Name = "cboRegarding"
        Me.cboRegarding.Size = New System.Drawing.Size(218, 20)
        Me.cboRegarding.TabIndex = 5
        '
        'cboTime
        '
        Me.cboTime.Location = New System.Drawing.Point(78, 71)
        Me.cboTime.Name = "cboTime"
        Me.cboTime.Size = New System.Drawing.Size(71, 20)
        Me.cboTime.TabIndex = 3
        '
        'numMinutes
        '
        Me.numMinutes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numMinutes.Location = New System.Drawing.Point(162, 71)
        Me.numMinutes.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numMinutes.Name = "numMinutes"
        Me.numMinutes.Size = New System.Drawing.Size(71, 20)
        Me.numMinutes.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(239, 77)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "minutes"
        '
        'pnlExtend
        '
        Me.pnlExtend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlExtend.Controls.Add(Me.Label8)
        Me.pnlExtend.Controls.Add(Me.Label2)
        Me.pnlExtend.Controls.Add(Me.numMinutes)
        Me.pnlExtend.Controls.Add(Me.Label3)
        Me.pnlExtend.Controls.Add(Me.cboAnchorField)
        Me.pnlExtend.Controls.Add(Me.cboTime)
        Me.pnlExtend.Controls.Add(Me.numDayOffset)
        Me.pnlExtend.Controls.Add(Me.cboRegarding)
        Me.pnlExtend.Controls.Add(Me.Label4)
        Me.pnlExtend.Controls.Add(Me.cboOffsetType)
        Me.pnlExtend.Controls.Add(Me.Label6)
        Me.pnlExtend.Enabled = False
        Me.pnlExtend.Location = New System.Drawing.Point(97, 220)
        Me.pnlExtend.Name = "pnlExtend"
        Me.pnlExtend.Size = New System.Drawing.Size(310, 136)
        Me.pnlExtend.TabIndex = 7
        '
        'chkExtend
        '
        Me.chkExtend.AutoSize = True
        Me.chkExtend.Location = New System.Drawing.Point(97, 200)
        Me.chkExtend.Name = "chkExtend"
        Me.chkExtend.Size = New System.Drawing.Size(249, 17)
        Me.chkExtend.TabIndex = 6
        Me.chkExtend.Text = "Use these values when creating a new activity."
        Me.chkExtend.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(61, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Text:"
        '
        'txtButtonText
        '
        Me.txtButtonText.AlignLabel = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtButtonText.AlignText = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.BackGroundColor = System.Drawing.Color.White
        Me.txtButtonText.BorderColor = System.Drawing.Color.DarkGray
        Me.txtButtonText.BorderSize = 1
        Me.txtButtonText.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtButtonText.CornerDiameter = 4
        Me.txtButtonText.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtButtonText.DateValue = New Date(CType(0, Long))
        Me.txtButtonText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.FontColor = System.Drawing.Color.Black
        Me.txtButtonText.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.hasPickList = False
        Me.txtButtonText.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtButtonText.isReadOnly = False
        Me.txtButtonText.LabelText = Nothing
        Me.txtButtonText.LabelWidth = 90
        Me.txtButtonText.LayoutFieldText = ""
        Me.txtButtonText.LayoutLabelText = ""
        Me.txtButtonText.Location = New System.Drawing.Point(97, 71)
        Me.txtButtonText.MultiLine = False
        Me.txtButtonText.Name = "txtButtonText"
        Me.txtButtonText.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtButtonText.ShowLabel = False
        Me.txtButtonText.Size = New System.Drawing.Size(157, 24)
        Me.txtButtonText.SoftenUnFocus = True
        Me.txtButtonText.TabIndex = 1
        Me.txtButtonText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.Value = ""
        '
        'btnImage
        '
        Me.btnImage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImage.Location = New System.Drawing.Point(97, 106)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Size = New System.Drawing.Size(157, 26)
        Me.btnImage.TabIndex = 2
        Me.btnImage.Text = "Select Image"
        Me.btnImage.UseVisualStyleBackColor = True
        '
        'uiBtnDesign
        '
        Me.uiBtnDesign.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.uiBtnDesign.ImageOptions.ImageIndex = 2
        Me.uiBtnDesign.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnDesign.Location = New System.Drawing.Point(97, 21)
        Me.uiBtnDesign.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDesign.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnDesign.Name = "uiBtnDesign"
        Me.uiBtnDesign.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDesign.Size = New System.Drawing.Size(157, 37)
        Me.uiBtnDesign.TabIndex = 0
        '
        'btnImageRemove
        '
        Me.btnImageRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageRemove.Location = New System.Drawing.Point(260, 106)
        Me.btnImageRemove.Name = "btnImageRemove"
        Me.btnImageRemove.Size = New System.Drawing.Size(83, 26)
        Me.btnImageRemove.TabIndex = 3
        Me.btnImageRemove.Text = "Remove"
        Me.btnImageRemove.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(44, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 249
        Me.Label7.Text = "Preview:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(53, 112)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 250
        Me.Label9.Text = "Image:"
        '
        'chkEdit
        '
        Me.chkEdit.AutoSize = True
        Me.chkEdit.Location = New System.Drawing.Point(97, 172)
        Me.chkEdit.Name = "chkEdit"
        Me.chkEdit.Size = New System.Drawing.Size(122, 17)
        Me.chkEdit.TabIndex = 5
        Me.chkEdit.Text = "Open Activity to Edit"
        Me.chkEdit.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(21, 374)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 252
        Me.Label10.Text = "Assign To:"
        '
        'cboUsers
        '
        Me.cboUsers.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboUsers.Enabled = False
        Me.cboUsers.Location = New System.Drawing.Point(176, 371)
        Me.cboUsers.Name = "cboUsers"
        Me.cboUsers.Size = New System.Drawing.Size(218, 20)
        Me.cboUsers.TabIndex = 8
        '
        'chkUseUser
        '
        Me.chkUseUser.AutoSize = True
        Me.chkUseUser.Location = New System.Drawing.Point(97, 373)
        Me.chkUseUser.Name = "chkUseUser"
        Me.chkUseUser.Size = New System.Drawing.Size(82, 17)
        Me.chkUseUser.TabIndex = 253
        Me.chkUseUser.Text = "Always use:"
        Me.chkUseUser.UseVisualStyleBackColor = True
        '
        'wzdActivityButtons
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(425, 474)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cboUsers)
        Me.Controls.Add(Me.chkEdit)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnImageRemove)
        Me.Controls.Add(Me.uiBtnDesign)
        Me.Controls.Add(Me.btnImage)
        Me.Controls.Add(Me.txtButtonText)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkExtend)
        Me.Controls.Add(Me.pnlExtend)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboActivityType)
        Me.Controls.Add(Me.chkUseUser)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdActivityButtons"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Activity Property"
        Me.Controls.SetChildIndex(Me.chkUseUser, 0)
        Me.Controls.SetChildIndex(Me.cboActivityType, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.pnlExtend, 0)
        Me.Controls.SetChildIndex(Me.chkExtend, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.txtButtonText, 0)
        Me.Controls.SetChildIndex(Me.btnImage, 0)
        Me.Controls.SetChildIndex(Me.uiBtnDesign, 0)
        Me.Controls.SetChildIndex(Me.btnImageRemove, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.chkEdit, 0)
        Me.Controls.SetChildIndex(Me.cboUsers, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.numDayOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExtend.ResumeLayout(False)
        Me.pnlExtend.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboActivityType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboAnchorField As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents numDayOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboOffsetType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboRegarding As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboTime As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents numMinutes As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlExtend As System.Windows.Forms.Panel
    Friend WithEvents chkExtend As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtButtonText As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents btnImage As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnDesign As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageRemove As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkEdit As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboUsers As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkUseUser As System.Windows.Forms.CheckBox
End Class
