Imports Janus.Windows.EditControls
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Classes.CustomControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutomationEmail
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
        Dim UiComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.uibtnOK = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.pnlEmailInfo = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnUseLast = New Janus.Windows.EditControls.UIButton()
        Me.chkSMTPEnableSsl = New System.Windows.Forms.CheckBox()
        Me.uiBtnTestEmail = New Janus.Windows.EditControls.UIButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSMTPPort = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtSMTPEmailAddress = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtSMTPPassword = New Gallanex.Common.Classes.CustomControls.BaseControlUIPassword()
        Me.txtSMTPUserName = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtSMTPFromAddress = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtSMTPClient = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chklstEmailFlds = New System.Windows.Forms.CheckedListBox()
        Me.chkRecordManager = New DevExpress.XtraEditors.CheckEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkManual = New DevExpress.XtraEditors.CheckEdit()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.cboEmailClient = New Janus.Windows.EditControls.UIComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBCC = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtCC = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtTo = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtOutlook = New System.Windows.Forms.Label()
        Me.numAutoSendCount = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.pnlEmailInfo.SuspendLayout()
        CType(Me.chkRecordManager.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManual.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "To email:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "UserName:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 161)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Password:"
        '
        'uibtnOK
        '
        Me.uibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnOK.Location = New System.Drawing.Point(170, 574)
        Me.uibtnOK.Name = "uibtnOK"
        Me.uibtnOK.Size = New System.Drawing.Size(95, 30)
        Me.uibtnOK.TabIndex = 8
        Me.uibtnOK.Text = "OK"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(277, 574)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(95, 30)
        Me.uiBtnCancel.TabIndex = 9
        Me.uiBtnCancel.Text = "Cancel"
        '
        'pnlEmailInfo
        '
        Me.pnlEmailInfo.Controls.Add(Me.Label7)
        Me.pnlEmailInfo.Controls.Add(Me.btnUseLast)
        Me.pnlEmailInfo.Controls.Add(Me.chkSMTPEnableSsl)
        Me.pnlEmailInfo.Controls.Add(Me.uiBtnTestEmail)
        Me.pnlEmailInfo.Controls.Add(Me.Label13)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPPort)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPEmailAddress)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPPassword)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPUserName)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPFromAddress)
        Me.pnlEmailInfo.Controls.Add(Me.txtSMTPClient)
        Me.pnlEmailInfo.Controls.Add(Me.Label1)
        Me.pnlEmailInfo.Controls.Add(Me.Label3)
        Me.pnlEmailInfo.Controls.Add(Me.Label12)
        Me.pnlEmailInfo.Controls.Add(Me.Label2)
        Me.pnlEmailInfo.Controls.Add(Me.Label4)
        Me.pnlEmailInfo.Controls.Add(Me.Label5)
        Me.pnlEmailInfo.Enabled = False
        Me.pnlEmailInfo.Location = New System.Drawing.Point(-4, 492)
        Me.pnlEmailInfo.Name = "pnlEmailInfo"
        Me.pnlEmailInfo.Size = New System.Drawing.Size(375, 173)
        Me.pnlEmailInfo.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(253, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 332
        Me.Label7.Text = "for tesing only"
        '
        'btnUseLast
        '
        Me.btnUseLast.Location = New System.Drawing.Point(216, 179)
        Me.btnUseLast.Name = "btnUseLast"
        Me.btnUseLast.Size = New System.Drawing.Size(130, 30)
        Me.btnUseLast.TabIndex = 331
        Me.btnUseLast.Text = "Use Last Credentials"
        '
        'chkSMTPEnableSsl
        '
        Me.chkSMTPEnableSsl.AutoSize = True
        Me.chkSMTPEnableSsl.Location = New System.Drawing.Point(256, 93)
        Me.chkSMTPEnableSsl.Name = "chkSMTPEnableSsl"
        Me.chkSMTPEnableSsl.Size = New System.Drawing.Size(90, 17)
        Me.chkSMTPEnableSsl.TabIndex = 5
        Me.chkSMTPEnableSsl.Text = "Enable SSL"
        Me.chkSMTPEnableSsl.UseVisualStyleBackColor = True
        '
        'uiBtnTestEmail
        '
        Me.uiBtnTestEmail.Location = New System.Drawing.Point(96, 179)
        Me.uiBtnTestEmail.Name = "uiBtnTestEmail"
        Me.uiBtnTestEmail.Size = New System.Drawing.Size(114, 30)
        Me.uiBtnTestEmail.TabIndex = 330
        Me.uiBtnTestEmail.Text = "Send Test Email"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(170, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "try  80 or 25"
        '
        'txtSMTPPort
        '
        Me.txtSMTPPort.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSMTPPort.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPPort.BackGroundColor = System.Drawing.Color.White
        Me.txtSMTPPort.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSMTPPort.BorderSize = 1
        Me.txtSMTPPort.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSMTPPort.CornerDiameter = 4
        Me.txtSMTPPort.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtSMTPPort.DateValue = New Date(CType(0, Long))
        Me.txtSMTPPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPPort.FontColor = System.Drawing.Color.Black
        Me.txtSMTPPort.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPPort.hasPickList = False
        Me.txtSMTPPort.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.bsLine
        Me.txtSMTPPort.isReadOnly = False
        Me.txtSMTPPort.LabelText = Nothing
        Me.txtSMTPPort.LabelWidth = 90
        Me.txtSMTPPort.LayoutFieldText = ""
        Me.txtSMTPPort.LayoutLabelText = ""
        Me.txtSMTPPort.Location = New System.Drawing.Point(96, 91)
        Me.txtSMTPPort.MultiLine = False
        Me.txtSMTPPort.Name = "txtSMTPPort"
        Me.txtSMTPPort.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtSMTPPort.ShowLabel = False
        Me.txtSMTPPort.Size = New System.Drawing.Size(64, 24)
        Me.txtSMTPPort.SoftenUnFocus = True
        Me.txtSMTPPort.TabIndex = 3
        Me.txtSMTPPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPPort.Value = "80"
        '
        'txtSMTPEmailAddress
        '
        Me.txtSMTPEmailAddress.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSMTPEmailAddress.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPEmailAddress.BackGroundColor = System.Drawing.Color.White
        Me.txtSMTPEmailAddress.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSMTPEmailAddress.BorderSize = 1
        Me.txtSMTPEmailAddress.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSMTPEmailAddress.CornerDiameter = 4
        Me.txtSMTPEmailAddress.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtSMTPEmailAddress.DateValue = New Date(CType(0, Long))
        Me.txtSMTPEmailAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPEmailAddress.FontColor = System.Drawing.Color.Black
        Me.txtSMTPEmailAddress.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPEmailAddress.hasPickList = False
        Me.txtSMTPEmailAddress.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.bsLine
        Me.txtSMTPEmailAddress.isReadOnly = False
        Me.txtSMTPEmailAddress.LabelText = Nothing
        Me.txtSMTPEmailAddress.LabelWidth = 90
        Me.txtSMTPEmailAddress.LayoutFieldText = ""
        Me.txtSMTPEmailAddress.LayoutLabelText = ""
        Me.txtSMTPEmailAddress.Location = New System.Drawing.Point(96, 3)
        Me.txtSMTPEmailAddress.MultiLine = False
        Me.txtSMTPEmailAddress.Name = "txtSMTPEmailAddress"
        Me.txtSMTPEmailAddress.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtSMTPEmailAddress.ShowLabel = False
        Me.txtSMTPEmailAddress.Size = New System.Drawing.Size(153, 24)
        Me.txtSMTPEmailAddress.SoftenUnFocus = True
        Me.txtSMTPEmailAddress.TabIndex = 0
        Me.txtSMTPEmailAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPEmailAddress.Value = "Your@email.address"
        '
        'txtSMTPPassword
        '
        Me.txtSMTPPassword.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSMTPPassword.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPPassword.BackGroundColor = System.Drawing.Color.White
        Me.txtSMTPPassword.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSMTPPassword.BorderSize = 1
        Me.txtSMTPPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSMTPPassword.CornerDiameter = 4
        Me.txtSMTPPassword.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtSMTPPassword.DateValue = New Date(CType(0, Long))
        Me.txtSMTPPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPPassword.FontColor = System.Drawing.Color.Black
        Me.txtSMTPPassword.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPPassword.hasPickList = False
        Me.txtSMTPPassword.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.bsLine
        Me.txtSMTPPassword.isReadOnly = False
        Me.txtSMTPPassword.LabelText = Nothing
        Me.txtSMTPPassword.LabelWidth = 90
        Me.txtSMTPPassword.LayoutFieldText = ""
        Me.txtSMTPPassword.LayoutLabelText = ""
        Me.txtSMTPPassword.Location = New System.Drawing.Point(96, 150)
        Me.txtSMTPPassword.MultiLine = False
        Me.txtSMTPPassword.Name = "txtSMTPPassword"
        Me.txtSMTPPassword.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtSMTPPassword.ShowLabel = False
        Me.txtSMTPPassword.Size = New System.Drawing.Size(249, 24)
        Me.txtSMTPPassword.SoftenUnFocus = True
        Me.txtSMTPPassword.TabIndex = 7
        Me.txtSMTPPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPPassword.Value = ""
        '
        'txtSMTPUserName
        '
        Me.txtSMTPUserName.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSMTPUserName.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPUserName.BackGroundColor = System.Drawing.Color.White
        Me.txtSMTPUserName.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSMTPUserName.BorderSize = 1
        Me.txtSMTPUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSMTPUserName.CornerDiameter = 4
        Me.txtSMTPUserName.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtSMTPUserName.DateValue = New Date(CType(0, Long))
        Me.txtSMTPUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPUserName.FontColor = System.Drawing.Color.Black
        Me.txtSMTPUserName.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPUserName.hasPickList = False
        Me.txtSMTPUserName.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.bsLine
        Me.txtSMTPUserName.isReadOnly = False
        Me.txtSMTPUserName.LabelText = Nothing
        Me.txtSMTPUserName.LabelWidth = 90
        Me.txtSMTPUserName.LayoutFieldText = ""
        Me.txtSMTPUserName.LayoutLabelText = ""
        Me.txtSMTPUserName.Location = New System.Drawing.Point(96, 121)
        Me.txtSMTPUserName.MultiLine = False
        Me.txtSMTPUserName.Name = "txtSMTPUserName"
        Me.txtSMTPUserName.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtSMTPUserName.ShowLabel = False
        Me.txtSMTPUserName.Size = New System.Drawing.Size(249, 24)
        Me.txtSMTPUserName.SoftenUnFocus = True
        Me.txtSMTPUserName.TabIndex = 6
        Me.txtSMTPUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPUserName.Value = ""
        '
        'txtSMTPFromAddress
        '
        Me.txtSMTPFromAddress.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSMTPFromAddress.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPFromAddress.BackGroundColor = System.Drawing.Color.White
        Me.txtSMTPFromAddress.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSMTPFromAddress.BorderSize = 1
        Me.txtSMTPFromAddress.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSMTPFromAddress.CornerDiameter = 4
        Me.txtSMTPFromAddress.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtSMTPFromAddress.DateValue = New Date(CType(0, Long))
        Me.txtSMTPFromAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPFromAddress.FontColor = System.Drawing.Color.Black
        Me.txtSMTPFromAddress.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPFromAddress.hasPickList = False
        Me.txtSMTPFromAddress.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.bsLine
        Me.txtSMTPFromAddress.isReadOnly = False
        Me.txtSMTPFromAddress.LabelText = Nothing
        Me.txtSMTPFromAddress.LabelWidth = 90
        Me.txtSMTPFromAddress.LayoutFieldText = ""
        Me.txtSMTPFromAddress.LayoutLabelText = ""
        Me.txtSMTPFromAddress.Location = New System.Drawing.Point(96, 31)
        Me.txtSMTPFromAddress.MultiLine = False
        Me.txtSMTPFromAddress.Name = "txtSMTPFromAddress"
        Me.txtSMTPFromAddress.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtSMTPFromAddress.ShowLabel = False
        Me.txtSMTPFromAddress.Size = New System.Drawing.Size(249, 24)
        Me.txtSMTPFromAddress.SoftenUnFocus = True
        Me.txtSMTPFromAddress.TabIndex = 1
        Me.txtSMTPFromAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPFromAddress.Value = "From@email.address"
        '
        'txtSMTPClient
        '
        Me.txtSMTPClient.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSMTPClient.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPClient.BackGroundColor = System.Drawing.Color.White
        Me.txtSMTPClient.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSMTPClient.BorderSize = 1
        Me.txtSMTPClient.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSMTPClient.CornerDiameter = 4
        Me.txtSMTPClient.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtSMTPClient.DateValue = New Date(CType(0, Long))
        Me.txtSMTPClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPClient.FontColor = System.Drawing.Color.Black
        Me.txtSMTPClient.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSMTPClient.hasPickList = False
        Me.txtSMTPClient.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.bsLine
        Me.txtSMTPClient.isReadOnly = False
        Me.txtSMTPClient.LabelText = Nothing
        Me.txtSMTPClient.LabelWidth = 90
        Me.txtSMTPClient.LayoutFieldText = ""
        Me.txtSMTPClient.LayoutLabelText = ""
        Me.txtSMTPClient.Location = New System.Drawing.Point(96, 61)
        Me.txtSMTPClient.MultiLine = False
        Me.txtSMTPClient.Name = "txtSMTPClient"
        Me.txtSMTPClient.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtSMTPClient.ShowLabel = False
        Me.txtSMTPClient.Size = New System.Drawing.Size(249, 24)
        Me.txtSMTPClient.SoftenUnFocus = True
        Me.txtSMTPClient.TabIndex = 2
        Me.txtSMTPClient.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPClient.Value = "smtpout.secureserver.net"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Client/Host:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(55, 105)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Port:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "From email:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(58, 217)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 323
        Me.Label10.Text = "Cc:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(53, 244)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 322
        Me.Label14.Text = "Bcc:"
        '
        'chklstEmailFlds
        '
        Me.chklstEmailFlds.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.chklstEmailFlds.CheckOnClick = True
        Me.chklstEmailFlds.FormattingEnabled = True
        Me.chklstEmailFlds.Location = New System.Drawing.Point(91, 65)
        Me.chklstEmailFlds.Name = "chklstEmailFlds"
        Me.chklstEmailFlds.Size = New System.Drawing.Size(250, 66)
        Me.chklstEmailFlds.TabIndex = 0
        '
        'chkRecordManager
        '
        Me.chkRecordManager.Location = New System.Drawing.Point(91, 140)
        Me.chkRecordManager.Name = "chkRecordManager"
        Me.chkRecordManager.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRecordManager.Properties.Appearance.Options.UseBackColor = True
        Me.chkRecordManager.Properties.Caption = "Send To The Record Manager's Email"
        Me.chkRecordManager.Size = New System.Drawing.Size(241, 20)
        Me.chkRecordManager.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(60, 188)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 13)
        Me.Label6.TabIndex = 325
        Me.Label6.Text = "To:"
        '
        'chkManual
        '
        Me.chkManual.Location = New System.Drawing.Point(91, 162)
        Me.chkManual.Name = "chkManual"
        Me.chkManual.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkManual.Properties.Appearance.Options.UseBackColor = True
        Me.chkManual.Properties.Caption = "Send To These Additional Emails"
        Me.chkManual.Size = New System.Drawing.Size(249, 20)
        Me.chkManual.TabIndex = 2
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Panel13)
        Me.Panel12.Controls.Add(Me.LabelControl21)
        Me.Panel12.Location = New System.Drawing.Point(12, 283)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(370, 31)
        Me.Panel12.TabIndex = 327
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel13.Location = New System.Drawing.Point(0, 29)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(370, 2)
        Me.Panel13.TabIndex = 238
        '
        'LabelControl21
        '
        Me.LabelControl21.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl21.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LabelControl21.Appearance.Options.UseBackColor = True
        Me.LabelControl21.Appearance.Options.UseFont = True
        Me.LabelControl21.Location = New System.Drawing.Point(5, 7)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(163, 16)
        Me.LabelControl21.TabIndex = 236
        Me.LabelControl21.Text = "Send using Outlook or SMTP"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.LabelControl1)
        Me.Panel1.Location = New System.Drawing.Point(12, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(370, 31)
        Me.Panel1.TabIndex = 328
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 29)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(370, 2)
        Me.Panel2.TabIndex = 238
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 7)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(187, 16)
        Me.LabelControl1.TabIndex = 236
        Me.LabelControl1.Text = "Send Emails to These Addresses"
        '
        'cboEmailClient
        '
        Me.cboEmailClient.BorderStyle = Janus.Windows.UI.BorderStyle.FixedSingle
        Me.cboEmailClient.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboEmailClient.DropListFont = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboEmailClient.Enabled = False
        UiComboBoxItem10.FormatStyle.Alpha = 0
        UiComboBoxItem10.IsSeparator = False
        UiComboBoxItem10.Text = "Send Using Outlook"
        UiComboBoxItem10.Value = "OUTLOOK"
        UiComboBoxItem11.FormatStyle.Alpha = 0
        UiComboBoxItem11.IsSeparator = False
        UiComboBoxItem11.Text = "Send Using SMTP"
        UiComboBoxItem11.Value = "SMTP"
        Me.cboEmailClient.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem10, UiComboBoxItem11})
        Me.cboEmailClient.Location = New System.Drawing.Point(91, 326)
        Me.cboEmailClient.Name = "cboEmailClient"
        Me.cboEmailClient.Size = New System.Drawing.Size(249, 21)
        Me.cboEmailClient.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(89, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(176, 13)
        Me.Label8.TabIndex = 333
        Me.Label8.Text = "Send to these email adresses"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(58, 67)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 13)
        Me.Label9.TabIndex = 334
        Me.Label9.Text = "To:"
        '
        'txtBCC
        '
        Me.txtBCC.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBCC.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBCC.BackGroundColor = System.Drawing.Color.White
        Me.txtBCC.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBCC.BorderSize = 1
        Me.txtBCC.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBCC.CornerDiameter = 4
        Me.txtBCC.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtBCC.DateValue = New Date(CType(0, Long))
        Me.txtBCC.Enabled = False
        Me.txtBCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBCC.FontColor = System.Drawing.Color.Black
        Me.txtBCC.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBCC.hasPickList = False
        Me.txtBCC.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.bsLine
        Me.txtBCC.isReadOnly = False
        Me.txtBCC.LabelText = Nothing
        Me.txtBCC.LabelWidth = 90
        Me.txtBCC.LayoutFieldText = ""
        Me.txtBCC.LayoutLabelText = ""
        Me.txtBCC.Location = New System.Drawing.Point(91, 243)
        Me.txtBCC.MultiLine = False
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtBCC.ShowLabel = False
        Me.txtBCC.Size = New System.Drawing.Size(250, 24)
        Me.txtBCC.SoftenUnFocus = True
        Me.txtBCC.TabIndex = 5
        Me.txtBCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBCC.Value = ""
        '
        'txtCC
        '
        Me.txtCC.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCC.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCC.BackGroundColor = System.Drawing.Color.White
        Me.txtCC.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtCC.BorderSize = 1
        Me.txtCC.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCC.CornerDiameter = 4
        Me.txtCC.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtCC.DateValue = New Date(CType(0, Long))
        Me.txtCC.Enabled = False
        Me.txtCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCC.FontColor = System.Drawing.Color.Black
        Me.txtCC.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCC.hasPickList = False
        Me.txtCC.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.bsLine
        Me.txtCC.isReadOnly = False
        Me.txtCC.LabelText = Nothing
        Me.txtCC.LabelWidth = 90
        Me.txtCC.LayoutFieldText = ""
        Me.txtCC.LayoutLabelText = ""
        Me.txtCC.Location = New System.Drawing.Point(91, 214)
        Me.txtCC.MultiLine = False
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtCC.ShowLabel = False
        Me.txtCC.Size = New System.Drawing.Size(250, 24)
        Me.txtCC.SoftenUnFocus = True
        Me.txtCC.TabIndex = 4
        Me.txtCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCC.Value = ""
        '
        'txtTo
        '
        Me.txtTo.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTo.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTo.BackGroundColor = System.Drawing.Color.White
        Me.txtTo.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtTo.BorderSize = 1
        Me.txtTo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTo.CornerDiameter = 4
        Me.txtTo.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtTo.DateValue = New Date(CType(0, Long))
        Me.txtTo.Enabled = False
        Me.txtTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTo.FontColor = System.Drawing.Color.Black
        Me.txtTo.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTo.hasPickList = False
        Me.txtTo.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.bsLine
        Me.txtTo.isReadOnly = False
        Me.txtTo.LabelText = Nothing
        Me.txtTo.LabelWidth = 90
        Me.txtTo.LayoutFieldText = ""
        Me.txtTo.LayoutLabelText = ""
        Me.txtTo.Location = New System.Drawing.Point(91, 185)
        Me.txtTo.MultiLine = False
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtTo.ShowLabel = False
        Me.txtTo.Size = New System.Drawing.Size(250, 24)
        Me.txtTo.SoftenUnFocus = True
        Me.txtTo.TabIndex = 3
        Me.txtTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTo.Value = ""
        '
        'txtOutlook
        '
        Me.txtOutlook.AutoSize = True
        Me.txtOutlook.Location = New System.Drawing.Point(93, 353)
        Me.txtOutlook.Name = "txtOutlook"
        Me.txtOutlook.Size = New System.Drawing.Size(228, 13)
        Me.txtOutlook.TabIndex = 333
        Me.txtOutlook.Text = "Sent using the default Outlook account"
        Me.txtOutlook.Visible = False
        '
        'numAutoSendCount
        '
        Me.numAutoSendCount.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.numAutoSendCount.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.numAutoSendCount.BackGroundColor = System.Drawing.Color.White
        Me.numAutoSendCount.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.numAutoSendCount.BorderSize = 1
        Me.numAutoSendCount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.numAutoSendCount.CornerDiameter = 4
        Me.numAutoSendCount.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.numAutoSendCount.DateValue = New Date(CType(0, Long))
        Me.numAutoSendCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numAutoSendCount.FontColor = System.Drawing.Color.Black
        Me.numAutoSendCount.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numAutoSendCount.hasPickList = False
        Me.numAutoSendCount.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.bsLine
        Me.numAutoSendCount.isReadOnly = False
        Me.numAutoSendCount.LabelText = Nothing
        Me.numAutoSendCount.LabelWidth = 90
        Me.numAutoSendCount.LayoutFieldText = ""
        Me.numAutoSendCount.LayoutLabelText = ""
        Me.numAutoSendCount.Location = New System.Drawing.Point(92, 382)
        Me.numAutoSendCount.MultiLine = False
        Me.numAutoSendCount.Name = "numAutoSendCount"
        Me.numAutoSendCount.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.numAutoSendCount.ShowLabel = False
        Me.numAutoSendCount.Size = New System.Drawing.Size(64, 24)
        Me.numAutoSendCount.SoftenUnFocus = True
        Me.numAutoSendCount.TabIndex = 7
        Me.numAutoSendCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.numAutoSendCount.Value = "200"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(42, 330)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 13)
        Me.Label15.TabIndex = 337
        Me.Label15.Text = "Email:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(46, 388)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 13)
        Me.Label16.TabIndex = 338
        Me.Label16.Text = "Limit:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(89, 410)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(210, 13)
        Me.Label17.TabIndex = 339
        Me.Label17.Text = "Should not be set to more then 500"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(89, 426)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(229, 13)
        Me.Label11.TabIndex = 340
        Me.Label11.Text = "or your email account may get banned"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(89, 442)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(129, 13)
        Me.Label18.TabIndex = 341
        Me.Label18.Text = "for being a spammer."
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(88, 461)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(117, 13)
        Me.LinkLabel1.TabIndex = 342
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "FTC CAN-SPAM Act"
        '
        'frmAutomationEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(384, 611)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.numAutoSendCount)
        Me.Controls.Add(Me.txtOutlook)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cboEmailClient)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.chkManual)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.chkRecordManager)
        Me.Controls.Add(Me.chklstEmailFlds)
        Me.Controls.Add(Me.txtBCC)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uibtnOK)
        Me.Controls.Add(Me.pnlEmailInfo)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutomationEmail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sender Email"
        Me.pnlEmailInfo.ResumeLayout(False)
        Me.pnlEmailInfo.PerformLayout()
        CType(Me.chkRecordManager.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManual.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSMTPUserName As BaseControlUICharacter
    Friend WithEvents txtSMTPEmailAddress As BaseControlUICharacter
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents uibtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPFromAddress As BaseControlUICharacter
    Friend WithEvents pnlEmailInfo As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTo As BaseControlUICharacter
    Friend WithEvents txtCC As BaseControlUICharacter
    Friend WithEvents txtBCC As BaseControlUICharacter
    Friend WithEvents chklstEmailFlds As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkRecordManager As CheckEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkManual As CheckEdit
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl21 As LabelControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl1 As LabelControl
    Friend WithEvents cboEmailClient As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents uiBtnTestEmail As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnUseLast As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkSMTPEnableSsl As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPPort As BaseControlUICharacter
    Friend WithEvents txtSMTPClient As BaseControlUICharacter
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtSMTPPassword As BaseControlUIPassword
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtOutlook As Label
    Friend WithEvents numAutoSendCount As BaseControlUICharacter
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As LinkLabel
End Class
