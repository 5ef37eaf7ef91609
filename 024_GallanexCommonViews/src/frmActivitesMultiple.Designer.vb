<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivitesMultiple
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
        Me.OKButton = New System.Windows.Forms.Button
        Me.uiChkSplit = New System.Windows.Forms.CheckBox
        Me.lstUsers = New System.Windows.Forms.ListBox
        Me.chkAllDayEvent = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.dtStartTime = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDetails = New System.Windows.Forms.TextBox
        Me.dtStartDate = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtEndTime = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.txtRegarding = New System.Windows.Forms.TextBox
        Me.cboPriorities = New System.Windows.Forms.ComboBox
        Me.cboTypes = New System.Windows.Forms.ComboBox
        Me.dtEndDate = New System.Windows.Forms.DateTimePicker
        Me.lblCreate1 = New System.Windows.Forms.Label
        Me.uiBtnCreateNow = New System.Windows.Forms.Button
        Me.chkUseBanner = New System.Windows.Forms.CheckBox
        Me.uiBtnChangeLookup = New System.Windows.Forms.Button
        Me.usrPnlMasterSwitches = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.usrPnlMasterSwitches.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(578, 19)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(117, 30)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "&Close"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'uiChkSplit
        '
        Me.uiChkSplit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiChkSplit.AutoSize = True
        Me.uiChkSplit.Checked = True
        Me.uiChkSplit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiChkSplit.Location = New System.Drawing.Point(349, 411)
        Me.uiChkSplit.Name = "uiChkSplit"
        Me.uiChkSplit.Size = New System.Drawing.Size(182, 19)
        Me.uiChkSplit.TabIndex = 135
        Me.uiChkSplit.Text = "Split between selected users"
        Me.uiChkSplit.UseVisualStyleBackColor = True
        '
        'lstUsers
        '
        Me.lstUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstUsers.ItemHeight = 15
        Me.lstUsers.Location = New System.Drawing.Point(349, 87)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstUsers.Size = New System.Drawing.Size(338, 274)
        Me.lstUsers.TabIndex = 134
        '
        'chkAllDayEvent
        '
        Me.chkAllDayEvent.AutoSize = True
        Me.chkAllDayEvent.Location = New System.Drawing.Point(124, 140)
        Me.chkAllDayEvent.Name = "chkAllDayEvent"
        Me.chkAllDayEvent.Size = New System.Drawing.Size(93, 19)
        Me.chkAllDayEvent.TabIndex = 131
        Me.chkAllDayEvent.Text = "All day event"
        Me.chkAllDayEvent.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(47, 233)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 15)
        Me.Label8.TabIndex = 130
        Me.Label8.Text = "Details:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtStartTime
        '
        Me.dtStartTime.CustomFormat = "hh:mm tt"
        Me.dtStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtStartTime.Location = New System.Drawing.Point(225, 89)
        Me.dtStartTime.Margin = New System.Windows.Forms.Padding(2)
        Me.dtStartTime.Name = "dtStartTime"
        Me.dtStartTime.ShowUpDown = True
        Me.dtStartTime.Size = New System.Drawing.Size(88, 21)
        Me.dtStartTime.TabIndex = 128
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(47, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 15)
        Me.Label7.TabIndex = 127
        Me.Label7.Text = "Start:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDetails
        '
        Me.txtDetails.Location = New System.Drawing.Point(120, 231)
        Me.txtDetails.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDetails.Multiline = True
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDetails.Size = New System.Drawing.Size(190, 52)
        Me.txtDetails.TabIndex = 129
        '
        'dtStartDate
        '
        Me.dtStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtStartDate.Location = New System.Drawing.Point(120, 89)
        Me.dtStartDate.Margin = New System.Windows.Forms.Padding(2)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(98, 21)
        Me.dtStartDate.TabIndex = 126
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(47, 326)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 15)
        Me.Label6.TabIndex = 125
        Me.Label6.Text = "Location:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(47, 296)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 15)
        Me.Label5.TabIndex = 124
        Me.Label5.Text = "Regarding:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(47, 202)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 15)
        Me.Label4.TabIndex = 123
        Me.Label4.Text = "Priority:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(47, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 15)
        Me.Label3.TabIndex = 122
        Me.Label3.Text = "Type:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtEndTime
        '
        Me.dtEndTime.CustomFormat = "hh:mm tt"
        Me.dtEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtEndTime.Location = New System.Drawing.Point(226, 112)
        Me.dtEndTime.Margin = New System.Windows.Forms.Padding(2)
        Me.dtEndTime.Name = "dtEndTime"
        Me.dtEndTime.ShowUpDown = True
        Me.dtEndTime.Size = New System.Drawing.Size(88, 21)
        Me.dtEndTime.TabIndex = 121
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(47, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 15)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "End:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(121, 321)
        Me.txtLocation.Margin = New System.Windows.Forms.Padding(2)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(189, 21)
        Me.txtLocation.TabIndex = 119
        '
        'txtRegarding
        '
        Me.txtRegarding.Location = New System.Drawing.Point(121, 293)
        Me.txtRegarding.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRegarding.Name = "txtRegarding"
        Me.txtRegarding.Size = New System.Drawing.Size(189, 21)
        Me.txtRegarding.TabIndex = 118
        '
        'cboPriorities
        '
        Me.cboPriorities.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPriorities.FormattingEnabled = True
        Me.cboPriorities.Location = New System.Drawing.Point(121, 197)
        Me.cboPriorities.Margin = New System.Windows.Forms.Padding(2)
        Me.cboPriorities.Name = "cboPriorities"
        Me.cboPriorities.Size = New System.Drawing.Size(189, 23)
        Me.cboPriorities.TabIndex = 117
        '
        'cboTypes
        '
        Me.cboTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypes.FormattingEnabled = True
        Me.cboTypes.Location = New System.Drawing.Point(121, 167)
        Me.cboTypes.Margin = New System.Windows.Forms.Padding(2)
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Size = New System.Drawing.Size(189, 23)
        Me.cboTypes.TabIndex = 116
        '
        'dtEndDate
        '
        Me.dtEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEndDate.Location = New System.Drawing.Point(121, 112)
        Me.dtEndDate.Margin = New System.Windows.Forms.Padding(2)
        Me.dtEndDate.Name = "dtEndDate"
        Me.dtEndDate.Size = New System.Drawing.Size(98, 21)
        Me.dtEndDate.TabIndex = 115
        '
        'lblCreate1
        '
        Me.lblCreate1.AutoSize = True
        Me.lblCreate1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreate1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCreate1.Location = New System.Drawing.Point(48, 46)
        Me.lblCreate1.Name = "lblCreate1"
        Me.lblCreate1.Size = New System.Drawing.Size(209, 18)
        Me.lblCreate1.TabIndex = 113
        Me.lblCreate1.Text = "xxxx contacts selected"
        '
        'uiBtnCreateNow
        '
        Me.uiBtnCreateNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCreateNow.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCreateNow.Location = New System.Drawing.Point(368, 19)
        Me.uiBtnCreateNow.Name = "uiBtnCreateNow"
        Me.uiBtnCreateNow.Size = New System.Drawing.Size(204, 30)
        Me.uiBtnCreateNow.TabIndex = 112
        Me.uiBtnCreateNow.Text = "Create xx Activities Now"
        Me.uiBtnCreateNow.UseVisualStyleBackColor = False
        '
        'chkUseBanner
        '
        Me.chkUseBanner.AutoSize = True
        Me.chkUseBanner.Location = New System.Drawing.Point(121, 354)
        Me.chkUseBanner.Name = "chkUseBanner"
        Me.chkUseBanner.Size = New System.Drawing.Size(91, 19)
        Me.chkUseBanner.TabIndex = 139
        Me.chkUseBanner.Text = "Use Banner"
        Me.chkUseBanner.UseVisualStyleBackColor = True
        '
        'uiBtnChangeLookup
        '
        Me.uiBtnChangeLookup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnChangeLookup.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnChangeLookup.Location = New System.Drawing.Point(538, 41)
        Me.uiBtnChangeLookup.Name = "uiBtnChangeLookup"
        Me.uiBtnChangeLookup.Size = New System.Drawing.Size(151, 30)
        Me.uiBtnChangeLookup.TabIndex = 138
        Me.uiBtnChangeLookup.Text = "Change Loookup"
        Me.uiBtnChangeLookup.UseVisualStyleBackColor = False
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.Controls.Add(Me.chkUseBanner)
        Me.usrPnlMasterSwitches.Controls.Add(Me.uiBtnChangeLookup)
        Me.usrPnlMasterSwitches.Controls.Add(Me.lblCreate1)
        Me.usrPnlMasterSwitches.Controls.Add(Me.uiChkSplit)
        Me.usrPnlMasterSwitches.Controls.Add(Me.Label5)
        Me.usrPnlMasterSwitches.Controls.Add(Me.lstUsers)
        Me.usrPnlMasterSwitches.Controls.Add(Me.Label4)
        Me.usrPnlMasterSwitches.Controls.Add(Me.dtEndDate)
        Me.usrPnlMasterSwitches.Controls.Add(Me.Label6)
        Me.usrPnlMasterSwitches.Controls.Add(Me.chkAllDayEvent)
        Me.usrPnlMasterSwitches.Controls.Add(Me.Label3)
        Me.usrPnlMasterSwitches.Controls.Add(Me.cboTypes)
        Me.usrPnlMasterSwitches.Controls.Add(Me.dtStartDate)
        Me.usrPnlMasterSwitches.Controls.Add(Me.Label8)
        Me.usrPnlMasterSwitches.Controls.Add(Me.dtEndTime)
        Me.usrPnlMasterSwitches.Controls.Add(Me.cboPriorities)
        Me.usrPnlMasterSwitches.Controls.Add(Me.Label2)
        Me.usrPnlMasterSwitches.Controls.Add(Me.dtStartTime)
        Me.usrPnlMasterSwitches.Controls.Add(Me.txtDetails)
        Me.usrPnlMasterSwitches.Controls.Add(Me.txtRegarding)
        Me.usrPnlMasterSwitches.Controls.Add(Me.txtLocation)
        Me.usrPnlMasterSwitches.Controls.Add(Me.Label7)
        Me.usrPnlMasterSwitches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "Create a new unique activity for each contact in the current lookup."
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(718, 400)
        Me.usrPnlMasterSwitches.TabIndex = 180
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.OKButton)
        Me.Panel1.Controls.Add(Me.uiBtnCreateNow)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 400)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(718, 65)
        Me.Panel1.TabIndex = 181
        '
        'frmActivitesMultiple
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(718, 465)
        Me.Controls.Add(Me.usrPnlMasterSwitches)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmActivitesMultiple"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Schedule Multiple Activities"
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        Me.usrPnlMasterSwitches.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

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
    Friend WithEvents usrPnlMasterSwitches As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
