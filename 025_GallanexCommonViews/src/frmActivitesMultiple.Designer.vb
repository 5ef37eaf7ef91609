<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class frmActivitesMultiple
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
        Me.OKButton = New System.Windows.Forms.Button()
        Me.uiChkSplit = New System.Windows.Forms.CheckBox()
        Me.lstUsers = New System.Windows.Forms.ListBox()
        Me.chkAllDayEvent = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtStartTime = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDetails = New System.Windows.Forms.TextBox()
        Me.dtStartDate = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtEndTime = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.txtRegarding = New System.Windows.Forms.TextBox()
        Me.cboPriorities = New System.Windows.Forms.ComboBox()
        Me.cboTypes = New System.Windows.Forms.ComboBox()
        Me.dtEndDate = New System.Windows.Forms.DateTimePicker()
        Me.lblCreate1 = New System.Windows.Forms.Label()
        Me.uiBtnCreateNow = New System.Windows.Forms.Button()
        Me.radSelectedUsersSeries = New System.Windows.Forms.TabControl()
        Me.tbActivitySeries = New System.Windows.Forms.TabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadContactRecordManagerSeries = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dtStartDateAnchor = New System.Windows.Forms.DateTimePicker()
        Me.dtStartTimeAnchor = New System.Windows.Forms.DateTimePicker()
        Me.chkSelecteduserisOrganizer = New System.Windows.Forms.CheckBox()
        Me.lstUsersSeries = New System.Windows.Forms.ListBox()
        Me.lstActivitySeries = New System.Windows.Forms.ListBox()
        Me.tbSingleActivity = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.radSelectedUsers = New System.Windows.Forms.RadioButton()
        Me.RadContactRecordManager = New System.Windows.Forms.RadioButton()
        Me.chkUseBanner = New System.Windows.Forms.CheckBox()
        Me.uiBtnChangeLookup = New System.Windows.Forms.Button()
        Me.uiBtnCreateCurrent = New System.Windows.Forms.Button()
        Me.lblCurrentContact = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.radSelectedUsersSeries.SuspendLayout
        Me.tbActivitySeries.SuspendLayout
        Me.tbSingleActivity.SuspendLayout
        Me.SuspendLayout
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OKButton.Location = New System.Drawing.Point(563, 612)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(117, 30)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "&Close"
        Me.OKButton.UseVisualStyleBackColor = false
        '
        'uiChkSplit
        '
        Me.uiChkSplit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.uiChkSplit.Checked = true
        Me.uiChkSplit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiChkSplit.Location = New System.Drawing.Point(350, 322)
        Me.uiChkSplit.Name = "uiChkSplit"
        Me.uiChkSplit.Size = New System.Drawing.Size(306, 44)
        Me.uiChkSplit.TabIndex = 135
        Me.uiChkSplit.Text = "Split new activities between selected users. Each user gets a percentage of the n"& _ 
            "ew activities."
        Me.uiChkSplit.UseVisualStyleBackColor = true
        '
        'lstUsers
        '
        Me.lstUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right,System.Windows.Forms.AnchorStyles)
        Me.lstUsers.Enabled = false
        Me.lstUsers.Location = New System.Drawing.Point(375, 101)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstUsers.Size = New System.Drawing.Size(250, 212)
        Me.lstUsers.TabIndex = 10
        '
        'chkAllDayEvent
        '
        Me.chkAllDayEvent.AutoSize = true
        Me.chkAllDayEvent.Location = New System.Drawing.Point(98, 79)
        Me.chkAllDayEvent.Name = "chkAllDayEvent"
        Me.chkAllDayEvent.Size = New System.Drawing.Size(101, 17)
        Me.chkAllDayEvent.TabIndex = 131
        Me.chkAllDayEvent.Text = "All day event"
        Me.chkAllDayEvent.UseVisualStyleBackColor = true
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(21, 203)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 130
        Me.Label8.Text = "Details:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtStartTime
        '
        Me.dtStartTime.CustomFormat = "hh:mm tt"
        Me.dtStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtStartTime.Location = New System.Drawing.Point(199, 19)
        Me.dtStartTime.Margin = New System.Windows.Forms.Padding(2)
        Me.dtStartTime.Name = "dtStartTime"
        Me.dtStartTime.ShowUpDown = true
        Me.dtStartTime.Size = New System.Drawing.Size(88, 21)
        Me.dtStartTime.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(21, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 127
        Me.Label7.Text = "Start:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDetails
        '
        Me.txtDetails.Location = New System.Drawing.Point(94, 204)
        Me.txtDetails.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDetails.Multiline = true
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDetails.Size = New System.Drawing.Size(194, 80)
        Me.txtDetails.TabIndex = 7
        '
        'dtStartDate
        '
        Me.dtStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtStartDate.Location = New System.Drawing.Point(94, 19)
        Me.dtStartDate.Margin = New System.Windows.Forms.Padding(2)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(98, 21)
        Me.dtStartDate.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(21, 282)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 125
        Me.Label6.Text = "Location:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(21, 174)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 124
        Me.Label5.Text = "Regarding:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(21, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 123
        Me.Label4.Text = "Priority:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(21, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 122
        Me.Label3.Text = "Type:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtEndTime
        '
        Me.dtEndTime.CustomFormat = "hh:mm tt"
        Me.dtEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtEndTime.Location = New System.Drawing.Point(200, 47)
        Me.dtEndTime.Margin = New System.Windows.Forms.Padding(2)
        Me.dtEndTime.Name = "dtEndTime"
        Me.dtEndTime.ShowUpDown = true
        Me.dtEndTime.Size = New System.Drawing.Size(88, 21)
        Me.dtEndTime.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(21, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "End:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(94, 292)
        Me.txtLocation.Margin = New System.Windows.Forms.Padding(2)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(193, 21)
        Me.txtLocation.TabIndex = 8
        '
        'txtRegarding
        '
        Me.txtRegarding.Location = New System.Drawing.Point(95, 171)
        Me.txtRegarding.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRegarding.Name = "txtRegarding"
        Me.txtRegarding.Size = New System.Drawing.Size(192, 21)
        Me.txtRegarding.TabIndex = 6
        '
        'cboPriorities
        '
        Me.cboPriorities.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPriorities.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboPriorities.FormattingEnabled = true
        Me.cboPriorities.Location = New System.Drawing.Point(95, 137)
        Me.cboPriorities.Margin = New System.Windows.Forms.Padding(2)
        Me.cboPriorities.Name = "cboPriorities"
        Me.cboPriorities.Size = New System.Drawing.Size(192, 21)
        Me.cboPriorities.TabIndex = 5
        '
        'cboTypes
        '
        Me.cboTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTypes.FormattingEnabled = true
        Me.cboTypes.Location = New System.Drawing.Point(95, 107)
        Me.cboTypes.Margin = New System.Windows.Forms.Padding(2)
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Size = New System.Drawing.Size(193, 21)
        Me.cboTypes.TabIndex = 4
        '
        'dtEndDate
        '
        Me.dtEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEndDate.Location = New System.Drawing.Point(95, 47)
        Me.dtEndDate.Margin = New System.Windows.Forms.Padding(2)
        Me.dtEndDate.Name = "dtEndDate"
        Me.dtEndDate.Size = New System.Drawing.Size(98, 21)
        Me.dtEndDate.TabIndex = 2
        '
        'lblCreate1
        '
        Me.lblCreate1.AutoSize = true
        Me.lblCreate1.Font = New System.Drawing.Font("Verdana", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblCreate1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCreate1.Location = New System.Drawing.Point(194, 466)
        Me.lblCreate1.Name = "lblCreate1"
        Me.lblCreate1.Size = New System.Drawing.Size(239, 18)
        Me.lblCreate1.TabIndex = 113
        Me.lblCreate1.Text = "<<xx contacts selected>>"
        '
        'uiBtnCreateNow
        '
        Me.uiBtnCreateNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.uiBtnCreateNow.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCreateNow.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCreateNow.Location = New System.Drawing.Point(474, 461)
        Me.uiBtnCreateNow.Name = "uiBtnCreateNow"
        Me.uiBtnCreateNow.Size = New System.Drawing.Size(206, 30)
        Me.uiBtnCreateNow.TabIndex = 112
        Me.uiBtnCreateNow.Text = "Create xx Activities Now"
        Me.uiBtnCreateNow.UseVisualStyleBackColor = false
        '
        'radSelectedUsersSeries
        '
        Me.radSelectedUsersSeries.Controls.Add(Me.tbActivitySeries)
        Me.radSelectedUsersSeries.Controls.Add(Me.tbSingleActivity)
        Me.radSelectedUsersSeries.Location = New System.Drawing.Point(20, 20)
        Me.radSelectedUsersSeries.Name = "radSelectedUsersSeries"
        Me.radSelectedUsersSeries.SelectedIndex = 0
        Me.radSelectedUsersSeries.Size = New System.Drawing.Size(661, 419)
        Me.radSelectedUsersSeries.TabIndex = 1
        '
        'tbActivitySeries
        '
        Me.tbActivitySeries.Controls.Add(Me.Label12)
        Me.tbActivitySeries.Controls.Add(Me.RadioButton1)
        Me.tbActivitySeries.Controls.Add(Me.RadContactRecordManagerSeries)
        Me.tbActivitySeries.Controls.Add(Me.Label1)
        Me.tbActivitySeries.Controls.Add(Me.Label9)
        Me.tbActivitySeries.Controls.Add(Me.TextBox1)
        Me.tbActivitySeries.Controls.Add(Me.TextBox2)
        Me.tbActivitySeries.Controls.Add(Me.Label10)
        Me.tbActivitySeries.Controls.Add(Me.dtStartDateAnchor)
        Me.tbActivitySeries.Controls.Add(Me.dtStartTimeAnchor)
        Me.tbActivitySeries.Controls.Add(Me.chkSelecteduserisOrganizer)
        Me.tbActivitySeries.Controls.Add(Me.lstUsersSeries)
        Me.tbActivitySeries.Controls.Add(Me.lstActivitySeries)
        Me.tbActivitySeries.Location = New System.Drawing.Point(4, 22)
        Me.tbActivitySeries.Name = "tbActivitySeries"
        Me.tbActivitySeries.Padding = New System.Windows.Forms.Padding(3)
        Me.tbActivitySeries.Size = New System.Drawing.Size(653, 393)
        Me.tbActivitySeries.TabIndex = 1
        Me.tbActivitySeries.Text = "Activity Series"
        Me.tbActivitySeries.UseVisualStyleBackColor = true
        '
        'Label12
        '
        Me.Label12.AutoSize = true
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(350, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(192, 13)
        Me.Label12.TabIndex = 151
        Me.Label12.Text = "Schedule the new activity with..."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = true
        Me.RadioButton1.Location = New System.Drawing.Point(350, 70)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(145, 17)
        Me.RadioButton1.TabIndex = 150
        Me.RadioButton1.Text = "These selected users"
        Me.RadioButton1.UseVisualStyleBackColor = true
        '
        'RadContactRecordManagerSeries
        '
        Me.RadContactRecordManagerSeries.AutoSize = true
        Me.RadContactRecordManagerSeries.Checked = true
        Me.RadContactRecordManagerSeries.Location = New System.Drawing.Point(350, 41)
        Me.RadContactRecordManagerSeries.Name = "RadContactRecordManagerSeries"
        Me.RadContactRecordManagerSeries.Size = New System.Drawing.Size(175, 17)
        Me.RadContactRecordManagerSeries.TabIndex = 149
        Me.RadContactRecordManagerSeries.TabStop = true
        Me.RadContactRecordManagerSeries.Text = "Contact's Record Manager"
        Me.RadContactRecordManagerSeries.UseVisualStyleBackColor = true
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = true
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(21, 295)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 147
        Me.Label1.Text = "Location:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = true
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(21, 234)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 148
        Me.Label9.Text = "Details:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(94, 232)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox1.Multiline = true
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(193, 52)
        Me.TextBox1.TabIndex = 145
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(95, 292)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(192, 21)
        Me.TextBox2.TabIndex = 146
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(21, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 143
        Me.Label10.Text = "Anchor:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtStartDateAnchor
        '
        Me.dtStartDateAnchor.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtStartDateAnchor.Location = New System.Drawing.Point(94, 19)
        Me.dtStartDateAnchor.Margin = New System.Windows.Forms.Padding(2)
        Me.dtStartDateAnchor.Name = "dtStartDateAnchor"
        Me.dtStartDateAnchor.Size = New System.Drawing.Size(98, 21)
        Me.dtStartDateAnchor.TabIndex = 142
        '
        'dtStartTimeAnchor
        '
        Me.dtStartTimeAnchor.CustomFormat = "hh:mm tt"
        Me.dtStartTimeAnchor.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtStartTimeAnchor.Location = New System.Drawing.Point(199, 19)
        Me.dtStartTimeAnchor.Margin = New System.Windows.Forms.Padding(2)
        Me.dtStartTimeAnchor.Name = "dtStartTimeAnchor"
        Me.dtStartTimeAnchor.ShowUpDown = true
        Me.dtStartTimeAnchor.Size = New System.Drawing.Size(88, 21)
        Me.dtStartTimeAnchor.TabIndex = 144
        '
        'chkSelecteduserisOrganizer
        '
        Me.chkSelecteduserisOrganizer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.chkSelecteduserisOrganizer.Checked = true
        Me.chkSelecteduserisOrganizer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSelecteduserisOrganizer.Location = New System.Drawing.Point(350, 322)
        Me.chkSelecteduserisOrganizer.Name = "chkSelecteduserisOrganizer"
        Me.chkSelecteduserisOrganizer.Size = New System.Drawing.Size(289, 50)
        Me.chkSelecteduserisOrganizer.TabIndex = 137
        Me.chkSelecteduserisOrganizer.Text = "Selected user is the meeting organizer overriding the organizer in the activity s"& _ 
            "eries."
        Me.chkSelecteduserisOrganizer.UseVisualStyleBackColor = true
        '
        'lstUsersSeries
        '
        Me.lstUsersSeries.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right,System.Windows.Forms.AnchorStyles)
        Me.lstUsersSeries.Location = New System.Drawing.Point(375, 101)
        Me.lstUsersSeries.Name = "lstUsersSeries"
        Me.lstUsersSeries.Size = New System.Drawing.Size(250, 212)
        Me.lstUsersSeries.TabIndex = 136
        '
        'lstActivitySeries
        '
        Me.lstActivitySeries.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.lstActivitySeries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstActivitySeries.Location = New System.Drawing.Point(94, 52)
        Me.lstActivitySeries.Name = "lstActivitySeries"
        Me.lstActivitySeries.Size = New System.Drawing.Size(193, 171)
        Me.lstActivitySeries.TabIndex = 135
        '
        'tbSingleActivity
        '
        Me.tbSingleActivity.Controls.Add(Me.Label11)
        Me.tbSingleActivity.Controls.Add(Me.radSelectedUsers)
        Me.tbSingleActivity.Controls.Add(Me.RadContactRecordManager)
        Me.tbSingleActivity.Controls.Add(Me.chkUseBanner)
        Me.tbSingleActivity.Controls.Add(Me.Label7)
        Me.tbSingleActivity.Controls.Add(Me.Label5)
        Me.tbSingleActivity.Controls.Add(Me.uiChkSplit)
        Me.tbSingleActivity.Controls.Add(Me.Label4)
        Me.tbSingleActivity.Controls.Add(Me.Label6)
        Me.tbSingleActivity.Controls.Add(Me.lstUsers)
        Me.tbSingleActivity.Controls.Add(Me.dtEndDate)
        Me.tbSingleActivity.Controls.Add(Me.Label3)
        Me.tbSingleActivity.Controls.Add(Me.chkAllDayEvent)
        Me.tbSingleActivity.Controls.Add(Me.dtStartDate)
        Me.tbSingleActivity.Controls.Add(Me.cboTypes)
        Me.tbSingleActivity.Controls.Add(Me.dtEndTime)
        Me.tbSingleActivity.Controls.Add(Me.Label8)
        Me.tbSingleActivity.Controls.Add(Me.Label2)
        Me.tbSingleActivity.Controls.Add(Me.cboPriorities)
        Me.tbSingleActivity.Controls.Add(Me.txtDetails)
        Me.tbSingleActivity.Controls.Add(Me.dtStartTime)
        Me.tbSingleActivity.Controls.Add(Me.txtLocation)
        Me.tbSingleActivity.Controls.Add(Me.txtRegarding)
        Me.tbSingleActivity.Location = New System.Drawing.Point(4, 22)
        Me.tbSingleActivity.Name = "tbSingleActivity"
        Me.tbSingleActivity.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSingleActivity.Size = New System.Drawing.Size(653, 393)
        Me.tbSingleActivity.TabIndex = 0
        Me.tbSingleActivity.Text = "Single Activity"
        Me.tbSingleActivity.UseVisualStyleBackColor = true
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(350, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(192, 13)
        Me.Label11.TabIndex = 138
        Me.Label11.Text = "Schedule the new activity with..."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'radSelectedUsers
        '
        Me.radSelectedUsers.AutoSize = true
        Me.radSelectedUsers.Location = New System.Drawing.Point(350, 70)
        Me.radSelectedUsers.Name = "radSelectedUsers"
        Me.radSelectedUsers.Size = New System.Drawing.Size(145, 17)
        Me.radSelectedUsers.TabIndex = 137
        Me.radSelectedUsers.Text = "These selected users"
        Me.radSelectedUsers.UseVisualStyleBackColor = true
        '
        'RadContactRecordManager
        '
        Me.RadContactRecordManager.AutoSize = true
        Me.RadContactRecordManager.Checked = true
        Me.RadContactRecordManager.Location = New System.Drawing.Point(350, 41)
        Me.RadContactRecordManager.Name = "RadContactRecordManager"
        Me.RadContactRecordManager.Size = New System.Drawing.Size(175, 17)
        Me.RadContactRecordManager.TabIndex = 136
        Me.RadContactRecordManager.TabStop = true
        Me.RadContactRecordManager.Text = "Contact's Record Manager"
        Me.RadContactRecordManager.UseVisualStyleBackColor = true
        '
        'chkUseBanner
        '
        Me.chkUseBanner.AutoSize = true
        Me.chkUseBanner.Location = New System.Drawing.Point(205, 79)
        Me.chkUseBanner.Name = "chkUseBanner"
        Me.chkUseBanner.Size = New System.Drawing.Size(92, 17)
        Me.chkUseBanner.TabIndex = 9
        Me.chkUseBanner.Text = "Use Banner"
        Me.chkUseBanner.UseVisualStyleBackColor = true
        '
        'uiBtnChangeLookup
        '
        Me.uiBtnChangeLookup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.uiBtnChangeLookup.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnChangeLookup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnChangeLookup.Location = New System.Drawing.Point(24, 461)
        Me.uiBtnChangeLookup.Name = "uiBtnChangeLookup"
        Me.uiBtnChangeLookup.Size = New System.Drawing.Size(151, 30)
        Me.uiBtnChangeLookup.TabIndex = 138
        Me.uiBtnChangeLookup.Text = "Change Loookup"
        Me.uiBtnChangeLookup.UseVisualStyleBackColor = false
        '
        'uiBtnCreateCurrent
        '
        Me.uiBtnCreateCurrent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.uiBtnCreateCurrent.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCreateCurrent.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCreateCurrent.Location = New System.Drawing.Point(474, 535)
        Me.uiBtnCreateCurrent.Name = "uiBtnCreateCurrent"
        Me.uiBtnCreateCurrent.Size = New System.Drawing.Size(206, 30)
        Me.uiBtnCreateCurrent.TabIndex = 139
        Me.uiBtnCreateCurrent.Text = "Create for Current Contact Only"
        Me.uiBtnCreateCurrent.UseVisualStyleBackColor = false
        '
        'lblCurrentContact
        '
        Me.lblCurrentContact.Font = New System.Drawing.Font("Verdana", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblCurrentContact.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCurrentContact.Location = New System.Drawing.Point(194, 540)
        Me.lblCurrentContact.Name = "lblCurrentContact"
        Me.lblCurrentContact.Size = New System.Drawing.Size(274, 18)
        Me.lblCurrentContact.TabIndex = 140
        Me.lblCurrentContact.Text = "<CurrentContact>"
        '
        'Label13
        '
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(30, 541)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(127, 18)
        Me.Label13.TabIndex = 141
        Me.Label13.Text = "Current Contact:"
        '
        'frmActivitesMultiple
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(699, 654)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblCurrentContact)
        Me.Controls.Add(Me.uiBtnCreateCurrent)
        Me.Controls.Add(Me.lblCreate1)
        Me.Controls.Add(Me.uiBtnChangeLookup)
        Me.Controls.Add(Me.radSelectedUsersSeries)
        Me.Controls.Add(Me.uiBtnCreateNow)
        Me.Controls.Add(Me.OKButton)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmActivitesMultiple"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create Multiple Activities"
        Me.radSelectedUsersSeries.ResumeLayout(false)
        Me.tbActivitySeries.ResumeLayout(false)
        Me.tbActivitySeries.PerformLayout
        Me.tbSingleActivity.ResumeLayout(false)
        Me.tbSingleActivity.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents uiBtnCreateNow As System.Windows.Forms.Button
    Friend WithEvents lblCreate1 As System.Windows.Forms.Label
    Friend WithEvents dtStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dtStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtRegarding As System.Windows.Forms.TextBox
    Friend WithEvents cboPriorities As System.Windows.Forms.ComboBox
    Friend WithEvents cboTypes As System.Windows.Forms.ComboBox
    Friend WithEvents dtEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkAllDayEvent As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents uiChkSplit As System.Windows.Forms.CheckBox
    Public WithEvents lstUsers As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnChangeLookup As System.Windows.Forms.Button
    Friend WithEvents chkUseBanner As System.Windows.Forms.CheckBox
    Friend WithEvents radSelectedUsersSeries As System.Windows.Forms.TabControl
    Friend WithEvents tbSingleActivity As System.Windows.Forms.TabPage
    Friend WithEvents tbActivitySeries As System.Windows.Forms.TabPage
    Public WithEvents lstActivitySeries As System.Windows.Forms.ListBox
    Friend WithEvents chkSelecteduserisOrganizer As System.Windows.Forms.CheckBox
    Public WithEvents lstUsersSeries As System.Windows.Forms.ListBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents dtStartDateAnchor As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtStartTimeAnchor As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents radSelectedUsers As System.Windows.Forms.RadioButton
    Friend WithEvents RadContactRecordManager As System.Windows.Forms.RadioButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadContactRecordManagerSeries As System.Windows.Forms.RadioButton
    Friend WithEvents uiBtnCreateCurrent As System.Windows.Forms.Button
    Friend WithEvents lblCurrentContact As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class
