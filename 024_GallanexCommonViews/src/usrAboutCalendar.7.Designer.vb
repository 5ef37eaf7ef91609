Partial Public Class usrAboutCalendar

    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()

        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnMonthColor)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.UiColorButtonDay)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.label6)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblDayViewColor)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnDayViewColor)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnDayColor)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnMonthFont)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnDayFont)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblMonthColor)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblDayColor)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.label8)
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(0, 249)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "Font and color options"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(738, 215)
        Me.UsrPanelUrlGallanex3.TabIndex = 180
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Location = New System.Drawing.Point(266, 174)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(100, 15)
        Me.Label33.TabIndex = 129
        Me.Label33.Text = "Odd Month Color"
        '
        'UiColorButtonMonthAlt
        '
        Me.UiColorButtonMonthAlt.ColorPicker.AutomaticButtonText = "Default"
        Me.UiColorButtonMonthAlt.ColorPicker.AutomaticColor = System.Drawing.Color.White
        Me.UiColorButtonMonthAlt.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorButtonMonthAlt.ColorPicker.ColorItemSize = New System.Drawing.Size(18, 18)
        Me.UiColorButtonMonthAlt.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonMonthAlt.ColorPicker.Name = ""
        Me.UiColorButtonMonthAlt.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonMonthAlt.ColorPicker.ShowMoreColorsButton = False
        Me.UiColorButtonMonthAlt.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonMonthAlt.ColorPicker.TabIndex = 0
        Me.UiColorButtonMonthAlt.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        Me.UiColorButtonMonthAlt.Location = New System.Drawing.Point(371, 169)
        Me.UiColorButtonMonthAlt.Name = "UiColorButtonMonthAlt"
        Me.UiColorButtonMonthAlt.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonMonthAlt.Size = New System.Drawing.Size(40, 23)
        Me.UiColorButtonMonthAlt.TabIndex = 128
        Me.UiColorButtonMonthAlt.UseColorName = False
        '
        'UiColorButtonDayNon
        '
        Me.UiColorButtonDayNon.ColorPicker.AutomaticButtonText = "Default"
        Me.UiColorButtonDayNon.ColorPicker.AutomaticColor = System.Drawing.Color.White
        Me.UiColorButtonDayNon.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorButtonDayNon.ColorPicker.ColorItemSize = New System.Drawing.Size(18, 18)
        Me.UiColorButtonDayNon.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonDayNon.ColorPicker.Name = ""
        Me.UiColorButtonDayNon.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonDayNon.ColorPicker.ShowMoreColorsButton = False
        Me.UiColorButtonDayNon.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonDayNon.ColorPicker.TabIndex = 0
        Me.UiColorButtonDayNon.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        Me.UiColorButtonDayNon.Location = New System.Drawing.Point(371, 96)
        Me.UiColorButtonDayNon.Name = "UiColorButtonDayNon"
        Me.UiColorButtonDayNon.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonDayNon.Size = New System.Drawing.Size(40, 23)
        Me.UiColorButtonDayNon.TabIndex = 127
        Me.UiColorButtonDayNon.UseColorName = False
        '
        'UiColorButtonMonth
        '
        Me.UiColorButtonMonth.ColorPicker.AutomaticButtonText = "Default"
        Me.UiColorButtonMonth.ColorPicker.AutomaticColor = System.Drawing.Color.White
        Me.UiColorButtonMonth.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorButtonMonth.ColorPicker.ColorItemSize = New System.Drawing.Size(18, 18)
        Me.UiColorButtonMonth.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonMonth.ColorPicker.Name = ""
        Me.UiColorButtonMonth.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonMonth.ColorPicker.ShowMoreColorsButton = False
        Me.UiColorButtonMonth.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonMonth.ColorPicker.TabIndex = 0
        Me.UiColorButtonMonth.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        Me.UiColorButtonMonth.Location = New System.Drawing.Point(371, 144)
        Me.UiColorButtonMonth.Name = "UiColorButtonMonth"
        Me.UiColorButtonMonth.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonMonth.Size = New System.Drawing.Size(40, 23)
        Me.UiColorButtonMonth.TabIndex = 126
        Me.UiColorButtonMonth.UseColorName = False
        '
        'UiColorButtonWeek
        '
        Me.UiColorButtonWeek.ColorPicker.AutomaticButtonText = "Default"
        Me.UiColorButtonWeek.ColorPicker.AutomaticColor = System.Drawing.Color.White
        Me.UiColorButtonWeek.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorButtonWeek.ColorPicker.ColorItemSize = New System.Drawing.Size(18, 18)
        Me.UiColorButtonWeek.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonWeek.ColorPicker.Name = ""
        Me.UiColorButtonWeek.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonWeek.ColorPicker.ShowMoreColorsButton = False
        Me.UiColorButtonWeek.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonWeek.ColorPicker.TabIndex = 0
        Me.UiColorButtonWeek.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        Me.UiColorButtonWeek.Location = New System.Drawing.Point(371, 120)
        Me.UiColorButtonWeek.Name = "UiColorButtonWeek"
        Me.UiColorButtonWeek.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonWeek.Size = New System.Drawing.Size(40, 23)
        Me.UiColorButtonWeek.TabIndex = 125
        Me.UiColorButtonWeek.UseColorName = False
        '
        'UiColorButtonDay
        '
        Me.UiColorButtonDay.ColorPicker.AutomaticButtonText = "Default"
        Me.UiColorButtonDay.ColorPicker.AutomaticColor = System.Drawing.Color.White
        Me.UiColorButtonDay.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorButtonDay.ColorPicker.ColorItemSize = New System.Drawing.Size(18, 18)
        Me.UiColorButtonDay.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButtonDay.ColorPicker.Name = ""
        Me.UiColorButtonDay.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonDay.ColorPicker.ShowMoreColorsButton = False
        Me.UiColorButtonDay.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButtonDay.ColorPicker.TabIndex = 0
        Me.UiColorButtonDay.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        Me.UiColorButtonDay.Location = New System.Drawing.Point(371, 72)
        Me.UiColorButtonDay.Name = "UiColorButtonDay"
        Me.UiColorButtonDay.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButtonDay.Size = New System.Drawing.Size(40, 23)
        Me.UiColorButtonDay.TabIndex = 124
        Me.UiColorButtonDay.UseColorName = False
        '
        'UsrPanelUrlGallanex5
        '
        Me.UsrPanelUrlGallanex5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex5.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.clcStartTime)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.cboHourFormat)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.Label12)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.clcEndTime)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.Label9)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.label4)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.radBtn24)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.uitbarBannerHeight)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.label3)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.radBtn12)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.uitbarTimeIncrements)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.label5)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.cboDayStartHour)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.cboDayEndHour)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.Label18)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.Label63)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.Label19)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.lblTimeIncrements)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.lblBannerHeight)
        Me.UsrPanelUrlGallanex5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex5.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex5.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex5.Name = "UsrPanelUrlGallanex5"
        Me.UsrPanelUrlGallanex5.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex5.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex5.PanelShowHelp = False
        Me.UsrPanelUrlGallanex5.PanelShowVideo = False
        Me.UsrPanelUrlGallanex5.PanelTitle = "Layout for Day and Week View"
        Me.UsrPanelUrlGallanex5.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex5.Size = New System.Drawing.Size(738, 131)
        Me.UsrPanelUrlGallanex5.TabIndex = 181
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.UiChkHideIconAndText)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.UiChkHideTime)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Label16)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.chkCompressWeenEnds)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Label10)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.uitbarNumberOfWeeks)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.uitbarAppointmentHeight)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.lblNumberOfWeeks)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.lblAppointmentHeight)
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(0, 130)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex4.PanelShowHelp = False
        Me.UsrPanelUrlGallanex4.PanelShowVideo = False
        Me.UsrPanelUrlGallanex4.PanelTitle = "Layout Work Week and Month View"
        Me.UsrPanelUrlGallanex4.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(738, 120)
        Me.UsrPanelUrlGallanex4.TabIndex = 181
        '
        'TabColumns
        '
        Me.TabColumns.Controls.Add(Me.UsrPanelUrlGallanex7)
        Me.TabColumns.Controls.Add(Me.grpPanelResouceTracking)
        Me.TabColumns.ImageKey = "Columns.bmp"
        Me.TabColumns.Key = "TabColumns"
        Me.TabColumns.Location = New System.Drawing.Point(112, 0)
        Me.TabColumns.Name = "TabColumns"
        Me.TabColumns.Size = New System.Drawing.Size(738, 480)
        Me.TabColumns.TabStop = True
        Me.TabColumns.Text = "Columns"
        '
        'UsrPanelUrlGallanex7
        '
        Me.UsrPanelUrlGallanex7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex7.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.uiChkOnlyActiveUsers)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.uiChkColumnsTaskListFilter)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.uiChkColumnsOnMonthly)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.UiRadioAll)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.UiRadioOpportunity)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.UiRadioProject)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.uibtnManagerResources)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.UiRadioResources)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.uiBtnACTResources)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.UiRadioType)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.uiBtnColumnsMoveDown)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.UiRadioUser)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.lbOrder)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.UiRadioPriorityName)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.uiBtnColumnsMoveUp)
        Me.UsrPanelUrlGallanex7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex7.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex7.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex7.Name = "UsrPanelUrlGallanex7"
        Me.UsrPanelUrlGallanex7.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex7.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex7.PanelShowHelp = False
        Me.UsrPanelUrlGallanex7.PanelShowVideo = False
        Me.UsrPanelUrlGallanex7.PanelTitle = "Side-by-side views"
        Me.UsrPanelUrlGallanex7.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex7.Size = New System.Drawing.Size(738, 318)
        Me.UsrPanelUrlGallanex7.TabIndex = 181
        '
        'uiChkOnlyActiveUsers
        '
        Me.uiChkOnlyActiveUsers.AutoSize = True
        Me.uiChkOnlyActiveUsers.Location = New System.Drawing.Point(20, 278)
        Me.uiChkOnlyActiveUsers.Name = "uiChkOnlyActiveUsers"
        Me.uiChkOnlyActiveUsers.Size = New System.Drawing.Size(158, 19)
        Me.uiChkOnlyActiveUsers.TabIndex = 55
        Me.uiChkOnlyActiveUsers.Text = "Only display active users"
        Me.uiChkOnlyActiveUsers.UseVisualStyleBackColor = True
        '
        'uiChkColumnsTaskListFilter
        '
        Me.uiChkColumnsTaskListFilter.AutoSize = True
        Me.uiChkColumnsTaskListFilter.Location = New System.Drawing.Point(20, 253)
        Me.uiChkColumnsTaskListFilter.Name = "uiChkColumnsTaskListFilter"
        Me.uiChkColumnsTaskListFilter.Size = New System.Drawing.Size(266, 19)
        Me.uiChkColumnsTaskListFilter.TabIndex = 54
        Me.uiChkColumnsTaskListFilter.Text = "Only display selected columns in the task list"
        Me.uiChkColumnsTaskListFilter.UseVisualStyleBackColor = True
        '
        'uiChkColumnsOnMonthly
        '
        Me.uiChkColumnsOnMonthly.AutoSize = True
        Me.uiChkColumnsOnMonthly.Location = New System.Drawing.Point(20, 230)
        Me.uiChkColumnsOnMonthly.Name = "uiChkColumnsOnMonthly"
        Me.uiChkColumnsOnMonthly.Size = New System.Drawing.Size(435, 19)
        Me.uiChkColumnsOnMonthly.TabIndex = 53
        Me.uiChkColumnsOnMonthly.Text = "Monthly View will have a dropdown in the upper left corner for each column."
        Me.uiChkColumnsOnMonthly.UseVisualStyleBackColor = True
        '
        'UiRadioAll
        '
        Me.UiRadioAll.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioAll.Checked = True
        Me.UiRadioAll.Location = New System.Drawing.Point(20, 50)
        Me.UiRadioAll.Name = "UiRadioAll"
        Me.UiRadioAll.Size = New System.Drawing.Size(233, 18)
        Me.UiRadioAll.TabIndex = 46
        Me.UiRadioAll.TabStop = True
        Me.UiRadioAll.Text = "Single Column ( Default )"
        '
        'UiRadioOpportunity
        '
        Me.UiRadioOpportunity.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioOpportunity.Enabled = False
        Me.UiRadioOpportunity.Location = New System.Drawing.Point(20, 194)
        Me.UiRadioOpportunity.Name = "UiRadioOpportunity"
        Me.UiRadioOpportunity.Size = New System.Drawing.Size(220, 18)
        Me.UiRadioOpportunity.TabIndex = 52
        Me.UiRadioOpportunity.Text = "Unique column for each Opportunity"
        Me.UiRadioOpportunity.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.UiRadioOpportunity.Visible = False
        '
        'UiRadioProject
        '
        Me.UiRadioProject.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioProject.Enabled = False
        Me.UiRadioProject.Location = New System.Drawing.Point(20, 170)
        Me.UiRadioProject.Name = "UiRadioProject"
        Me.UiRadioProject.Size = New System.Drawing.Size(229, 18)
        Me.UiRadioProject.TabIndex = 45
        Me.UiRadioProject.Text = "Unique column for each Project"
        Me.UiRadioProject.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Near
        Me.UiRadioProject.Visible = False
        '
        'uibtnManagerResources
        '
        Me.uibtnManagerResources.Cursor = System.Windows.Forms.Cursors.Hand
        Me.uibtnManagerResources.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnManagerResources.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uibtnManagerResources.Location = New System.Drawing.Point(506, 192)
        Me.uibtnManagerResources.Name = "uibtnManagerResources"
        Me.uibtnManagerResources.Size = New System.Drawing.Size(158, 31)
        Me.uibtnManagerResources.TabIndex = 51
        Me.uibtnManagerResources.Text = "Manage Resources Sets"
        '
        'UiRadioResources
        '
        Me.UiRadioResources.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioResources.Location = New System.Drawing.Point(20, 98)
        Me.UiRadioResources.Name = "UiRadioResources"
        Me.UiRadioResources.Size = New System.Drawing.Size(224, 18)
        Me.UiRadioResources.TabIndex = 44
        Me.UiRadioResources.Text = "Unique column for each Resource"
        '
        'uiBtnACTResources
        '
        Me.uiBtnACTResources.Cursor = System.Windows.Forms.Cursors.Hand
        Me.uiBtnACTResources.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnACTResources.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uiBtnACTResources.Location = New System.Drawing.Point(506, 157)
        Me.uiBtnACTResources.Name = "uiBtnACTResources"
        Me.uiBtnACTResources.Size = New System.Drawing.Size(158, 31)
        Me.uiBtnACTResources.TabIndex = 50
        Me.uiBtnACTResources.Text = "Manage ACT!'s Resources"
        '
        'UiRadioType
        '
        Me.UiRadioType.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioType.Location = New System.Drawing.Point(20, 122)
        Me.UiRadioType.Name = "UiRadioType"
        Me.UiRadioType.Size = New System.Drawing.Size(224, 18)
        Me.UiRadioType.TabIndex = 47
        Me.UiRadioType.Text = "Unique column for each Type"
        '
        'uiBtnColumnsMoveDown
        '
        Me.uiBtnColumnsMoveDown.Enabled = False
        Me.uiBtnColumnsMoveDown.Location = New System.Drawing.Point(506, 86)
        Me.uiBtnColumnsMoveDown.Name = "uiBtnColumnsMoveDown"
        Me.uiBtnColumnsMoveDown.Size = New System.Drawing.Size(158, 31)
        Me.uiBtnColumnsMoveDown.TabIndex = 47
        Me.uiBtnColumnsMoveDown.Text = "Move Down / Right"
        '
        'UiRadioUser
        '
        Me.UiRadioUser.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioUser.Location = New System.Drawing.Point(20, 74)
        Me.UiRadioUser.Name = "UiRadioUser"
        Me.UiRadioUser.Size = New System.Drawing.Size(224, 18)
        Me.UiRadioUser.TabIndex = 43
        Me.UiRadioUser.Text = "Unique column for each User"
        '
        'lbOrder
        '
        Me.lbOrder.ItemHeight = 15
        Me.lbOrder.Location = New System.Drawing.Point(259, 50)
        Me.lbOrder.Name = "lbOrder"
        Me.lbOrder.Size = New System.Drawing.Size(229, 169)
        Me.lbOrder.TabIndex = 45
        '
        'UiRadioPriorityName
        '
        Me.UiRadioPriorityName.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioPriorityName.Location = New System.Drawing.Point(20, 146)
        Me.UiRadioPriorityName.Name = "UiRadioPriorityName"
        Me.UiRadioPriorityName.Size = New System.Drawing.Size(224, 18)
        Me.UiRadioPriorityName.TabIndex = 48
        Me.UiRadioPriorityName.Text = "Unique column for each Priority"
        '
        'uiBtnColumnsMoveUp
        '
        Me.uiBtnColumnsMoveUp.Enabled = False
        Me.uiBtnColumnsMoveUp.Location = New System.Drawing.Point(506, 50)
        Me.uiBtnColumnsMoveUp.Name = "uiBtnColumnsMoveUp"
        Me.uiBtnColumnsMoveUp.Size = New System.Drawing.Size(158, 31)
        Me.uiBtnColumnsMoveUp.TabIndex = 46
        Me.uiBtnColumnsMoveUp.Text = "Move Up / Left"
        '
        'grpPanelResouceTracking
        '
        Me.grpPanelResouceTracking.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPanelResouceTracking.BackColor = System.Drawing.Color.White
        Me.grpPanelResouceTracking.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.grpPanelResouceTracking.Controls.Add(Me.Label59)
        Me.grpPanelResouceTracking.Controls.Add(Me.Label36)
        Me.grpPanelResouceTracking.Controls.Add(Me.UiChkDisplayMultipleResources)
        Me.grpPanelResouceTracking.Controls.Add(Me.UiChkDisplayUnAssignedColumn)
        Me.grpPanelResouceTracking.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPanelResouceTracking.Location = New System.Drawing.Point(0, 317)
        Me.grpPanelResouceTracking.Margin = New System.Windows.Forms.Padding(0)
        Me.grpPanelResouceTracking.Name = "grpPanelResouceTracking"
        Me.grpPanelResouceTracking.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.grpPanelResouceTracking.PanelHelpURL = "http://help.example/help.aspx"
        Me.grpPanelResouceTracking.PanelShowHelp = False
        Me.grpPanelResouceTracking.PanelShowVideo = False
        Me.grpPanelResouceTracking.PanelTitle = "Resource Tracking (requires ACT! Premium)"
        Me.grpPanelResouceTracking.PanelTooltip = "Use this button to open the help video"
        Me.grpPanelResouceTracking.Size = New System.Drawing.Size(738, 139)
        Me.grpPanelResouceTracking.TabIndex = 181
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Location = New System.Drawing.Point(68, 82)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(416, 15)
        Me.Label59.TabIndex = 115
        Me.Label59.Text = "ON / Checked : Displays the activity multiple times in each resource column."
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(68, 67)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(401, 15)
        Me.Label36.TabIndex = 114
        Me.Label36.Text = "OFF / Not Checked : Displays the activity using the first attached resource."
        '
        'UiChkDisplayMultipleResources
        '
        Me.UiChkDisplayMultipleResources.AutoSize = True
        Me.UiChkDisplayMultipleResources.BackColor = System.Drawing.Color.Transparent
        Me.UiChkDisplayMultipleResources.Location = New System.Drawing.Point(20, 45)
        Me.UiChkDisplayMultipleResources.Name = "UiChkDisplayMultipleResources"
        Me.UiChkDisplayMultipleResources.Size = New System.Drawing.Size(433, 18)
        Me.UiChkDisplayMultipleResources.TabIndex = 0
        Me.UiChkDisplayMultipleResources.Text = "Display Activity in each column if the activity has multiple resources attached."
        '
        'UiChkDisplayUnAssignedColumn
        '
        Me.UiChkDisplayUnAssignedColumn.AutoSize = True
        Me.UiChkDisplayUnAssignedColumn.BackColor = System.Drawing.Color.Transparent
        Me.UiChkDisplayUnAssignedColumn.Location = New System.Drawing.Point(20, 105)
        Me.UiChkDisplayUnAssignedColumn.Name = "UiChkDisplayUnAssignedColumn"
        Me.UiChkDisplayUnAssignedColumn.Size = New System.Drawing.Size(402, 18)
        Me.UiChkDisplayUnAssignedColumn.TabIndex = 1
        Me.UiChkDisplayUnAssignedColumn.Text = "Create a ""None"" column for  appointments with unassigned resources."
        '
        'TabTimeLine
        '
        Me.TabTimeLine.Controls.Add(Me.UsrPanelUrlGallanex8)
        Me.TabTimeLine.Controls.Add(Me.UsrPanelUrlGallanex9)
        Me.TabTimeLine.ImageKey = "TimeLine.bmp"
        Me.TabTimeLine.Key = "TabTimeLine"
        Me.TabTimeLine.Location = New System.Drawing.Point(112, 0)
        Me.TabTimeLine.Name = "TabTimeLine"
        Me.TabTimeLine.Size = New System.Drawing.Size(738, 480)
        Me.TabTimeLine.TabStop = True
        Me.TabTimeLine.Text = "TimeLine"
        '
        'UsrPanelUrlGallanex8
        '
        Me.UsrPanelUrlGallanex8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex8.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.chkAutoAdjustTimeline)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.nudHeight)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.Label47)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.Label45)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.grbTopTier)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.grbBottomTier)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.Label46)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.cboTimescaleTiers)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.nudSize)
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.grbMiddleTier)
        Me.UsrPanelUrlGallanex8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex8.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex8.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex8.Name = "UsrPanelUrlGallanex8"
        Me.UsrPanelUrlGallanex8.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex8.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex8.PanelShowHelp = False
        Me.UsrPanelUrlGallanex8.PanelShowVideo = False
        Me.UsrPanelUrlGallanex8.PanelTitle = "Time Scale"
        Me.UsrPanelUrlGallanex8.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex8.Size = New System.Drawing.Size(738, 353)
        Me.UsrPanelUrlGallanex8.TabIndex = 181
        '
        'UsrPanelUrlGallanex9
        '
        Me.UsrPanelUrlGallanex9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex9.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex9.Controls.Add(Me.UiBtnFormatTimeLineView)
        Me.UsrPanelUrlGallanex9.Controls.Add(Me.CheckBox1)
        Me.UsrPanelUrlGallanex9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex9.Location = New System.Drawing.Point(0, 352)
        Me.UsrPanelUrlGallanex9.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex9.Name = "UsrPanelUrlGallanex9"
        Me.UsrPanelUrlGallanex9.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex9.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex9.PanelShowHelp = False
        Me.UsrPanelUrlGallanex9.PanelShowVideo = False
        Me.UsrPanelUrlGallanex9.PanelTitle = "Timeline Options"
        Me.UsrPanelUrlGallanex9.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex9.Size = New System.Drawing.Size(738, 100)
        Me.UsrPanelUrlGallanex9.TabIndex = 181
        '
        'TabInvitations
        '
        Me.TabInvitations.Controls.Add(Me.UsrPanelUrlGallanex12)
        Me.TabInvitations.Controls.Add(Me.UsrPanelUrlGallanex10)
        Me.TabInvitations.ImageKey = "Appointment_InvitationGreenCircle.bmp"
        Me.TabInvitations.Key = "TabInvitations"
        Me.TabInvitations.Location = New System.Drawing.Point(112, 0)
        Me.TabInvitations.Name = "TabInvitations"
        Me.TabInvitations.Size = New System.Drawing.Size(738, 480)
        Me.TabInvitations.TabStop = True
        Me.TabInvitations.Text = "Tooltips"
        '
        'UsrPanelUrlGallanex12
        '
        Me.UsrPanelUrlGallanex12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex12.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.Label74)
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.Label73)
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.uichkUseSuperTooltips)
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.lblSuperTooltipFooterFont)
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.btnSuperTooltipFont)
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.btnSuperTooltipFooterFont)
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.lblSuperTooltipFont)
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.uichkUseSuperTooltipsExtened)
        Me.UsrPanelUrlGallanex12.Controls.Add(Me.uichkUseSuperTooltipsStanard)
        Me.UsrPanelUrlGallanex12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex12.Location = New System.Drawing.Point(0, 237)
        Me.UsrPanelUrlGallanex12.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex12.Name = "UsrPanelUrlGallanex12"
        Me.UsrPanelUrlGallanex12.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex12.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex12.PanelShowHelp = False
        Me.UsrPanelUrlGallanex12.PanelShowVideo = False
        Me.UsrPanelUrlGallanex12.PanelTitle = "Tooltip  Options"
        Me.UsrPanelUrlGallanex12.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex12.Size = New System.Drawing.Size(738, 161)
        Me.UsrPanelUrlGallanex12.TabIndex = 181
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Location = New System.Drawing.Point(454, 74)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(227, 32)
        Me.Label74.TabIndex = 58
        Me.Label74.Text = """Standard fields' are the defautl ACT! activity fields"
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Location = New System.Drawing.Point(454, 116)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(227, 32)
        Me.Label73.TabIndex = 57
        Me.Label73.Text = """Extended fields' are the ones select under the ""Fields"" icon on the toolbar"
        '
        'uichkUseSuperTooltips
        '
        Me.uichkUseSuperTooltips.AutoSize = True
        Me.uichkUseSuperTooltips.BackColor = System.Drawing.Color.Transparent
        Me.uichkUseSuperTooltips.Location = New System.Drawing.Point(20, 45)
        Me.uichkUseSuperTooltips.Name = "uichkUseSuperTooltips"
        Me.uichkUseSuperTooltips.Size = New System.Drawing.Size(130, 19)
        Me.uichkUseSuperTooltips.TabIndex = 13
        Me.uichkUseSuperTooltips.Text = "Use Super Tooltips"
        Me.uichkUseSuperTooltips.UseVisualStyleBackColor = False
        '
        'lblSuperTooltipFooterFont
        '
        Me.lblSuperTooltipFooterFont.AutoSize = True
        Me.lblSuperTooltipFooterFont.BackColor = System.Drawing.Color.Transparent
        Me.lblSuperTooltipFooterFont.Location = New System.Drawing.Point(289, 121)
        Me.lblSuperTooltipFooterFont.Name = "lblSuperTooltipFooterFont"
        Me.lblSuperTooltipFooterFont.Size = New System.Drawing.Size(149, 15)
        Me.lblSuperTooltipFooterFont.TabIndex = 56
        Me.lblSuperTooltipFooterFont.Text = "lblSuperTooltipFooterFont"
        '
        'btnSuperTooltipFooterFont
        '
        Me.btnSuperTooltipFooterFont.Location = New System.Drawing.Point(169, 116)
        Me.btnSuperTooltipFooterFont.Name = "btnSuperTooltipFooterFont"
        Me.btnSuperTooltipFooterFont.Size = New System.Drawing.Size(114, 23)
        Me.btnSuperTooltipFooterFont.TabIndex = 55
        Me.btnSuperTooltipFooterFont.Text = "Extended Font"
        '
        'uichkUseSuperTooltipsExtened
        '
        Me.uichkUseSuperTooltipsExtened.AutoSize = True
        Me.uichkUseSuperTooltipsExtened.BackColor = System.Drawing.Color.Transparent
        Me.uichkUseSuperTooltipsExtened.Location = New System.Drawing.Point(48, 121)
        Me.uichkUseSuperTooltipsExtened.Name = "uichkUseSuperTooltipsExtened"
        Me.uichkUseSuperTooltipsExtened.Size = New System.Drawing.Size(110, 19)
        Me.uichkUseSuperTooltipsExtened.TabIndex = 54
        Me.uichkUseSuperTooltipsExtened.Text = "Extended fields"
        Me.uichkUseSuperTooltipsExtened.UseVisualStyleBackColor = False
        '
        'uichkUseSuperTooltipsStanard
        '
        Me.uichkUseSuperTooltipsStanard.AutoSize = True
        Me.uichkUseSuperTooltipsStanard.BackColor = System.Drawing.Color.Transparent
        Me.uichkUseSuperTooltipsStanard.Location = New System.Drawing.Point(48, 81)
        Me.uichkUseSuperTooltipsStanard.Name = "uichkUseSuperTooltipsStanard"
        Me.uichkUseSuperTooltipsStanard.Size = New System.Drawing.Size(108, 19)
        Me.uichkUseSuperTooltipsStanard.TabIndex = 53
        Me.uichkUseSuperTooltipsStanard.Text = "Standard fields"
        Me.uichkUseSuperTooltipsStanard.UseVisualStyleBackColor = False
        '
        'UsrPanelUrlGallanex10
        '
        Me.UsrPanelUrlGallanex10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex10.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.lblBkgTentativeColor)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.btnTentativeColor)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.chkInvitationShow)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.lblBkgAcceptedColor)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.ChkInvitationTentativeColor)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.btnAcceptedColor)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.Label15)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.ChkInvitationAcceptedColor)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.chkInvitationAccept)
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.chkInvitationStatus)
        Me.UsrPanelUrlGallanex10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex10.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex10.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex10.Name = "UsrPanelUrlGallanex10"
        Me.UsrPanelUrlGallanex10.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex10.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex10.PanelShowHelp = False
        Me.UsrPanelUrlGallanex10.PanelShowVideo = False
        Me.UsrPanelUrlGallanex10.PanelTitle = "Invitations  Options"
        Me.UsrPanelUrlGallanex10.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex10.Size = New System.Drawing.Size(738, 238)
        Me.UsrPanelUrlGallanex10.TabIndex = 181
        '
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.UsrPanelUrlGallanex13)
        Me.TabGeneral.Controls.Add(Me.UsrPanelUrlGallanex16)
        Me.TabGeneral.Controls.Add(Me.UsrPanelUrlGallanex15)
        Me.TabGeneral.Controls.Add(Me.UsrPanelUrlGallanex14)
        Me.TabGeneral.ImageKey = "General.bmp"
        Me.TabGeneral.Key = "TabGeneral"
        Me.TabGeneral.Location = New System.Drawing.Point(112, 0)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Size = New System.Drawing.Size(738, 480)
        Me.TabGeneral.TabStop = True
        Me.TabGeneral.Text = "General"
        '
        'UsrPanelUrlGallanex13
        '
        Me.UsrPanelUrlGallanex13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex13.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.Label60)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.cboFirstDay)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.cboFirstWeek)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.chkThursday)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.chkSunday)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.chkFriday)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.label2)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.chkWednesday)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.chkMonday)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.chkSaturday)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.label1)
        Me.UsrPanelUrlGallanex13.Controls.Add(Me.chkTuesday)

    End Sub

End Class
