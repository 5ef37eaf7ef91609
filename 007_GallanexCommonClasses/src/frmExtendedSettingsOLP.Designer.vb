<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtendedSettingsOLP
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
        Me.GroupBoxGallanex4 = New System.Windows.Forms.GroupBox
        Me.txtEntityName = New System.Windows.Forms.TextBox
        Me.LabelGallanex12 = New System.Windows.Forms.Label
        Me.GroupBoxGallanex3 = New System.Windows.Forms.GroupBox
        Me.LabelGallanex7 = New System.Windows.Forms.Label
        Me.NumStatus = New System.Windows.Forms.NumericUpDown
        Me.LabelGallanex6 = New System.Windows.Forms.Label
        Me.txtStatus4 = New System.Windows.Forms.TextBox
        Me.txtStatus3 = New System.Windows.Forms.TextBox
        Me.txtStatus2 = New System.Windows.Forms.TextBox
        Me.txtStatus1 = New System.Windows.Forms.TextBox
        Me.lblStatus4 = New System.Windows.Forms.Label
        Me.lblStatus3 = New System.Windows.Forms.Label
        Me.lblStatus2 = New System.Windows.Forms.Label
        Me.lblStatus1 = New System.Windows.Forms.Label
        Me.GroupBoxGallanex2 = New System.Windows.Forms.GroupBox
        Me.LabelGallanex2 = New System.Windows.Forms.Label
        Me.LabelGallanex1 = New System.Windows.Forms.Label
        Me.txtContacts = New System.Windows.Forms.TextBox
        Me.txtIsPrivate = New System.Windows.Forms.TextBox
        Me.txtOpen = New System.Windows.Forms.TextBox
        Me.txtProbability = New System.Windows.Forms.TextBox
        Me.txtCompanies = New System.Windows.Forms.TextBox
        Me.chkContact = New System.Windows.Forms.CheckBox
        Me.chkPrivate = New System.Windows.Forms.CheckBox
        Me.chkOpen = New System.Windows.Forms.CheckBox
        Me.chkProbability = New System.Windows.Forms.CheckBox
        Me.chkCompanies = New System.Windows.Forms.CheckBox
        Me.txtGroups = New System.Windows.Forms.TextBox
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.txtEstCloseDate = New System.Windows.Forms.TextBox
        Me.txtStage = New System.Windows.Forms.TextBox
        Me.txtProcess = New System.Windows.Forms.TextBox
        Me.txtOpportunityName = New System.Windows.Forms.TextBox
        Me.chkGroups = New System.Windows.Forms.CheckBox
        Me.chkStatus = New System.Windows.Forms.CheckBox
        Me.chkEstCloseDate = New System.Windows.Forms.CheckBox
        Me.chkStage = New System.Windows.Forms.CheckBox
        Me.chkProcess = New System.Windows.Forms.CheckBox
        Me.chkOppName = New System.Windows.Forms.CheckBox
        Me.GroupBoxGallanex1 = New System.Windows.Forms.GroupBox
        Me.LabelGallanex3 = New System.Windows.Forms.Label
        Me.LabelGallanex4 = New System.Windows.Forms.Label
        Me.txtActivities = New System.Windows.Forms.TextBox
        Me.txtNotesDetails = New System.Windows.Forms.TextBox
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.txtUserFields = New System.Windows.Forms.TextBox
        Me.txtBilltoShipto = New System.Windows.Forms.TextBox
        Me.txtProductsServices = New System.Windows.Forms.TextBox
        Me.chkActivities = New System.Windows.Forms.CheckBox
        Me.chkNotesDetails = New System.Windows.Forms.CheckBox
        Me.chkInformation = New System.Windows.Forms.CheckBox
        Me.chkUserFields = New System.Windows.Forms.CheckBox
        Me.chkBilltoShipto = New System.Windows.Forms.CheckBox
        Me.chkProdctsServices = New System.Windows.Forms.CheckBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBoxGallanex4.SuspendLayout()
        Me.GroupBoxGallanex3.SuspendLayout()
        CType(Me.NumStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxGallanex2.SuspendLayout()
        Me.GroupBoxGallanex1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxGallanex4
        '
        Me.GroupBoxGallanex4.Controls.Add(Me.txtEntityName)
        Me.GroupBoxGallanex4.Controls.Add(Me.LabelGallanex12)
        Me.GroupBoxGallanex4.Location = New System.Drawing.Point(13, 12)
        Me.GroupBoxGallanex4.Name = "GroupBoxGallanex4"
        Me.GroupBoxGallanex4.Size = New System.Drawing.Size(259, 51)
        Me.GroupBoxGallanex4.TabIndex = 78
        Me.GroupBoxGallanex4.TabStop = False
        Me.GroupBoxGallanex4.Text = "Entity/View name"
        '
        'txtEntityName
        '
        Me.txtEntityName.Location = New System.Drawing.Point(129, 19)
        Me.txtEntityName.Name = "txtEntityName"
        Me.txtEntityName.Size = New System.Drawing.Size(120, 20)
        Me.txtEntityName.TabIndex = 52
        '
        'LabelGallanex12
        '
        Me.LabelGallanex12.AutoSize = True
        Me.LabelGallanex12.Location = New System.Drawing.Point(15, 22)
        Me.LabelGallanex12.Name = "LabelGallanex12"
        Me.LabelGallanex12.Size = New System.Drawing.Size(98, 13)
        Me.LabelGallanex12.TabIndex = 72
        Me.LabelGallanex12.Text = "Entity / View Name"
        '
        'GroupBoxGallanex3
        '
        Me.GroupBoxGallanex3.Controls.Add(Me.LabelGallanex7)
        Me.GroupBoxGallanex3.Controls.Add(Me.NumStatus)
        Me.GroupBoxGallanex3.Controls.Add(Me.LabelGallanex6)
        Me.GroupBoxGallanex3.Controls.Add(Me.txtStatus4)
        Me.GroupBoxGallanex3.Controls.Add(Me.txtStatus3)
        Me.GroupBoxGallanex3.Controls.Add(Me.txtStatus2)
        Me.GroupBoxGallanex3.Controls.Add(Me.txtStatus1)
        Me.GroupBoxGallanex3.Controls.Add(Me.lblStatus4)
        Me.GroupBoxGallanex3.Controls.Add(Me.lblStatus3)
        Me.GroupBoxGallanex3.Controls.Add(Me.lblStatus2)
        Me.GroupBoxGallanex3.Controls.Add(Me.lblStatus1)
        Me.GroupBoxGallanex3.Location = New System.Drawing.Point(287, 191)
        Me.GroupBoxGallanex3.Name = "GroupBoxGallanex3"
        Me.GroupBoxGallanex3.Size = New System.Drawing.Size(268, 139)
        Me.GroupBoxGallanex3.TabIndex = 63
        Me.GroupBoxGallanex3.TabStop = False
        Me.GroupBoxGallanex3.Text = "Status on 'Edit' window"
        '
        'LabelGallanex7
        '
        Me.LabelGallanex7.AutoSize = True
        Me.LabelGallanex7.Location = New System.Drawing.Point(177, 25)
        Me.LabelGallanex7.Name = "LabelGallanex7"
        Me.LabelGallanex7.Size = New System.Drawing.Size(61, 13)
        Me.LabelGallanex7.TabIndex = 74
        Me.LabelGallanex7.Text = "# to display"
        '
        'NumStatus
        '
        Me.NumStatus.Location = New System.Drawing.Point(129, 25)
        Me.NumStatus.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.NumStatus.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumStatus.Name = "NumStatus"
        Me.NumStatus.Size = New System.Drawing.Size(42, 20)
        Me.NumStatus.TabIndex = 73
        Me.NumStatus.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'LabelGallanex6
        '
        Me.LabelGallanex6.AutoSize = True
        Me.LabelGallanex6.Location = New System.Drawing.Point(24, 29)
        Me.LabelGallanex6.Name = "LabelGallanex6"
        Me.LabelGallanex6.Size = New System.Drawing.Size(105, 13)
        Me.LabelGallanex6.TabIndex = 71
        Me.LabelGallanex6.Text = "Number in Statuses :"
        '
        'txtStatus4
        '
        Me.txtStatus4.Location = New System.Drawing.Point(129, 105)
        Me.txtStatus4.Name = "txtStatus4"
        Me.txtStatus4.Size = New System.Drawing.Size(120, 20)
        Me.txtStatus4.TabIndex = 55
        '
        'txtStatus3
        '
        Me.txtStatus3.Location = New System.Drawing.Point(129, 86)
        Me.txtStatus3.Name = "txtStatus3"
        Me.txtStatus3.Size = New System.Drawing.Size(120, 20)
        Me.txtStatus3.TabIndex = 54
        '
        'txtStatus2
        '
        Me.txtStatus2.Location = New System.Drawing.Point(129, 67)
        Me.txtStatus2.Name = "txtStatus2"
        Me.txtStatus2.Size = New System.Drawing.Size(120, 20)
        Me.txtStatus2.TabIndex = 53
        '
        'txtStatus1
        '
        Me.txtStatus1.Location = New System.Drawing.Point(129, 48)
        Me.txtStatus1.Name = "txtStatus1"
        Me.txtStatus1.Size = New System.Drawing.Size(120, 20)
        Me.txtStatus1.TabIndex = 52
        '
        'lblStatus4
        '
        Me.lblStatus4.AutoSize = True
        Me.lblStatus4.Location = New System.Drawing.Point(47, 109)
        Me.lblStatus4.Name = "lblStatus4"
        Me.lblStatus4.Size = New System.Drawing.Size(83, 13)
        Me.lblStatus4.TabIndex = 77
        Me.lblStatus4.Text = "Status 4 Name :"
        '
        'lblStatus3
        '
        Me.lblStatus3.AutoSize = True
        Me.lblStatus3.Location = New System.Drawing.Point(47, 90)
        Me.lblStatus3.Name = "lblStatus3"
        Me.lblStatus3.Size = New System.Drawing.Size(83, 13)
        Me.lblStatus3.TabIndex = 76
        Me.lblStatus3.Text = "Status 3 Name :"
        '
        'lblStatus2
        '
        Me.lblStatus2.AutoSize = True
        Me.lblStatus2.Location = New System.Drawing.Point(47, 71)
        Me.lblStatus2.Name = "lblStatus2"
        Me.lblStatus2.Size = New System.Drawing.Size(83, 13)
        Me.lblStatus2.TabIndex = 75
        Me.lblStatus2.Text = "Status 2 Name :"
        '
        'lblStatus1
        '
        Me.lblStatus1.AutoSize = True
        Me.lblStatus1.Location = New System.Drawing.Point(47, 52)
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(83, 13)
        Me.lblStatus1.TabIndex = 72
        Me.lblStatus1.Text = "Status 1 Name :"
        '
        'GroupBoxGallanex2
        '
        Me.GroupBoxGallanex2.Controls.Add(Me.LabelGallanex2)
        Me.GroupBoxGallanex2.Controls.Add(Me.LabelGallanex1)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtContacts)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtIsPrivate)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtOpen)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtProbability)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtCompanies)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkContact)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkPrivate)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkOpen)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkProbability)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkCompanies)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtGroups)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtStatus)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtEstCloseDate)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtStage)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtProcess)
        Me.GroupBoxGallanex2.Controls.Add(Me.txtOpportunityName)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkGroups)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkStatus)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkEstCloseDate)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkStage)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkProcess)
        Me.GroupBoxGallanex2.Controls.Add(Me.chkOppName)
        Me.GroupBoxGallanex2.Location = New System.Drawing.Point(13, 70)
        Me.GroupBoxGallanex2.Name = "GroupBoxGallanex2"
        Me.GroupBoxGallanex2.Size = New System.Drawing.Size(260, 260)
        Me.GroupBoxGallanex2.TabIndex = 62
        Me.GroupBoxGallanex2.TabStop = False
        Me.GroupBoxGallanex2.Text = "Text Boxes on 'Edit' window"
        '
        'LabelGallanex2
        '
        Me.LabelGallanex2.AutoSize = True
        Me.LabelGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGallanex2.Location = New System.Drawing.Point(124, 21)
        Me.LabelGallanex2.Name = "LabelGallanex2"
        Me.LabelGallanex2.Size = New System.Drawing.Size(104, 13)
        Me.LabelGallanex2.TabIndex = 70
        Me.LabelGallanex2.Text = "Rename this item"
        '
        'LabelGallanex1
        '
        Me.LabelGallanex1.AutoSize = True
        Me.LabelGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGallanex1.Location = New System.Drawing.Point(15, 21)
        Me.LabelGallanex1.Name = "LabelGallanex1"
        Me.LabelGallanex1.Size = New System.Drawing.Size(84, 13)
        Me.LabelGallanex1.TabIndex = 69
        Me.LabelGallanex1.Text = "Hide this item"
        '
        'txtContacts
        '
        Me.txtContacts.Location = New System.Drawing.Point(127, 228)
        Me.txtContacts.Name = "txtContacts"
        Me.txtContacts.Size = New System.Drawing.Size(120, 20)
        Me.txtContacts.TabIndex = 68
        '
        'txtIsPrivate
        '
        Me.txtIsPrivate.Location = New System.Drawing.Point(127, 209)
        Me.txtIsPrivate.Name = "txtIsPrivate"
        Me.txtIsPrivate.Size = New System.Drawing.Size(120, 20)
        Me.txtIsPrivate.TabIndex = 67
        '
        'txtOpen
        '
        Me.txtOpen.Location = New System.Drawing.Point(127, 190)
        Me.txtOpen.Name = "txtOpen"
        Me.txtOpen.Size = New System.Drawing.Size(120, 20)
        Me.txtOpen.TabIndex = 66
        '
        'txtProbability
        '
        Me.txtProbability.Location = New System.Drawing.Point(127, 171)
        Me.txtProbability.Name = "txtProbability"
        Me.txtProbability.Size = New System.Drawing.Size(120, 20)
        Me.txtProbability.TabIndex = 65
        '
        'txtCompanies
        '
        Me.txtCompanies.Location = New System.Drawing.Point(127, 152)
        Me.txtCompanies.Name = "txtCompanies"
        Me.txtCompanies.Size = New System.Drawing.Size(120, 20)
        Me.txtCompanies.TabIndex = 64
        '
        'chkContact
        '
        Me.chkContact.AutoSize = True
        Me.chkContact.Location = New System.Drawing.Point(17, 230)
        Me.chkContact.Name = "chkContact"
        Me.chkContact.Size = New System.Drawing.Size(68, 17)
        Me.chkContact.TabIndex = 62
        Me.chkContact.Text = "Contacts"
        Me.chkContact.UseVisualStyleBackColor = True
        '
        'chkPrivate
        '
        Me.chkPrivate.AutoSize = True
        Me.chkPrivate.Location = New System.Drawing.Point(17, 211)
        Me.chkPrivate.Name = "chkPrivate"
        Me.chkPrivate.Size = New System.Drawing.Size(70, 17)
        Me.chkPrivate.TabIndex = 61
        Me.chkPrivate.Text = "Is Private"
        Me.chkPrivate.UseVisualStyleBackColor = True
        '
        'chkOpen
        '
        Me.chkOpen.AutoSize = True
        Me.chkOpen.Location = New System.Drawing.Point(17, 192)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Size = New System.Drawing.Size(52, 17)
        Me.chkOpen.TabIndex = 60
        Me.chkOpen.Text = "Open"
        Me.chkOpen.UseVisualStyleBackColor = True
        '
        'chkProbability
        '
        Me.chkProbability.AutoSize = True
        Me.chkProbability.Location = New System.Drawing.Point(17, 173)
        Me.chkProbability.Name = "chkProbability"
        Me.chkProbability.Size = New System.Drawing.Size(74, 17)
        Me.chkProbability.TabIndex = 59
        Me.chkProbability.Text = "Probability"
        Me.chkProbability.UseVisualStyleBackColor = True
        '
        'chkCompanies
        '
        Me.chkCompanies.AutoSize = True
        Me.chkCompanies.Location = New System.Drawing.Point(17, 154)
        Me.chkCompanies.Name = "chkCompanies"
        Me.chkCompanies.Size = New System.Drawing.Size(81, 17)
        Me.chkCompanies.TabIndex = 58
        Me.chkCompanies.Text = "Companies:"
        Me.chkCompanies.UseVisualStyleBackColor = True
        '
        'txtGroups
        '
        Me.txtGroups.Location = New System.Drawing.Point(127, 133)
        Me.txtGroups.Name = "txtGroups"
        Me.txtGroups.Size = New System.Drawing.Size(120, 20)
        Me.txtGroups.TabIndex = 57
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(127, 114)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(120, 20)
        Me.txtStatus.TabIndex = 56
        '
        'txtEstCloseDate
        '
        Me.txtEstCloseDate.Location = New System.Drawing.Point(127, 95)
        Me.txtEstCloseDate.Name = "txtEstCloseDate"
        Me.txtEstCloseDate.Size = New System.Drawing.Size(120, 20)
        Me.txtEstCloseDate.TabIndex = 55
        '
        'txtStage
        '
        Me.txtStage.Location = New System.Drawing.Point(127, 76)
        Me.txtStage.Name = "txtStage"
        Me.txtStage.Size = New System.Drawing.Size(120, 20)
        Me.txtStage.TabIndex = 54
        '
        'txtProcess
        '
        Me.txtProcess.Location = New System.Drawing.Point(127, 57)
        Me.txtProcess.Name = "txtProcess"
        Me.txtProcess.Size = New System.Drawing.Size(120, 20)
        Me.txtProcess.TabIndex = 53
        '
        'txtOpportunityName
        '
        Me.txtOpportunityName.Location = New System.Drawing.Point(127, 38)
        Me.txtOpportunityName.Name = "txtOpportunityName"
        Me.txtOpportunityName.Size = New System.Drawing.Size(120, 20)
        Me.txtOpportunityName.TabIndex = 52
        '
        'chkGroups
        '
        Me.chkGroups.AutoSize = True
        Me.chkGroups.Location = New System.Drawing.Point(17, 135)
        Me.chkGroups.Name = "chkGroups"
        Me.chkGroups.Size = New System.Drawing.Size(63, 17)
        Me.chkGroups.TabIndex = 49
        Me.chkGroups.Text = "Groups:"
        Me.chkGroups.UseVisualStyleBackColor = True
        '
        'chkStatus
        '
        Me.chkStatus.AutoSize = True
        Me.chkStatus.Location = New System.Drawing.Point(17, 116)
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Size = New System.Drawing.Size(56, 17)
        Me.chkStatus.TabIndex = 47
        Me.chkStatus.Text = "Status"
        Me.chkStatus.UseVisualStyleBackColor = True
        '
        'chkEstCloseDate
        '
        Me.chkEstCloseDate.AutoSize = True
        Me.chkEstCloseDate.Location = New System.Drawing.Point(17, 97)
        Me.chkEstCloseDate.Name = "chkEstCloseDate"
        Me.chkEstCloseDate.Size = New System.Drawing.Size(99, 17)
        Me.chkEstCloseDate.TabIndex = 45
        Me.chkEstCloseDate.Text = "Est. Close Date"
        Me.chkEstCloseDate.UseVisualStyleBackColor = True
        '
        'chkStage
        '
        Me.chkStage.AutoSize = True
        Me.chkStage.Location = New System.Drawing.Point(17, 78)
        Me.chkStage.Name = "chkStage"
        Me.chkStage.Size = New System.Drawing.Size(54, 17)
        Me.chkStage.TabIndex = 43
        Me.chkStage.Text = "Stage"
        Me.chkStage.UseVisualStyleBackColor = True
        '
        'chkProcess
        '
        Me.chkProcess.AutoSize = True
        Me.chkProcess.Location = New System.Drawing.Point(17, 59)
        Me.chkProcess.Name = "chkProcess"
        Me.chkProcess.Size = New System.Drawing.Size(64, 17)
        Me.chkProcess.TabIndex = 41
        Me.chkProcess.Text = "Process"
        Me.chkProcess.UseVisualStyleBackColor = True
        '
        'chkOppName
        '
        Me.chkOppName.AutoSize = True
        Me.chkOppName.Enabled = False
        Me.chkOppName.Location = New System.Drawing.Point(17, 40)
        Me.chkOppName.Name = "chkOppName"
        Me.chkOppName.Size = New System.Drawing.Size(111, 17)
        Me.chkOppName.TabIndex = 0
        Me.chkOppName.Text = "Opportunity Name"
        Me.chkOppName.UseVisualStyleBackColor = True
        '
        'GroupBoxGallanex1
        '
        Me.GroupBoxGallanex1.Controls.Add(Me.LabelGallanex3)
        Me.GroupBoxGallanex1.Controls.Add(Me.LabelGallanex4)
        Me.GroupBoxGallanex1.Controls.Add(Me.txtActivities)
        Me.GroupBoxGallanex1.Controls.Add(Me.txtNotesDetails)
        Me.GroupBoxGallanex1.Controls.Add(Me.txtInformation)
        Me.GroupBoxGallanex1.Controls.Add(Me.txtUserFields)
        Me.GroupBoxGallanex1.Controls.Add(Me.txtBilltoShipto)
        Me.GroupBoxGallanex1.Controls.Add(Me.txtProductsServices)
        Me.GroupBoxGallanex1.Controls.Add(Me.chkActivities)
        Me.GroupBoxGallanex1.Controls.Add(Me.chkNotesDetails)
        Me.GroupBoxGallanex1.Controls.Add(Me.chkInformation)
        Me.GroupBoxGallanex1.Controls.Add(Me.chkUserFields)
        Me.GroupBoxGallanex1.Controls.Add(Me.chkBilltoShipto)
        Me.GroupBoxGallanex1.Controls.Add(Me.chkProdctsServices)
        Me.GroupBoxGallanex1.Location = New System.Drawing.Point(287, 12)
        Me.GroupBoxGallanex1.Name = "GroupBoxGallanex1"
        Me.GroupBoxGallanex1.Size = New System.Drawing.Size(268, 172)
        Me.GroupBoxGallanex1.TabIndex = 61
        Me.GroupBoxGallanex1.TabStop = False
        Me.GroupBoxGallanex1.Text = "Tabs on 'Edit' window"
        '
        'LabelGallanex3
        '
        Me.LabelGallanex3.AutoSize = True
        Me.LabelGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGallanex3.Location = New System.Drawing.Point(126, 25)
        Me.LabelGallanex3.Name = "LabelGallanex3"
        Me.LabelGallanex3.Size = New System.Drawing.Size(104, 13)
        Me.LabelGallanex3.TabIndex = 72
        Me.LabelGallanex3.Text = "Rename this item"
        '
        'LabelGallanex4
        '
        Me.LabelGallanex4.AutoSize = True
        Me.LabelGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGallanex4.Location = New System.Drawing.Point(10, 25)
        Me.LabelGallanex4.Name = "LabelGallanex4"
        Me.LabelGallanex4.Size = New System.Drawing.Size(84, 13)
        Me.LabelGallanex4.TabIndex = 71
        Me.LabelGallanex4.Text = "Hide this item"
        '
        'txtActivities
        '
        Me.txtActivities.Location = New System.Drawing.Point(129, 140)
        Me.txtActivities.Name = "txtActivities"
        Me.txtActivities.Size = New System.Drawing.Size(120, 20)
        Me.txtActivities.TabIndex = 57
        '
        'txtNotesDetails
        '
        Me.txtNotesDetails.Location = New System.Drawing.Point(129, 121)
        Me.txtNotesDetails.Name = "txtNotesDetails"
        Me.txtNotesDetails.Size = New System.Drawing.Size(120, 20)
        Me.txtNotesDetails.TabIndex = 56
        '
        'txtInformation
        '
        Me.txtInformation.Location = New System.Drawing.Point(129, 102)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(120, 20)
        Me.txtInformation.TabIndex = 55
        '
        'txtUserFields
        '
        Me.txtUserFields.Location = New System.Drawing.Point(129, 83)
        Me.txtUserFields.Name = "txtUserFields"
        Me.txtUserFields.Size = New System.Drawing.Size(120, 20)
        Me.txtUserFields.TabIndex = 54
        '
        'txtBilltoShipto
        '
        Me.txtBilltoShipto.Location = New System.Drawing.Point(129, 64)
        Me.txtBilltoShipto.Name = "txtBilltoShipto"
        Me.txtBilltoShipto.Size = New System.Drawing.Size(120, 20)
        Me.txtBilltoShipto.TabIndex = 53
        '
        'txtProductsServices
        '
        Me.txtProductsServices.Location = New System.Drawing.Point(129, 45)
        Me.txtProductsServices.Name = "txtProductsServices"
        Me.txtProductsServices.Size = New System.Drawing.Size(120, 20)
        Me.txtProductsServices.TabIndex = 52
        '
        'chkActivities
        '
        Me.chkActivities.AutoSize = True
        Me.chkActivities.Location = New System.Drawing.Point(13, 142)
        Me.chkActivities.Name = "chkActivities"
        Me.chkActivities.Size = New System.Drawing.Size(68, 17)
        Me.chkActivities.TabIndex = 49
        Me.chkActivities.Text = "Activities"
        Me.chkActivities.UseVisualStyleBackColor = True
        '
        'chkNotesDetails
        '
        Me.chkNotesDetails.AutoSize = True
        Me.chkNotesDetails.Location = New System.Drawing.Point(13, 123)
        Me.chkNotesDetails.Name = "chkNotesDetails"
        Me.chkNotesDetails.Size = New System.Drawing.Size(91, 17)
        Me.chkNotesDetails.TabIndex = 47
        Me.chkNotesDetails.Text = "Notes/Details"
        Me.chkNotesDetails.UseVisualStyleBackColor = True
        '
        'chkInformation
        '
        Me.chkInformation.AutoSize = True
        Me.chkInformation.Location = New System.Drawing.Point(13, 104)
        Me.chkInformation.Name = "chkInformation"
        Me.chkInformation.Size = New System.Drawing.Size(78, 17)
        Me.chkInformation.TabIndex = 45
        Me.chkInformation.Text = "Information"
        Me.chkInformation.UseVisualStyleBackColor = True
        '
        'chkUserFields
        '
        Me.chkUserFields.AutoSize = True
        Me.chkUserFields.Location = New System.Drawing.Point(13, 85)
        Me.chkUserFields.Name = "chkUserFields"
        Me.chkUserFields.Size = New System.Drawing.Size(78, 17)
        Me.chkUserFields.TabIndex = 43
        Me.chkUserFields.Text = "User Fields"
        Me.chkUserFields.UseVisualStyleBackColor = True
        '
        'chkBilltoShipto
        '
        Me.chkBilltoShipto.AutoSize = True
        Me.chkBilltoShipto.Location = New System.Drawing.Point(13, 66)
        Me.chkBilltoShipto.Name = "chkBilltoShipto"
        Me.chkBilltoShipto.Size = New System.Drawing.Size(95, 17)
        Me.chkBilltoShipto.TabIndex = 41
        Me.chkBilltoShipto.Text = "Bill to / Ship to"
        Me.chkBilltoShipto.UseVisualStyleBackColor = True
        '
        'chkProdctsServices
        '
        Me.chkProdctsServices.AutoSize = True
        Me.chkProdctsServices.Location = New System.Drawing.Point(13, 47)
        Me.chkProdctsServices.Name = "chkProdctsServices"
        Me.chkProdctsServices.Size = New System.Drawing.Size(114, 17)
        Me.chkProdctsServices.TabIndex = 0
        Me.chkProdctsServices.Text = "Products/Services"
        Me.chkProdctsServices.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(172, 342)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 30)
        Me.btnSave.TabIndex = 60
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(288, 342)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 30)
        Me.btnCancel.TabIndex = 59
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmExtendedSettingsOLP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(583, 380)
        Me.Controls.Add(Me.GroupBoxGallanex4)
        Me.Controls.Add(Me.GroupBoxGallanex3)
        Me.Controls.Add(Me.GroupBoxGallanex2)
        Me.Controls.Add(Me.GroupBoxGallanex1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExtendedSettingsOLP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Toolkit "
        Me.GroupBoxGallanex4.ResumeLayout(False)
        Me.GroupBoxGallanex4.PerformLayout()
        Me.GroupBoxGallanex3.ResumeLayout(False)
        Me.GroupBoxGallanex3.PerformLayout()
        CType(Me.NumStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxGallanex2.ResumeLayout(False)
        Me.GroupBoxGallanex2.PerformLayout()
        Me.GroupBoxGallanex1.ResumeLayout(False)
        Me.GroupBoxGallanex1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxGallanex2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtContacts As System.Windows.Forms.TextBox
    Friend WithEvents txtIsPrivate As System.Windows.Forms.TextBox
    Friend WithEvents txtOpen As System.Windows.Forms.TextBox
    Friend WithEvents txtProbability As System.Windows.Forms.TextBox
    Friend WithEvents txtCompanies As System.Windows.Forms.TextBox
    Friend WithEvents chkContact As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrivate As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpen As System.Windows.Forms.CheckBox
    Friend WithEvents chkProbability As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompanies As System.Windows.Forms.CheckBox
    Friend WithEvents txtGroups As System.Windows.Forms.TextBox
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents txtEstCloseDate As System.Windows.Forms.TextBox
    Friend WithEvents txtStage As System.Windows.Forms.TextBox
    Friend WithEvents txtProcess As System.Windows.Forms.TextBox
    Friend WithEvents txtOpportunityName As System.Windows.Forms.TextBox
    Friend WithEvents chkGroups As System.Windows.Forms.CheckBox
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox
    Friend WithEvents chkEstCloseDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkStage As System.Windows.Forms.CheckBox
    Friend WithEvents chkProcess As System.Windows.Forms.CheckBox
    Friend WithEvents chkOppName As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxGallanex1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtActivities As System.Windows.Forms.TextBox
    Friend WithEvents txtNotesDetails As System.Windows.Forms.TextBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents txtUserFields As System.Windows.Forms.TextBox
    Friend WithEvents txtBilltoShipto As System.Windows.Forms.TextBox
    Friend WithEvents txtProductsServices As System.Windows.Forms.TextBox
    Friend WithEvents chkActivities As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotesDetails As System.Windows.Forms.CheckBox
    Friend WithEvents chkInformation As System.Windows.Forms.CheckBox
    Friend WithEvents chkUserFields As System.Windows.Forms.CheckBox
    Friend WithEvents chkBilltoShipto As System.Windows.Forms.CheckBox
    Friend WithEvents chkProdctsServices As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents LabelGallanex2 As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex1 As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex3 As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex4 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxGallanex3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatus1 As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex6 As System.Windows.Forms.Label
    Friend WithEvents txtStatus4 As System.Windows.Forms.TextBox
    Friend WithEvents txtStatus3 As System.Windows.Forms.TextBox
    Friend WithEvents txtStatus2 As System.Windows.Forms.TextBox
    Friend WithEvents txtStatus1 As System.Windows.Forms.TextBox
    Friend WithEvents NumStatus As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelGallanex7 As System.Windows.Forms.Label
    Friend WithEvents lblStatus4 As System.Windows.Forms.Label
    Friend WithEvents lblStatus3 As System.Windows.Forms.Label
    Friend WithEvents lblStatus2 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxGallanex4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEntityName As System.Windows.Forms.TextBox
    Friend WithEvents LabelGallanex12 As System.Windows.Forms.Label

End Class
