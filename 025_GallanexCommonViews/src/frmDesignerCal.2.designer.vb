Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDesignerCal))
        Dim GridEX_Google_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.PanelControl2.Controls.Add(Me.uiBtnSave)
        Me.PanelControl2.Controls.Add(Me.uiBtnCancel)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl2.Location = New System.Drawing.Point(0, 526)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(875, 50)
        Me.PanelControl2.TabIndex = 212
        '
        'UiChkGradientFill
        '
        Me.UiChkGradientFill.Location = New System.Drawing.Point(23, 67)
        Me.UiChkGradientFill.Name = "UiChkGradientFill"
        Me.UiChkGradientFill.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkGradientFill.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkGradientFill.Properties.Caption = "Use Gradient Fill on the calendar ( Slower refresh )"
        Me.UiChkGradientFill.Size = New System.Drawing.Size(263, 19)
        Me.UiChkGradientFill.TabIndex = 124
        '
        'uichkUseSuperTooltips
        '
        Me.uichkUseSuperTooltips.Location = New System.Drawing.Point(20, 35)
        Me.uichkUseSuperTooltips.Name = "uichkUseSuperTooltips"
        Me.uichkUseSuperTooltips.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.uichkUseSuperTooltips.Properties.Appearance.Options.UseBackColor = True
        Me.uichkUseSuperTooltips.Properties.Caption = "Use Enhanced Popups"
        Me.uichkUseSuperTooltips.Size = New System.Drawing.Size(132, 19)
        Me.uichkUseSuperTooltips.TabIndex = 13
        '
        'TabMultiColumn
        '
        Me.TabMultiColumn.Controls.Add(Me.pnlMultiColumnResourceTracking)
        Me.TabMultiColumn.Controls.Add(Me.pnlMultiColumnSideBySide)
        Me.TabMultiColumn.ImageIndex = 1
        Me.TabMultiColumn.Name = "TabMultiColumn"
        Me.TabMultiColumn.Size = New System.Drawing.Size(735, 466)
        Me.TabMultiColumn.Text = "  Multi-Column"
        '
        'pnlMultiColumnResourceTracking
        '
        Me.pnlMultiColumnResourceTracking.Controls.Add(Me.Label59)
        Me.pnlMultiColumnResourceTracking.Controls.Add(Me.UiChkDisplayMultipleResources)
        Me.pnlMultiColumnResourceTracking.Controls.Add(Me.Label36)
        Me.pnlMultiColumnResourceTracking.Controls.Add(Me.UiChkDisplayUnAssignedColumn)
        Me.pnlMultiColumnResourceTracking.Location = New System.Drawing.Point(20, 328)
        Me.pnlMultiColumnResourceTracking.Name = "pnlMultiColumnResourceTracking"
        Me.pnlMultiColumnResourceTracking.Size = New System.Drawing.Size(700, 122)
        Me.pnlMultiColumnResourceTracking.TabIndex = 1
        Me.pnlMultiColumnResourceTracking.Text = "Resource Tracking (requires ACT! Premium)"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Location = New System.Drawing.Point(40, 71)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(368, 13)
        Me.Label59.TabIndex = 115
        Me.Label59.Text = "ON / Checked : Displays the activity multiple times in each resource column."
        '
        'UiChkDisplayMultipleResources
        '
        Me.UiChkDisplayMultipleResources.Location = New System.Drawing.Point(20, 34)
        Me.UiChkDisplayMultipleResources.Name = "UiChkDisplayMultipleResources"
        Me.UiChkDisplayMultipleResources.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkDisplayMultipleResources.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkDisplayMultipleResources.Properties.Caption = "Display Activity in each column if the activity has multiple resources attached."
        Me.UiChkDisplayMultipleResources.Size = New System.Drawing.Size(384, 19)
        Me.UiChkDisplayMultipleResources.TabIndex = 0
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(40, 56)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(368, 13)
        Me.Label36.TabIndex = 114
        Me.Label36.Text = "OFF / Not Checked : Displays the activity using the first attached resource."
        '
        'UiChkDisplayUnAssignedColumn
        '
        Me.UiChkDisplayUnAssignedColumn.Location = New System.Drawing.Point(20, 92)
        Me.UiChkDisplayUnAssignedColumn.Name = "UiChkDisplayUnAssignedColumn"
        Me.UiChkDisplayUnAssignedColumn.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkDisplayUnAssignedColumn.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkDisplayUnAssignedColumn.Properties.Caption = "Create a ""None"" column for  appointments with unassigned resources."
        Me.UiChkDisplayUnAssignedColumn.Size = New System.Drawing.Size(352, 19)
        Me.UiChkDisplayUnAssignedColumn.TabIndex = 1
        '
        'pnlMultiColumnSideBySide
        '
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.UiColorButtonUsers)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.UiRadioAll)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.uiBtnColumnsMoveUp)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.uiChkColumnsTaskListFilter)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.UiRadioPriorityName)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.uiChkColumnsOnMonthly)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.lstOrder)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.UiRadioUser)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.UiRadioOpportunity)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.uiBtnColumnsMoveDown)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.UiRadioProject)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.UiRadioType)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.uibtnManagerResources)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.uiBtnACTResources)
        Me.pnlMultiColumnSideBySide.Controls.Add(Me.UiRadioResources)
        Me.pnlMultiColumnSideBySide.Location = New System.Drawing.Point(20, 20)
        Me.pnlMultiColumnSideBySide.Name = "pnlMultiColumnSideBySide"
        Me.pnlMultiColumnSideBySide.Size = New System.Drawing.Size(700, 292)
        Me.pnlMultiColumnSideBySide.TabIndex = 0
        Me.pnlMultiColumnSideBySide.Text = "Side-by-side Columns"
        '
        'UiColorButtonUsers
        '
        Me.UiColorButtonUsers.ColorPicker.AutomaticButtonText = "Default"
        Me.UiColorButtonUsers.ColorPicker.AutomaticColor = System.Drawing.Color.White
        Me.UiColorButtonUsers.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorButtonUsers.ColorPicker.ColorItemSize = New System.Drawing.Size(18, 18)
        Me.UiColorButtonUsers.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonUsers.ColorPicker.Name = ""
        Me.UiColorButtonUsers.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonUsers.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonUsers.ColorPicker.TabIndex = 0
        Me.UiColorButtonUsers.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        Me.UiColorButtonUsers.Location = New System.Drawing.Point(507, 110)
        Me.UiColorButtonUsers.Name = "UiColorButtonUsers"
        Me.UiColorButtonUsers.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonUsers.Size = New System.Drawing.Size(158, 31)
        Me.UiColorButtonUsers.TabIndex = 125
        Me.UiColorButtonUsers.Text = "Set user color"
        Me.UiColorButtonUsers.UseColorName = False
        '
        'UiRadioAll
        '
        Me.UiRadioAll.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioAll.Checked = True
        Me.UiRadioAll.Location = New System.Drawing.Point(21, 40)
        Me.UiRadioAll.Name = "UiRadioAll"
        Me.UiRadioAll.Size = New System.Drawing.Size(233, 18)
        Me.UiRadioAll.TabIndex = 46
        Me.UiRadioAll.TabStop = True
        Me.UiRadioAll.Text = "Single Column ( Default )"
        '
        'uiBtnColumnsMoveUp
        '
        Me.uiBtnColumnsMoveUp.Enabled = False
        Me.uiBtnColumnsMoveUp.Location = New System.Drawing.Point(507, 40)
        Me.uiBtnColumnsMoveUp.Name = "uiBtnColumnsMoveUp"
        Me.uiBtnColumnsMoveUp.Size = New System.Drawing.Size(158, 31)
        Me.uiBtnColumnsMoveUp.TabIndex = 46
        Me.uiBtnColumnsMoveUp.Text = "Move Up / Left"
        '
        'uiChkColumnsTaskListFilter
        '
        Me.uiChkColumnsTaskListFilter.Location = New System.Drawing.Point(21, 245)
        Me.uiChkColumnsTaskListFilter.Name = "uiChkColumnsTaskListFilter"
        Me.uiChkColumnsTaskListFilter.Properties.Caption = "Only display selected columns in the task list"
        Me.uiChkColumnsTaskListFilter.Size = New System.Drawing.Size(237, 19)
        Me.uiChkColumnsTaskListFilter.TabIndex = 54
        '
        'UiRadioPriorityName
        '
        Me.UiRadioPriorityName.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioPriorityName.Location = New System.Drawing.Point(21, 136)
        Me.UiRadioPriorityName.Name = "UiRadioPriorityName"
        Me.UiRadioPriorityName.Size = New System.Drawing.Size(224, 18)
        Me.UiRadioPriorityName.TabIndex = 48
        Me.UiRadioPriorityName.Text = "Unique column for each Priority"
        '
        'uiChkColumnsOnMonthly
        '
        Me.uiChkColumnsOnMonthly.Location = New System.Drawing.Point(21, 222)
        Me.uiChkColumnsOnMonthly.Name = "uiChkColumnsOnMonthly"
        Me.uiChkColumnsOnMonthly.Properties.Caption = "Monthly View will have a dropdown in the upper left corner for each column."
        Me.uiChkColumnsOnMonthly.Size = New System.Drawing.Size(390, 19)
        Me.uiChkColumnsOnMonthly.TabIndex = 53
        '
        'lstOrder
        '
        Me.lstOrder.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstOrder.ItemHeight = 15
        Me.lstOrder.Location = New System.Drawing.Point(260, 40)
        Me.lstOrder.Name = "lstOrder"
        Me.lstOrder.Size = New System.Drawing.Size(229, 169)
        Me.lstOrder.TabIndex = 45
        '
        'UiRadioUser
        '
        Me.UiRadioUser.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioUser.Location = New System.Drawing.Point(21, 64)
        Me.UiRadioUser.Name = "UiRadioUser"
        Me.UiRadioUser.Size = New System.Drawing.Size(224, 18)
        Me.UiRadioUser.TabIndex = 43
        Me.UiRadioUser.Text = "Unique column for each User"
        '
        'UiRadioOpportunity
        '
        Me.UiRadioOpportunity.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioOpportunity.Enabled = False
        Me.UiRadioOpportunity.Location = New System.Drawing.Point(21, 184)
        Me.UiRadioOpportunity.Name = "UiRadioOpportunity"
        Me.UiRadioOpportunity.Size = New System.Drawing.Size(235, 18)
        Me.UiRadioOpportunity.TabIndex = 52
        Me.UiRadioOpportunity.Text = "Unique column for each Opportunity"
        Me.UiRadioOpportunity.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.[Default]
        Me.UiRadioOpportunity.Visible = False
        '
        'uiBtnColumnsMoveDown
        '
        Me.uiBtnColumnsMoveDown.Enabled = False
        Me.uiBtnColumnsMoveDown.Location = New System.Drawing.Point(507, 75)
        Me.uiBtnColumnsMoveDown.Name = "uiBtnColumnsMoveDown"
        Me.uiBtnColumnsMoveDown.Size = New System.Drawing.Size(158, 31)
        Me.uiBtnColumnsMoveDown.TabIndex = 47
        Me.uiBtnColumnsMoveDown.Text = "Move Down / Right"
        '
        'UiRadioProject
        '
        Me.UiRadioProject.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioProject.Enabled = False
        Me.UiRadioProject.Location = New System.Drawing.Point(21, 160)
        Me.UiRadioProject.Name = "UiRadioProject"
        Me.UiRadioProject.Size = New System.Drawing.Size(229, 18)
        Me.UiRadioProject.TabIndex = 45
        Me.UiRadioProject.Text = "Unique column for each Project"
        Me.UiRadioProject.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.[Default]
        Me.UiRadioProject.Visible = False
        '
        'UiRadioType
        '
        Me.UiRadioType.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioType.Location = New System.Drawing.Point(21, 112)
        Me.UiRadioType.Name = "UiRadioType"
        Me.UiRadioType.Size = New System.Drawing.Size(224, 18)
        Me.UiRadioType.TabIndex = 47
        Me.UiRadioType.Text = "Unique column for each Type"
        '
        'uibtnManagerResources
        '
        Me.uibtnManagerResources.Cursor = System.Windows.Forms.Cursors.Hand
        Me.uibtnManagerResources.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnManagerResources.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uibtnManagerResources.Location = New System.Drawing.Point(507, 182)
        Me.uibtnManagerResources.Name = "uibtnManagerResources"
        Me.uibtnManagerResources.Size = New System.Drawing.Size(158, 31)
        Me.uibtnManagerResources.TabIndex = 51
        Me.uibtnManagerResources.Text = "Manage Resources Sets"
        '
        'uiBtnACTResources
        '
        Me.uiBtnACTResources.Cursor = System.Windows.Forms.Cursors.Hand
        Me.uiBtnACTResources.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnACTResources.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uiBtnACTResources.Location = New System.Drawing.Point(507, 147)
        Me.uiBtnACTResources.Name = "uiBtnACTResources"
        Me.uiBtnACTResources.Size = New System.Drawing.Size(158, 31)
        Me.uiBtnACTResources.TabIndex = 50
        Me.uiBtnACTResources.Text = "Manage ACT!'s Resources"
        '
        'UiRadioResources
        '
        Me.UiRadioResources.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioResources.Location = New System.Drawing.Point(21, 88)
        Me.UiRadioResources.Name = "UiRadioResources"
        Me.UiRadioResources.Size = New System.Drawing.Size(224, 18)
        Me.UiRadioResources.TabIndex = 44
        Me.UiRadioResources.Text = "Unique column for each Resource"
        '
        'TabHoliday
        '
        Me.TabHoliday.Controls.Add(Me.pnlInvitations)
        Me.TabHoliday.Controls.Add(Me.pnlHolidays)
        Me.TabHoliday.ImageIndex = 4
        Me.TabHoliday.Name = "TabHoliday"
        Me.TabHoliday.Size = New System.Drawing.Size(735, 466)
        Me.TabHoliday.Text = "  Holidays"
        '
        'pnlInvitations
        '
        Me.pnlInvitations.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlInvitations.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlInvitations.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlInvitations.Appearance.Options.UseBackColor = True
        Me.pnlInvitations.Appearance.Options.UseBorderColor = True
        Me.pnlInvitations.Controls.Add(Me.lblBkgTentativeColor)
        Me.pnlInvitations.Controls.Add(Me.chkInvitationShow)
        Me.pnlInvitations.Controls.Add(Me.btnTentativeColor)
        Me.pnlInvitations.Controls.Add(Me.chkInvitationStatus)
        Me.pnlInvitations.Controls.Add(Me.chkInvitationAccept)
        Me.pnlInvitations.Controls.Add(Me.lblBkgAcceptedColor)
        Me.pnlInvitations.Controls.Add(Me.ChkInvitationAcceptedColor)
        Me.pnlInvitations.Controls.Add(Me.ChkInvitationTentativeColor)
        Me.pnlInvitations.Controls.Add(Me.Label15)
        Me.pnlInvitations.Controls.Add(Me.btnAcceptedColor)
        Me.pnlInvitations.Location = New System.Drawing.Point(20, 271)
        Me.pnlInvitations.Name = "pnlInvitations"
        Me.pnlInvitations.Size = New System.Drawing.Size(700, 180)
        Me.pnlInvitations.TabIndex = 5
        Me.pnlInvitations.Text = "Invitation Options"
        '
        'lblBkgTentativeColor
        '
        Me.lblBkgTentativeColor.BackColor = System.Drawing.Color.White
        Me.lblBkgTentativeColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgTentativeColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgTentativeColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgTentativeColor.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgTentativeColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBkgTentativeColor.Location = New System.Drawing.Point(394, 133)
        Me.lblBkgTentativeColor.Name = "lblBkgTentativeColor"
        Me.lblBkgTentativeColor.Size = New System.Drawing.Size(34, 14)
        Me.lblBkgTentativeColor.TabIndex = 10
        '
        'chkInvitationShow
        '
        Me.chkInvitationShow.Location = New System.Drawing.Point(20, 41)
        Me.chkInvitationShow.Name = "chkInvitationShow"
        Me.chkInvitationShow.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkInvitationShow.Properties.Appearance.Options.UseBackColor = True
        Me.chkInvitationShow.Properties.Caption = "Roll-up all invitation status into one activity on the calendar. (Only supported f" & _
            "or non-recurring activities.)"
        Me.chkInvitationShow.Size = New System.Drawing.Size(533, 19)
        Me.chkInvitationShow.TabIndex = 12
        '
        'btnTentativeColor
        '
        Me.btnTentativeColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTentativeColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTentativeColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnTentativeColor.Location = New System.Drawing.Point(338, 130)
        Me.btnTentativeColor.Name = "btnTentativeColor"
        Me.btnTentativeColor.Size = New System.Drawing.Size(95, 20)
        Me.btnTentativeColor.TabIndex = 9
        Me.btnTentativeColor.Text = "Color"
        Me.btnTentativeColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkInvitationStatus
        '
        Me.chkInvitationStatus.Enabled = False
        Me.chkInvitationStatus.Location = New System.Drawing.Point(20, 87)
        Me.chkInvitationStatus.Name = "chkInvitationStatus"
        Me.chkInvitationStatus.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkInvitationStatus.Properties.Appearance.Options.UseBackColor = True
        Me.chkInvitationStatus.Properties.Caption = "Use ACT's ""Invitation"" status window when editing activity invitations ."
        Me.chkInvitationStatus.Size = New System.Drawing.Size(364, 19)
        Me.chkInvitationStatus.TabIndex = 2
        '
        'chkInvitationAccept
        '
        Me.chkInvitationAccept.Location = New System.Drawing.Point(20, 64)
        Me.chkInvitationAccept.Name = "chkInvitationAccept"
        Me.chkInvitationAccept.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkInvitationAccept.Properties.Appearance.Options.UseBackColor = True
        Me.chkInvitationAccept.Properties.Caption = "Force ""Invitations Status"" to accepted for all users when multiple users attached." & _
            ""
        Me.chkInvitationAccept.Size = New System.Drawing.Size(415, 19)
        Me.chkInvitationAccept.TabIndex = 11
        '
        'lblBkgAcceptedColor
        '
        Me.lblBkgAcceptedColor.BackColor = System.Drawing.Color.White
        Me.lblBkgAcceptedColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgAcceptedColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgAcceptedColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgAcceptedColor.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgAcceptedColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBkgAcceptedColor.Location = New System.Drawing.Point(394, 110)
        Me.lblBkgAcceptedColor.Name = "lblBkgAcceptedColor"
        Me.lblBkgAcceptedColor.Size = New System.Drawing.Size(34, 14)
        Me.lblBkgAcceptedColor.TabIndex = 8
        '
        'ChkInvitationAcceptedColor
        '
        Me.ChkInvitationAcceptedColor.Location = New System.Drawing.Point(20, 110)
        Me.ChkInvitationAcceptedColor.Name = "ChkInvitationAcceptedColor"
        Me.ChkInvitationAcceptedColor.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ChkInvitationAcceptedColor.Properties.Appearance.Options.UseBackColor = True
        Me.ChkInvitationAcceptedColor.Properties.Caption = "Display ""Accepted"" invitations using this color."
        Me.ChkInvitationAcceptedColor.Size = New System.Drawing.Size(246, 19)
        Me.ChkInvitationAcceptedColor.TabIndex = 4
        '
        'ChkInvitationTentativeColor
        '
        Me.ChkInvitationTentativeColor.Location = New System.Drawing.Point(20, 133)
        Me.ChkInvitationTentativeColor.Name = "ChkInvitationTentativeColor"
        Me.ChkInvitationTentativeColor.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ChkInvitationTentativeColor.Properties.Appearance.Options.UseBackColor = True
        Me.ChkInvitationTentativeColor.Properties.Caption = "Display ""Tentative"" invitations using this color."
        Me.ChkInvitationTentativeColor.Size = New System.Drawing.Size(247, 19)
        Me.ChkInvitationTentativeColor.TabIndex = 6
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(41, 153)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(274, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "(""Declined"" invitations do not show up on the calendar.)"
        '
        'btnAcceptedColor
        '
        Me.btnAcceptedColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAcceptedColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAcceptedColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAcceptedColor.Location = New System.Drawing.Point(338, 107)
        Me.btnAcceptedColor.Name = "btnAcceptedColor"
        Me.btnAcceptedColor.Size = New System.Drawing.Size(95, 20)
        Me.btnAcceptedColor.TabIndex = 7
        Me.btnAcceptedColor.Text = "Color"
        Me.btnAcceptedColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHolidays
        '
        Me.pnlHolidays.Controls.Add(Me.Label11)
        Me.pnlHolidays.Controls.Add(Me.Label20)
        Me.pnlHolidays.Controls.Add(Me.Label13)
        Me.pnlHolidays.Controls.Add(Me.UiColorButtonHoliday)
        Me.pnlHolidays.Controls.Add(Me.GridEX_Google)
        Me.pnlHolidays.Location = New System.Drawing.Point(20, 20)
        Me.pnlHolidays.Name = "pnlHolidays"
        Me.pnlHolidays.Size = New System.Drawing.Size(700, 231)
        Me.pnlHolidays.TabIndex = 0
        Me.pnlHolidays.Text = "Holidays from Google's public calendars"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(29, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(299, 40)
        Me.Label11.TabIndex = 126
        Me.Label11.Text = "Place a check mark in the list on the right to display the selected calendar holi" & _
            "days."
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(29, 107)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(144, 13)
        Me.Label20.TabIndex = 125
        Me.Label20.Text = "Select the color for holidays."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.DarkRed
        Me.Label13.Location = New System.Drawing.Point(29, 166)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(284, 13)
        Me.Label13.TabIndex = 113
        Me.Label13.Text = "Using Google's public calendar will cause slower refreshes " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'UiColorButtonHoliday
        '
        Me.UiColorButtonHoliday.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorButtonHoliday.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonHoliday.ColorPicker.Name = ""
        Me.UiColorButtonHoliday.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonHoliday.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonHoliday.ColorPicker.TabIndex = 0
        Me.UiColorButtonHoliday.Location = New System.Drawing.Point(181, 102)
        Me.UiColorButtonHoliday.Name = "UiColorButtonHoliday"
        Me.UiColorButtonHoliday.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonHoliday.Size = New System.Drawing.Size(131, 23)
        Me.UiColorButtonHoliday.TabIndex = 123
        '
        'GridEX_Google
        '
        Me.GridEX_Google.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEX_Google.ColumnAutoResize = True
        Me.GridEX_Google.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        GridEX_Google_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Google_DesignTimeLayout.LayoutString")
        Me.GridEX_Google.DesignTimeLayout = GridEX_Google_DesignTimeLayout
        Me.GridEX_Google.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_Google.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_Google.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Google.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Google.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_Google.GroupByBoxVisible = False
        Me.GridEX_Google.Location = New System.Drawing.Point(350, 44)
        Me.GridEX_Google.Name = "GridEX_Google"
        Me.GridEX_Google.Size = New System.Drawing.Size(316, 169)
        Me.GridEX_Google.TabIndex = 114
        Me.GridEX_Google.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'pnlPopups
        '
        Me.pnlPopups.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlPopups.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlPopups.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlPopups.Appearance.Options.UseBackColor = True
        Me.pnlPopups.Appearance.Options.UseBorderColor = True
        Me.pnlPopups.Controls.Add(Me.uichkUseSuperTooltips)
        Me.pnlPopups.Controls.Add(Me.uichkUseSuperTooltipsStanard)
        Me.pnlPopups.Controls.Add(Me.uichkUseSuperTooltipsExtened)
        Me.pnlPopups.Controls.Add(Me.lblSuperTooltipFooterFont)
        Me.pnlPopups.Controls.Add(Me.lblSuperTooltipFont)
        Me.pnlPopups.Controls.Add(Me.btnSuperTooltipFont)
        Me.pnlPopups.Controls.Add(Me.btnSuperTooltipFooterFont)
        Me.pnlPopups.Location = New System.Drawing.Point(20, 360)
        Me.pnlPopups.Name = "pnlPopups"
        Me.pnlPopups.Size = New System.Drawing.Size(700, 90)
        Me.pnlPopups.TabIndex = 4
        Me.pnlPopups.Text = "Popup Options"
        '
        'uichkUseSuperTooltipsStanard
        '
        Me.uichkUseSuperTooltipsStanard.Location = New System.Drawing.Point(207, 36)
        Me.uichkUseSuperTooltipsStanard.Name = "uichkUseSuperTooltipsStanard"
        Me.uichkUseSuperTooltipsStanard.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.uichkUseSuperTooltipsStanard.Properties.Appearance.Options.UseBackColor = True
        Me.uichkUseSuperTooltipsStanard.Properties.Caption = "Standard fields"
        Me.uichkUseSuperTooltipsStanard.Size = New System.Drawing.Size(98, 19)
        Me.uichkUseSuperTooltipsStanard.TabIndex = 53
        '
        'uichkUseSuperTooltipsExtened
        '
        Me.uichkUseSuperTooltipsExtened.Location = New System.Drawing.Point(207, 63)
        Me.uichkUseSuperTooltipsExtened.Name = "uichkUseSuperTooltipsExtened"
        Me.uichkUseSuperTooltipsExtened.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.uichkUseSuperTooltipsExtened.Properties.Appearance.Options.UseBackColor = True
        Me.uichkUseSuperTooltipsExtened.Properties.Caption = "Extended fields"
        Me.uichkUseSuperTooltipsExtened.Size = New System.Drawing.Size(100, 19)
        Me.uichkUseSuperTooltipsExtened.TabIndex = 54
        '
        'lblSuperTooltipFooterFont
        '
        Me.lblSuperTooltipFooterFont.AutoSize = True
        Me.lblSuperTooltipFooterFont.BackColor = System.Drawing.Color.Transparent
        Me.lblSuperTooltipFooterFont.Location = New System.Drawing.Point(448, 63)
        Me.lblSuperTooltipFooterFont.Name = "lblSuperTooltipFooterFont"
        Me.lblSuperTooltipFooterFont.Size = New System.Drawing.Size(131, 13)
        Me.lblSuperTooltipFooterFont.TabIndex = 56
        Me.lblSuperTooltipFooterFont.Text = "lblSuperTooltipFooterFont"
        '
        'lblSuperTooltipFont
        '
        Me.lblSuperTooltipFont.AutoSize = True
        Me.lblSuperTooltipFont.BackColor = System.Drawing.Color.Transparent
        Me.lblSuperTooltipFont.Location = New System.Drawing.Point(448, 36)
        Me.lblSuperTooltipFont.Name = "lblSuperTooltipFont"
        Me.lblSuperTooltipFont.Size = New System.Drawing.Size(99, 13)
        Me.lblSuperTooltipFont.TabIndex = 52
        Me.lblSuperTooltipFont.Text = "lblSuperTooltipFont"
        '
        'btnSuperTooltipFont
        '
        Me.btnSuperTooltipFont.Location = New System.Drawing.Point(328, 31)
        Me.btnSuperTooltipFont.Name = "btnSuperTooltipFont"
        Me.btnSuperTooltipFont.Size = New System.Drawing.Size(114, 23)
        Me.btnSuperTooltipFont.TabIndex = 51
        Me.btnSuperTooltipFont.Text = "Standard Font"
        '
        'btnSuperTooltipFooterFont
        '
        Me.btnSuperTooltipFooterFont.Location = New System.Drawing.Point(328, 58)
        Me.btnSuperTooltipFooterFont.Name = "btnSuperTooltipFooterFont"
        Me.btnSuperTooltipFooterFont.Size = New System.Drawing.Size(114, 23)
        Me.btnSuperTooltipFooterFont.TabIndex = 55
        Me.btnSuperTooltipFooterFont.Text = "Extended Font"
        '
        'TabGenerals
        '
        Me.TabGenerals.Controls.Add(Me.pnlScheduleColor)
        Me.TabGenerals.Controls.Add(Me.pnlPopups)
        Me.TabGenerals.Controls.Add(Me.pnlGeneralWorkWeek)
        Me.TabGenerals.Controls.Add(Me.pnlGeneralNavigation)
        Me.TabGenerals.Controls.Add(Me.pnlGeneralMouse)
        Me.TabGenerals.ImageIndex = 3
        Me.TabGenerals.Name = "TabGenerals"
        Me.TabGenerals.Size = New System.Drawing.Size(735, 466)
        Me.TabGenerals.Text = "  General"
        '
        'pnlScheduleColor
        '
        Me.pnlScheduleColor.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlScheduleColor.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlScheduleColor.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlScheduleColor.Appearance.Options.UseBackColor = True
        Me.pnlScheduleColor.Appearance.Options.UseBorderColor = True
        Me.pnlScheduleColor.Controls.Add(Me.UiChkGradientFill)
        Me.pnlScheduleColor.Controls.Add(Me.UiColorButtonDay)
        Me.pnlScheduleColor.Controls.Add(Me.label6)
        Me.pnlScheduleColor.Controls.Add(Me.Label33)
        Me.pnlScheduleColor.Controls.Add(Me.UiColorButtonDayNon)
        Me.pnlScheduleColor.Controls.Add(Me.Label48)
        Me.pnlScheduleColor.Controls.Add(Me.UiColorButtonWeek)
        Me.pnlScheduleColor.Controls.Add(Me.UiColorButtonMonthAlt)
        Me.pnlScheduleColor.Controls.Add(Me.label7)
        Me.pnlScheduleColor.Controls.Add(Me.label8)
        Me.pnlScheduleColor.Controls.Add(Me.UiColorButtonMonth)
        Me.pnlScheduleColor.Location = New System.Drawing.Point(20, 255)
        Me.pnlScheduleColor.Name = "pnlScheduleColor"
        Me.pnlScheduleColor.Size = New System.Drawing.Size(700, 92)
        Me.pnlScheduleColor.TabIndex = 174
        Me.pnlScheduleColor.Text = "Color"
        '
        'pnlGeneralWorkWeek
        '
        Me.pnlGeneralWorkWeek.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlGeneralWorkWeek.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlGeneralWorkWeek.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlGeneralWorkWeek.Appearance.Options.UseBackColor = True
        Me.pnlGeneralWorkWeek.Appearance.Options.UseBorderColor = True
        Me.pnlGeneralWorkWeek.Controls.Add(Me.Label60)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.cboFirstDay)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.chkTuesday)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.cboFirstWeek)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.label1)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.chkThursday)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.chkSaturday)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.chkSunday)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.chkMonday)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.chkFriday)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.chkWednesday)
        Me.pnlGeneralWorkWeek.Controls.Add(Me.label2)
        Me.pnlGeneralWorkWeek.Location = New System.Drawing.Point(20, 20)
        Me.pnlGeneralWorkWeek.Name = "pnlGeneralWorkWeek"
        Me.pnlGeneralWorkWeek.Size = New System.Drawing.Size(700, 100)
        Me.pnlGeneralWorkWeek.TabIndex = 4
        Me.pnlGeneralWorkWeek.Text = "Work Week Options"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Location = New System.Drawing.Point(20, 35)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(181, 13)
        Me.Label60.TabIndex = 16
        Me.Label60.Text = "Select your days in your work week:"
        '
        'cboFirstDay
        '
        Me.cboFirstDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFirstDay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboFirstDay.Location = New System.Drawing.Point(535, 32)
        Me.cboFirstDay.Name = "cboFirstDay"
        Me.cboFirstDay.Size = New System.Drawing.Size(136, 21)
        Me.cboFirstDay.TabIndex = 11
        '
        'chkTuesday
        '
        Me.chkTuesday.Location = New System.Drawing.Point(133, 63)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTuesday.Properties.Appearance.Options.UseBackColor = True
        Me.chkTuesday.Properties.Caption = "Tue"
        Me.chkTuesday.Size = New System.Drawing.Size(53, 19)
        Me.chkTuesday.TabIndex = 4
        '
        'cboFirstWeek
        '
        Me.cboFirstWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFirstWeek.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboFirstWeek.Items.AddRange(New Object() {"Starts on Jan 1", "First 4-day week", "First full week"})
        Me.cboFirstWeek.Location = New System.Drawing.Point(535, 61)
        Me.cboFirstWeek.Name = "cboFirstWeek"
        Me.cboFirstWeek.Size = New System.Drawing.Size(136, 21)
        Me.cboFirstWeek.TabIndex = 15
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.BackColor = System.Drawing.Color.Transparent
        Me.label1.Location = New System.Drawing.Point(445, 36)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(94, 13)
        Me.label1.TabIndex = 10
        Me.label1.Text = "First day of w&eek:"
        '
        'chkThursday
        '
        Me.chkThursday.Location = New System.Drawing.Point(247, 63)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkThursday.Properties.Appearance.Options.UseBackColor = True
        Me.chkThursday.Properties.Caption = "Thu"
        Me.chkThursday.Size = New System.Drawing.Size(53, 19)
        Me.chkThursday.TabIndex = 7
        '
        'chkSaturday
        '
        Me.chkSaturday.Location = New System.Drawing.Point(357, 63)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSaturday.Properties.Appearance.Options.UseBackColor = True
        Me.chkSaturday.Properties.Caption = "Sat"
        Me.chkSaturday.Size = New System.Drawing.Size(45, 19)
        Me.chkSaturday.TabIndex = 9
        '
        'chkSunday
        '
        Me.chkSunday.Location = New System.Drawing.Point(23, 63)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSunday.Properties.Appearance.Options.UseBackColor = True
        Me.chkSunday.Properties.Caption = "Sun"
        Me.chkSunday.Size = New System.Drawing.Size(53, 19)
        Me.chkSunday.TabIndex = 2
        '
        'chkMonday
        '
        Me.chkMonday.Location = New System.Drawing.Point(77, 63)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMonday.Properties.Appearance.Options.UseBackColor = True
        Me.chkMonday.Properties.Caption = "Mon"
        Me.chkMonday.Size = New System.Drawing.Size(53, 19)
        Me.chkMonday.TabIndex = 3
        '
        'chkFriday
        '
        Me.chkFriday.Location = New System.Drawing.Point(306, 63)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkFriday.Properties.Appearance.Options.UseBackColor = True
        Me.chkFriday.Properties.Caption = "Fri"
        Me.chkFriday.Size = New System.Drawing.Size(45, 19)
        Me.chkFriday.TabIndex = 8
        '
        'chkWednesday
        '
        Me.chkWednesday.Location = New System.Drawing.Point(189, 63)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkWednesday.Properties.Appearance.Options.UseBackColor = True
        Me.chkWednesday.Properties.Caption = "Wed"
        Me.chkWednesday.Size = New System.Drawing.Size(53, 19)
        Me.chkWednesday.TabIndex = 5
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.BackColor = System.Drawing.Color.Transparent
        Me.label2.Location = New System.Drawing.Point(441, 66)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(98, 13)
        Me.label2.TabIndex = 14
        Me.label2.Text = "First wee&k of year:"
        '
        'pnlGeneralNavigation
        '
        Me.pnlGeneralNavigation.Controls.Add(Me.chkWeekNumbers)
        Me.pnlGeneralNavigation.Controls.Add(Me.chkAllowDrop)
        Me.pnlGeneralNavigation.Controls.Add(Me.chkBolden)
        Me.pnlGeneralNavigation.Controls.Add(Me.chkSelectionStyle)
        Me.pnlGeneralNavigation.Location = New System.Drawing.Point(20, 134)
        Me.pnlGeneralNavigation.Name = "pnlGeneralNavigation"
        Me.pnlGeneralNavigation.Size = New System.Drawing.Size(346, 106)
        Me.pnlGeneralNavigation.TabIndex = 2
        Me.pnlGeneralNavigation.Text = "Navigation Options"
        '
        'chkWeekNumbers
        '
        Me.chkWeekNumbers.Location = New System.Drawing.Point(20, 35)
        Me.chkWeekNumbers.Name = "chkWeekNumbers"
        Me.chkWeekNumbers.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkWeekNumbers.Properties.Appearance.Options.UseBackColor = True
        Me.chkWeekNumbers.Properties.Caption = "Show week numbers in the navigation calendar"
        Me.chkWeekNumbers.Size = New System.Drawing.Size(251, 19)
        Me.chkWeekNumbers.TabIndex = 1
        '
        'chkAllowDrop
        '
        Me.chkAllowDrop.Location = New System.Drawing.Point(20, 58)
        Me.chkAllowDrop.Name = "chkAllowDrop"
        Me.chkAllowDrop.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowDrop.Properties.Appearance.Options.UseBackColor = True
    End Sub
End Class
