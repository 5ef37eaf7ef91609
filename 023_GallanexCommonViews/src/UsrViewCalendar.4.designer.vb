Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UsrViewCalendar))
        Me.btnPrint.Appearance.Options.UseFont = True
        Me.btnPrint.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnPrint.ImageOptions.Image = CType(resources.GetObject("btnPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPrint.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrint.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPrint.Location = New System.Drawing.Point(893, 5)
        Me.btnPrint.LookAndFeel.SkinName = "Caramel"
        Me.btnPrint.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnPrint.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(26, 26)
        Me.btnPrint.TabIndex = 228
        Me.btnPrint.ToolTip = "Print"
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.BackColor = System.Drawing.Color.DarkGray
        Me.Panel7.Location = New System.Drawing.Point(973, 5)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1, 24)
        Me.Panel7.TabIndex = 227
        '
        'btnColor
        '
        Me.btnColor.ActAsDropDown = False
        Me.btnColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnColor.Appearance.BackColor = System.Drawing.Color.White
        Me.btnColor.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnColor.Appearance.Options.UseBackColor = True
        Me.btnColor.Appearance.Options.UseFont = True
        Me.btnColor.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnColor.ImageOptions.Image = CType(resources.GetObject("btnColor.ImageOptions.Image"), System.Drawing.Image)
        Me.btnColor.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnColor.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnColor.Location = New System.Drawing.Point(1047, 5)
        Me.btnColor.LookAndFeel.SkinName = "Caramel"
        Me.btnColor.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnColor.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(71, 26)
        Me.btnColor.TabIndex = 226
        Me.btnColor.Text = "Color"
        Me.btnColor.ToolTip = "Design Color Rules"
        '
        'btnDocument
        '
        Me.btnDocument.ActAsDropDown = False
        Me.btnDocument.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDocument.Appearance.BackColor = System.Drawing.Color.White
        Me.btnDocument.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDocument.Appearance.Options.UseBackColor = True
        Me.btnDocument.Appearance.Options.UseFont = True
        Me.btnDocument.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnDocument.ImageOptions.Image = CType(resources.GetObject("btnDocument.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDocument.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnDocument.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnDocument.Location = New System.Drawing.Point(919, 5)
        Me.btnDocument.LookAndFeel.SkinName = "Caramel"
        Me.btnDocument.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnDocument.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnDocument.Name = "btnDocument"
        Me.btnDocument.Size = New System.Drawing.Size(26, 26)
        Me.btnDocument.TabIndex = 225
        Me.btnDocument.ToolTip = "Merge into document"
        '
        'btnExcel
        '
        Me.btnExcel.ActAsDropDown = False
        Me.btnExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExcel.Appearance.BackColor = System.Drawing.Color.White
        Me.btnExcel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcel.Appearance.Options.UseBackColor = True
        Me.btnExcel.Appearance.Options.UseFont = True
        Me.btnExcel.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnExcel.ImageOptions.Image = CType(resources.GetObject("btnExcel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnExcel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnExcel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnExcel.Location = New System.Drawing.Point(945, 5)
        Me.btnExcel.LookAndFeel.SkinName = "Caramel"
        Me.btnExcel.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnExcel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(26, 26)
        Me.btnExcel.TabIndex = 224
        Me.btnExcel.ToolTip = "Export to Excel"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.DarkGray
        Me.Panel6.Location = New System.Drawing.Point(371, 5)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1, 24)
        Me.Panel6.TabIndex = 223
        Me.Panel6.Visible = False
        '
        'btnToggleTimeline
        '
        Me.btnToggleTimeline.ActAsDropDown = False
        Me.btnToggleTimeline.Appearance.BackColor = System.Drawing.Color.White
        Me.btnToggleTimeline.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnToggleTimeline.Appearance.Options.UseBackColor = True
        Me.btnToggleTimeline.Appearance.Options.UseFont = True
        Me.btnToggleTimeline.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnToggleTimeline.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnToggleTimeline.Location = New System.Drawing.Point(308, 5)
        Me.btnToggleTimeline.LookAndFeel.SkinName = "Caramel"
        Me.btnToggleTimeline.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnToggleTimeline.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnToggleTimeline.Name = "btnToggleTimeline"
        Me.btnToggleTimeline.Size = New System.Drawing.Size(61, 26)
        Me.btnToggleTimeline.TabIndex = 222
        Me.btnToggleTimeline.Text = "Timeline"
        Me.btnToggleTimeline.ToolTip = "Toggle Time / Schedule"
        Me.btnToggleTimeline.Visible = False
        '
        'btnFields
        '
        Me.btnFields.ActAsDropDown = False
        Me.btnFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFields.Appearance.BackColor = System.Drawing.Color.White
        Me.btnFields.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFields.Appearance.Options.UseBackColor = True
        Me.btnFields.Appearance.Options.UseFont = True
        Me.btnFields.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnFields.ImageOptions.Image = CType(resources.GetObject("btnFields.ImageOptions.Image"), System.Drawing.Image)
        Me.btnFields.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnFields.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnFields.Location = New System.Drawing.Point(976, 5)
        Me.btnFields.LookAndFeel.SkinName = "Caramel"
        Me.btnFields.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnFields.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnFields.Name = "btnFields"
        Me.btnFields.Size = New System.Drawing.Size(71, 26)
        Me.btnFields.TabIndex = 221
        Me.btnFields.Text = "Fields"
        Me.btnFields.ToolTip = "Add fields onto the activities"
        '
        'btnOptions
        '
        Me.btnOptions.ActAsDropDown = False
        Me.btnOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOptions.Appearance.BackColor = System.Drawing.Color.White
        Me.btnOptions.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOptions.Appearance.Options.UseBackColor = True
        Me.btnOptions.Appearance.Options.UseFont = True
        Me.btnOptions.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnOptions.ImageOptions.Image = CType(resources.GetObject("btnOptions.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOptions.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnOptions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOptions.Location = New System.Drawing.Point(1118, 5)
        Me.btnOptions.LookAndFeel.SkinName = "Caramel"
        Me.btnOptions.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnOptions.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(71, 26)
        Me.btnOptions.TabIndex = 220
        Me.btnOptions.Text = "Options"
        Me.btnOptions.ToolTip = "Calendar Options"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.DarkGray
        Me.Panel5.Location = New System.Drawing.Point(304, 5)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1, 24)
        Me.Panel5.TabIndex = 219
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.DarkGray
        Me.Panel4.Location = New System.Drawing.Point(108, 7)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1, 24)
        Me.Panel4.TabIndex = 218
        '
        'btnViewMonth
        '
        Me.btnViewMonth.ActAsDropDown = False
        Me.btnViewMonth.Appearance.BackColor = System.Drawing.Color.White
        Me.btnViewMonth.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewMonth.Appearance.Options.UseBackColor = True
        Me.btnViewMonth.Appearance.Options.UseFont = True
        Me.btnViewMonth.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnViewMonth.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewMonth.Location = New System.Drawing.Point(252, 5)
        Me.btnViewMonth.LookAndFeel.SkinName = "Caramel"
        Me.btnViewMonth.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnViewMonth.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnViewMonth.Name = "btnViewMonth"
        Me.btnViewMonth.Size = New System.Drawing.Size(47, 26)
        Me.btnViewMonth.TabIndex = 217
        Me.btnViewMonth.Text = "Month"
        '
        'btnViewWeek
        '
        Me.btnViewWeek.ActAsDropDown = False
        Me.btnViewWeek.Appearance.BackColor = System.Drawing.Color.White
        Me.btnViewWeek.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewWeek.Appearance.Options.UseBackColor = True
        Me.btnViewWeek.Appearance.Options.UseFont = True
        Me.btnViewWeek.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnViewWeek.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewWeek.Location = New System.Drawing.Point(205, 5)
        Me.btnViewWeek.LookAndFeel.SkinName = "Caramel"
        Me.btnViewWeek.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnViewWeek.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnViewWeek.Name = "btnViewWeek"
        Me.btnViewWeek.Size = New System.Drawing.Size(47, 26)
        Me.btnViewWeek.TabIndex = 216
        Me.btnViewWeek.Text = "Week"
        '
        'btnViewWork
        '
        Me.btnViewWork.ActAsDropDown = False
        Me.btnViewWork.Appearance.BackColor = System.Drawing.Color.White
        Me.btnViewWork.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewWork.Appearance.Options.UseBackColor = True
        Me.btnViewWork.Appearance.Options.UseFont = True
        Me.btnViewWork.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnViewWork.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewWork.Location = New System.Drawing.Point(158, 5)
        Me.btnViewWork.LookAndFeel.SkinName = "Caramel"
        Me.btnViewWork.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnViewWork.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnViewWork.Name = "btnViewWork"
        Me.btnViewWork.Size = New System.Drawing.Size(47, 26)
        Me.btnViewWork.TabIndex = 215
        Me.btnViewWork.Text = "Work"
        '
        'btnViewDay
        '
        Me.btnViewDay.ActAsDropDown = False
        Me.btnViewDay.Appearance.BackColor = System.Drawing.Color.White
        Me.btnViewDay.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewDay.Appearance.Options.UseBackColor = True
        Me.btnViewDay.Appearance.Options.UseFont = True
        Me.btnViewDay.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnViewDay.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewDay.Location = New System.Drawing.Point(111, 5)
        Me.btnViewDay.LookAndFeel.SkinName = "Caramel"
        Me.btnViewDay.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnViewDay.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnViewDay.Name = "btnViewDay"
        Me.btnViewDay.Size = New System.Drawing.Size(47, 26)
        Me.btnViewDay.TabIndex = 214
        Me.btnViewDay.Text = "Day"
        '
        'btnToday
        '
        Me.btnToday.ActAsDropDown = False
        Me.btnToday.Appearance.BackColor = System.Drawing.Color.White
        Me.btnToday.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnToday.Appearance.Options.UseBackColor = True
        Me.btnToday.Appearance.Options.UseFont = True
        Me.btnToday.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnToday.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnToday.Location = New System.Drawing.Point(58, 5)
        Me.btnToday.LookAndFeel.SkinName = "Caramel"
        Me.btnToday.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnToday.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnToday.Name = "btnToday"
        Me.btnToday.Size = New System.Drawing.Size(47, 26)
        Me.btnToday.TabIndex = 213
        Me.btnToday.Text = "Today"
        '
        'btnNext
        '
        Me.btnNext.ActAsDropDown = False
        Me.btnNext.Appearance.BackColor = System.Drawing.Color.White
        Me.btnNext.Appearance.Options.UseBackColor = True
        Me.btnNext.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnNext.ImageOptions.Image = CType(resources.GetObject("btnNext.ImageOptions.Image"), System.Drawing.Image)
        Me.btnNext.ImageOptions.ImageIndex = 1
        Me.btnNext.ImageOptions.ImageToTextIndent = -10
        Me.btnNext.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnNext.Location = New System.Drawing.Point(30, 5)
        Me.btnNext.LookAndFeel.SkinName = "Caramel"
        Me.btnNext.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnNext.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(26, 26)
        Me.btnNext.TabIndex = 212
        '
        'bntPrevious
        '
        Me.bntPrevious.ActAsDropDown = False
        Me.bntPrevious.Appearance.BackColor = System.Drawing.Color.White
        Me.bntPrevious.Appearance.Options.UseBackColor = True
        Me.bntPrevious.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.bntPrevious.ImageOptions.Image = CType(resources.GetObject("bntPrevious.ImageOptions.Image"), System.Drawing.Image)
        Me.bntPrevious.ImageOptions.ImageIndex = 1
        Me.bntPrevious.ImageOptions.ImageToTextIndent = -10
        Me.bntPrevious.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.bntPrevious.Location = New System.Drawing.Point(4, 5)
        Me.bntPrevious.LookAndFeel.SkinName = "Caramel"
        Me.bntPrevious.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.bntPrevious.LookAndFeel.UseDefaultLookAndFeel = False
        Me.bntPrevious.Name = "bntPrevious"
        Me.bntPrevious.Size = New System.Drawing.Size(26, 26)
        Me.bntPrevious.TabIndex = 211
        '
        'uiBtnNext
        '
        Me.uiBtnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNext.ImageKey = "resultset_next.png"
        Me.uiBtnNext.ImageList = Me.ImgPanels
        Me.uiBtnNext.Location = New System.Drawing.Point(613, 3)
        Me.uiBtnNext.Name = "uiBtnNext"
        Me.uiBtnNext.Size = New System.Drawing.Size(22, 23)
        Me.uiBtnNext.TabIndex = 4
        Me.uiBtnNext.UseVisualStyleBackColor = True
        Me.uiBtnNext.Visible = False
        '
        'uiBtnPrevious
        '
        Me.uiBtnPrevious.ImageKey = "resultset_previous.png"
        Me.uiBtnPrevious.ImageList = Me.ImgPanels
        Me.uiBtnPrevious.Location = New System.Drawing.Point(587, 3)
        Me.uiBtnPrevious.Name = "uiBtnPrevious"
        Me.uiBtnPrevious.Size = New System.Drawing.Size(22, 23)
        Me.uiBtnPrevious.TabIndex = 3
        Me.uiBtnPrevious.UseVisualStyleBackColor = True
        Me.uiBtnPrevious.Visible = False
        '
        'lblCalendarHeader
        '
        Me.lblCalendarHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCalendarHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalendarHeader.Location = New System.Drawing.Point(409, 5)
        Me.lblCalendarHeader.Name = "lblCalendarHeader"
        Me.lblCalendarHeader.Size = New System.Drawing.Size(433, 23)
        Me.lblCalendarHeader.TabIndex = 0
        Me.lblCalendarHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "new.bmp")
        Me.imgMenu.Images.SetKeyName(1, "edit.bmp")
        Me.imgMenu.Images.SetKeyName(2, "")
        Me.imgMenu.Images.SetKeyName(3, "")
        Me.imgMenu.Images.SetKeyName(4, "ACT_Print.bmp")
        Me.imgMenu.Images.SetKeyName(5, "")
        Me.imgMenu.Images.SetKeyName(6, "")
        Me.imgMenu.Images.SetKeyName(7, "")
        Me.imgMenu.Images.SetKeyName(8, "")
        Me.imgMenu.Images.SetKeyName(9, "")
        Me.imgMenu.Images.SetKeyName(10, "")
        Me.imgMenu.Images.SetKeyName(11, "")
        Me.imgMenu.Images.SetKeyName(12, "")
        Me.imgMenu.Images.SetKeyName(13, "")
        Me.imgMenu.Images.SetKeyName(14, "")
        Me.imgMenu.Images.SetKeyName(15, "")
        Me.imgMenu.Images.SetKeyName(16, "")
        Me.imgMenu.Images.SetKeyName(17, "")
        Me.imgMenu.Images.SetKeyName(18, "")
        Me.imgMenu.Images.SetKeyName(19, "")
        Me.imgMenu.Images.SetKeyName(20, "")
        Me.imgMenu.Images.SetKeyName(21, "")
        Me.imgMenu.Images.SetKeyName(22, "")
        Me.imgMenu.Images.SetKeyName(23, "")
        Me.imgMenu.Images.SetKeyName(24, "")
        Me.imgMenu.Images.SetKeyName(25, "")
        Me.imgMenu.Images.SetKeyName(26, "")
        Me.imgMenu.Images.SetKeyName(27, "")
        Me.imgMenu.Images.SetKeyName(28, "")
        Me.imgMenu.Images.SetKeyName(29, "")
        Me.imgMenu.Images.SetKeyName(30, "")
        Me.imgMenu.Images.SetKeyName(31, "")
        Me.imgMenu.Images.SetKeyName(32, "")
        Me.imgMenu.Images.SetKeyName(33, "")
        Me.imgMenu.Images.SetKeyName(34, "")
        Me.imgMenu.Images.SetKeyName(35, "")
        Me.imgMenu.Images.SetKeyName(36, "ACT_Document.bmp")
        Me.imgMenu.Images.SetKeyName(37, "")
        Me.imgMenu.Images.SetKeyName(38, "Delete.bmp")
        Me.imgMenu.Images.SetKeyName(39, "")
        Me.imgMenu.Images.SetKeyName(40, "")
        Me.imgMenu.Images.SetKeyName(41, "")
        Me.imgMenu.Images.SetKeyName(42, "")
        Me.imgMenu.Images.SetKeyName(43, "")
        Me.imgMenu.Images.SetKeyName(44, "")
        Me.imgMenu.Images.SetKeyName(45, "")
        Me.imgMenu.Images.SetKeyName(46, "")
        Me.imgMenu.Images.SetKeyName(47, "")
        Me.imgMenu.Images.SetKeyName(48, "")
        Me.imgMenu.Images.SetKeyName(49, "")
        Me.imgMenu.Images.SetKeyName(50, "")
        Me.imgMenu.Images.SetKeyName(51, "")
        Me.imgMenu.Images.SetKeyName(52, "")
        Me.imgMenu.Images.SetKeyName(53, "Act.UI.ICalendarViewDaily.ico")
        Me.imgMenu.Images.SetKeyName(54, "")
        Me.imgMenu.Images.SetKeyName(55, "")
        Me.imgMenu.Images.SetKeyName(56, "")
        Me.imgMenu.Images.SetKeyName(57, "SetDateColor.bmp")
        Me.imgMenu.Images.SetKeyName(58, "")
        Me.imgMenu.Images.SetKeyName(59, "")
        Me.imgMenu.Images.SetKeyName(60, "")
        Me.imgMenu.Images.SetKeyName(61, "")
        Me.imgMenu.Images.SetKeyName(62, "ACT_Customize_columns.bmp")
        Me.imgMenu.Images.SetKeyName(63, "")
        Me.imgMenu.Images.SetKeyName(64, "")
        Me.imgMenu.Images.SetKeyName(65, "")
        Me.imgMenu.Images.SetKeyName(66, "Clear_activity.bmp")
        Me.imgMenu.Images.SetKeyName(67, "")
        Me.imgMenu.Images.SetKeyName(68, "ACT_Layouts_Customize.bmp")
        Me.imgMenu.Images.SetKeyName(69, "")
        Me.imgMenu.Images.SetKeyName(70, "")
        Me.imgMenu.Images.SetKeyName(71, "ACT_Apply_color.bmp")
        Me.imgMenu.Images.SetKeyName(72, "ACT_ExportExcel.bmp")
        Me.imgMenu.Images.SetKeyName(73, "")
        Me.imgMenu.Images.SetKeyName(74, "ACT_Refresh.bmp")
        Me.imgMenu.Images.SetKeyName(75, "ACT_Sort_Descending.bmp")
        Me.imgMenu.Images.SetKeyName(76, "")
        Me.imgMenu.Images.SetKeyName(77, "")
        Me.imgMenu.Images.SetKeyName(78, "")
        Me.imgMenu.Images.SetKeyName(79, "")
        Me.imgMenu.Images.SetKeyName(80, "PlusSign.bmp")
        Me.imgMenu.Images.SetKeyName(81, "MinusSign.bmp")
        Me.imgMenu.Images.SetKeyName(82, "")
        Me.imgMenu.Images.SetKeyName(83, "")
        Me.imgMenu.Images.SetKeyName(84, "ACT_EditModeOFF.bmp")
        Me.imgMenu.Images.SetKeyName(85, "")
        Me.imgMenu.Images.SetKeyName(86, "ACT_EditModeOFF.bmp")
        Me.imgMenu.Images.SetKeyName(87, "")
        Me.imgMenu.Images.SetKeyName(88, "")
        Me.imgMenu.Images.SetKeyName(89, "")
        Me.imgMenu.Images.SetKeyName(90, "")
        Me.imgMenu.Images.SetKeyName(91, "")
        Me.imgMenu.Images.SetKeyName(92, "")
        Me.imgMenu.Images.SetKeyName(93, "ACT_Filter.bmp")
        Me.imgMenu.Images.SetKeyName(94, "ACT_Sort_Ascending.bmp")
        Me.imgMenu.Images.SetKeyName(95, "ACT_Sort_Descending.bmp")
        Me.imgMenu.Images.SetKeyName(96, "")
        Me.imgMenu.Images.SetKeyName(97, "")
        Me.imgMenu.Images.SetKeyName(98, "")
        Me.imgMenu.Images.SetKeyName(99, "")
        Me.imgMenu.Images.SetKeyName(100, "ColumnsAppointments.bmp")
        Me.imgMenu.Images.SetKeyName(101, "")
        Me.imgMenu.Images.SetKeyName(102, "")
        Me.imgMenu.Images.SetKeyName(103, "")
        Me.imgMenu.Images.SetKeyName(104, "")
        Me.imgMenu.Images.SetKeyName(105, "")
        Me.imgMenu.Images.SetKeyName(106, "")
        Me.imgMenu.Images.SetKeyName(107, "")
        Me.imgMenu.Images.SetKeyName(108, "")
        Me.imgMenu.Images.SetKeyName(109, "OpportunityLookupContact16_Reveresed.bmp")
        Me.imgMenu.Images.SetKeyName(110, "ACT_querySave.bmp")
        Me.imgMenu.Images.SetKeyName(111, "ACT_AdvancedQuery.bmp")
        Me.imgMenu.Images.SetKeyName(112, "ACT_Options.bmp")
        Me.imgMenu.Images.SetKeyName(113, "PDF.bmp")
        Me.imgMenu.Images.SetKeyName(114, "Help_INteractive.bmp")
        Me.imgMenu.Images.SetKeyName(115, "Schedule.bmp")
        Me.imgMenu.Images.SetKeyName(116, "Mapit.ico")
        Me.imgMenu.Images.SetKeyName(117, "Act.UI.ITaskView.ico")
        Me.imgMenu.Images.SetKeyName(118, "Appointment_InvitationGreenCircle.bmp")
        Me.imgMenu.Images.SetKeyName(119, "General.bmp")
        Me.imgMenu.Images.SetKeyName(120, "appointmentText.bmp")
        Me.imgMenu.Images.SetKeyName(121, "TimeLine.bmp")
        Me.imgMenu.Images.SetKeyName(122, "tb_Options.png")
        Me.imgMenu.Images.SetKeyName(123, "tb_New.png")
        Me.imgMenu.Images.SetKeyName(124, "tb_Delete.png")
        Me.imgMenu.Images.SetKeyName(125, "tb_Word.png")
        Me.imgMenu.Images.SetKeyName(126, "tb_Edit.png")
        Me.imgMenu.Images.SetKeyName(127, "tb_clear.png")
        Me.imgMenu.Images.SetKeyName(128, "tb_Export.png")
        Me.imgMenu.Images.SetKeyName(129, "tb_Print.png")
        Me.imgMenu.Images.SetKeyName(130, "tb_help.png")
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.uicalendarToolbar})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuColor, Me.mnuColorCurrent, Me.mnuColorRules, Me.REFRESHTASKS, Me.PRINT, Me.Export, Me.FILTER, Me.FILTEROFF, Me.TASKRULES, Me.OPTIONS, Me.HELP, Me.ABOUT, Me.mnuZoomIn, Me.mnuZoomOut, Me.EXPORT2EXCEL, Me.EXPORT2EXCELCOLOR, Me.EXPORT2OTHER, Me.RESETPANELS, Me.ACT_Reschedule, Me.mnuViewDetails, Me.ACT_Send_activity_email, Me.mnuClear, Me.ACT_Erase_Multiple_Activities, Me.ACT_Goto_contact, Me.ACT_Create_lookup, Me.ACT_Filter_Task_list, Me.ACT_Customize_columns, Me.ACT_Print_task_list, Me.ACT_ReAssignUser, Me.ACT_Help, Me.Reschedule_Calendar, Me.mnuACT_ExportTo, Me.mnuViewToolbar, Me.mnuViewFilterPanel, Me.mnuSelectAll, Me.mnuSelectNone, Me.mnuSelectMultiple, Me.mnuSelectorRefresh, Me.mnuChange, Me.mnuChangePriority, Me.mnuChangeType, Me.mnuChangeRegarding, Me.mnuFilter, Me.mnuSortDescending, Me.mnuSortAscending, Me.mnuColumnsBestFit, Me.mnuColumnsBestFitAll, Me.mnuColumnsAutoFit, Me.mnuColumnsFrozen, Me.mnuColumnEditDetails, Me.mnuACT_Create_lookupReveresed, Me.mnuColumnsAddNew, Me.mnuDocuments, Me.mnuModes, Me.mnuQuery, Me.mnuQueryNew, Me.mnuQuerySave, Me.mnuQueryFilterRow, Me.mnuQueryManage, Me.mnuQueryClear, Me.mnuColumns, Me.mnuColumnSetNew, Me.mnuColumnSetSave, Me.mnuColumnsCustomize, Me.mnuColumnSetManager, Me.mnuSettings, Me.mnuOptionsAppointments, Me.mnuHelp, Me.mnuHelpInteractive, Me.mnuHelpPDF, Me.mnuHelpForum, Me.mnuAbout, Me.mnuEdit, Me.mnuDelete, Me.mnuAttachto, Me.mnuAttachToContact, Me.mnuAttachToCompanies, Me.mnuAttachToGroups, Me.mnuAttachToProject, Me.mnuAttachtoUnattach, Me.mnuOpenParent, Me.mnuMakeUniqColumns, Me.mnuMakeSingleColumn, Me.mnuActivityManager, Me.mnuNew, Me.mnuNewActivity, Me.mnuPrint, Me.mnuResourceSetBuilder, Me.mnuViewMode, Me.mnuOpenActivity, Me.mnuOpenStatus, Me.mnuOpenSeries, Me.mnuHidePanels, Me.mnuMapIt, Me.mnuSendEmails, Me.mnuManageTeams, Me.mnuUsersShowteams, Me.mnuSelectTeams, Me.mnuSelectResourceSet, Me.mnuACT_Schedule_Series, Me.mnuSetDayColor, Me.mnuView, Me.mnuViewDaily, Me.mnuViewWeekly, Me.mnuViewWorkWeek, Me.mnuViewMonthly})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenuScheddule, Me.ContextMenuFilterPanels, Me.UiContextMenu3})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("9f4dfe19-9a69-480e-b514-32471261ac1e")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.UiCommandManager1.OfficeCustomColor = System.Drawing.Color.White
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'uicalendarToolbar
        '
        Me.uicalendarToolbar.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uicalendarToolbar.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uicalendarToolbar.CommandManager = Me.UiCommandManager1
        Me.uicalendarToolbar.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNew1, Me.mnuEdit3, Me.ACT_Clear_multiple_activities3, Me.mnuDelete3, Me.Separator39, Me.mnuMapIt2, Me.mnuDocuments3, Me.EXPORT2EXCEL5, Me.Separator42, Me.mnuColor2, Me.mnuColumns3, Me.Separator43, Me.EXPAND4, Me.COLLAPSE4, Me.Separator44, Me.mnuViewMode1, Me.mnuOptions3, Me.Separator47, Me.PRINT3, Me.REFRESHTASKS3, Me.mnuHelp3})
        Me.uicalendarToolbar.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uicalendarToolbar.FullRow = True
        Me.uicalendarToolbar.Key = "uicalendarToolbar"
        Me.uicalendarToolbar.Location = New System.Drawing.Point(0, 0)
        Me.uicalendarToolbar.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uicalendarToolbar.Name = "uicalendarToolbar"
        Me.uicalendarToolbar.RowIndex = 0
        Me.uicalendarToolbar.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uicalendarToolbar.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uicalendarToolbar.ShowToolTips = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uicalendarToolbar.Size = New System.Drawing.Size(1418, 28)
        Me.uicalendarToolbar.Text = "uiTaskListToolbar"
        Me.uicalendarToolbar.Visible = False
        Me.uicalendarToolbar.Wrappable = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'mnuNew1
        '
        Me.mnuNew1.Key = "mnuNew"
        Me.mnuNew1.Name = "mnuNew1"
        Me.mnuNew1.ToolTipText = "Add a new activity"
        '
        'mnuEdit3
        '
        Me.mnuEdit3.Key = "mnuEdit"
        Me.mnuEdit3.Name = "mnuEdit3"
        Me.mnuEdit3.ToolTipText = "Edit the selected activity"
        '
        'ACT_Clear_multiple_activities3
        '
        Me.ACT_Clear_multiple_activities3.Key = "mnuClear"
        Me.ACT_Clear_multiple_activities3.Name = "ACT_Clear_multiple_activities3"
        Me.ACT_Clear_multiple_activities3.ToolTipText = "Clear selected Activitie(s)"
        '
        'mnuDelete3
        '
        Me.mnuDelete3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuDelete3.Key = "mnuDelete"
        Me.mnuDelete3.Name = "mnuDelete3"
        Me.mnuDelete3.ToolTipText = "Delete selected Activitie(s)"
        '
        'Separator39
        '
        Me.Separator39.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator39.Key = "Separator"
        Me.Separator39.Name = "Separator39"
        '
        'mnuMapIt2
        '
        Me.mnuMapIt2.Key = "mnuMapIt"
        Me.mnuMapIt2.Name = "mnuMapIt2"
        '
        'mnuDocuments3
        '
        Me.mnuDocuments3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuDocuments3.Key = "mnuDocuments"
        Me.mnuDocuments3.Name = "mnuDocuments3"
        Me.mnuDocuments3.ToolTipText = "Documents and templates"
        '
        'EXPORT2EXCEL5
        '
        Me.EXPORT2EXCEL5.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.EXPORT2EXCEL5.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL5.Name = "EXPORT2EXCEL5"
        Me.EXPORT2EXCEL5.Text = "Excel"
        '
        'Separator42
        '
        Me.Separator42.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator42.Key = "Separator"
        Me.Separator42.Name = "Separator42"
        '
        'mnuColor2
        '
        Me.mnuColor2.Key = "mnuColor"
        Me.mnuColor2.Name = "mnuColor2"
        Me.mnuColor2.ToolTipText = "Apply color"
        '
        'mnuColumns3
        '
        Me.mnuColumns3.Key = "mnuColumns"
        Me.mnuColumns3.Name = "mnuColumns3"
        Me.mnuColumns3.ToolTipText = "Design columns"
        '
        'Separator43
        '
        Me.Separator43.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator43.Key = "Separator"
        Me.Separator43.Name = "Separator43"
        '
        'EXPAND4
        '
        Me.EXPAND4.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.EXPAND4.Key = "mnuZoomIn"
        Me.EXPAND4.Name = "EXPAND4"
        Me.EXPAND4.Text = "Expand"
        '
        'COLLAPSE4
        '
        Me.COLLAPSE4.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.COLLAPSE4.Key = "mnuZoomOut"
        Me.COLLAPSE4.Name = "COLLAPSE4"
        Me.COLLAPSE4.Text = "Collapse"
        '
        'Separator44
        '
        Me.Separator44.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator44.Key = "Separator"
        Me.Separator44.Name = "Separator44"
        '
        'mnuViewMode1
        '
        Me.mnuViewMode1.Key = "mnuViewMode"
        Me.mnuViewMode1.Name = "mnuViewMode1"
        Me.mnuViewMode1.ToolTipText = "Toggle Schedule and Timeline views"
        '
        'mnuOptions3
        '
        Me.mnuOptions3.Key = "mnuSettings"
        Me.mnuOptions3.Name = "mnuOptions3"
        Me.mnuOptions3.ToolTipText = "Open the options form"
        '
        'Separator47
        '
        Me.Separator47.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator47.Key = "Separator"
        Me.Separator47.Name = "Separator47"
        '
        'PRINT3
        '
        Me.PRINT3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.PRINT3.Key = "PRINT"
        Me.PRINT3.Name = "PRINT3"
        Me.PRINT3.Text = "Print"
        Me.PRINT3.ToolTipText = "Print Calendar"
        '
        'REFRESHTASKS3
        '
        Me.REFRESHTASKS3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.REFRESHTASKS3.Key = "REFRESHTASKS"
        Me.REFRESHTASKS3.Name = "REFRESHTASKS3"
        Me.REFRESHTASKS3.ToolTipText = "Refresh the schedule"
        '
        'mnuHelp3
        '
        Me.mnuHelp3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuHelp3.Key = "mnuHelp"
        Me.mnuHelp3.Name = "mnuHelp3"
        '
        'mnuColor
        '
        Me.mnuColor.ImageIndex = 71
        Me.mnuColor.Key = "mnuColor"
        Me.mnuColor.Name = "mnuColor"
        Me.mnuColor.Text = "Color"
        '
        'mnuColorCurrent
        '
        Me.mnuColorCurrent.CommandType = Janus.Windows.UI.CommandBars.CommandType.FormattingControl
        Me.mnuColorCurrent.ControlValue = CType(System.Drawing.Color.Black, Object)
        Me.mnuColorCurrent.ImageIndex = 71
        Me.mnuColorCurrent.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[False]
        Me.mnuColorCurrent.Key = "mnuColorCurrent"
        Me.mnuColorCurrent.Name = "mnuColorCurrent"
        Me.mnuColorCurrent.Text = "Current Appointment"
        Me.mnuColorCurrent.ToolTipText = "Apply Color"
        '
        'mnuColorRules
        '
        Me.mnuColorRules.ImageIndex = 87
        Me.mnuColorRules.Key = "mnuColorRules"
        Me.mnuColorRules.Name = "mnuColorRules"
        Me.mnuColorRules.Text = "Color Rules"
        Me.mnuColorRules.ToolTipText = "Design Color Rules..."
        '
        'REFRESHTASKS
        '
        Me.REFRESHTASKS.ImageIndex = 74
        Me.REFRESHTASKS.Key = "REFRESHTASKS"
        Me.REFRESHTASKS.Name = "REFRESHTASKS"
        Me.REFRESHTASKS.Text = "Refresh"
        Me.REFRESHTASKS.ToolTipText = "Refresh"
        '
        'PRINT
        '
        Me.PRINT.ImageKey = "tb_Print.png"
        Me.PRINT.Key = "PRINT"
        Me.PRINT.Name = "PRINT"
        Me.PRINT.Text = "Print..."
        Me.PRINT.ToolTipText = "Print List"
        '
        'Export
        '
        Me.Export.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.EXPORT2EXCEL3, Me.EXPORT2EXCELCOLOR1, Me.Separator19, Me.EXPORT2OTHER1})
        Me.Export.Key = "Export"
        Me.Export.Name = "Export"
        Me.Export.Text = "Export"
        Me.Export.ToolTipText = "Export"
        '
        'EXPORT2EXCEL3
        '
        Me.EXPORT2EXCEL3.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL3.Name = "EXPORT2EXCEL3"
        '
        'EXPORT2EXCELCOLOR1
        '
        Me.EXPORT2EXCELCOLOR1.Key = "EXPORT2EXCELCOLOR"
        Me.EXPORT2EXCELCOLOR1.Name = "EXPORT2EXCELCOLOR1"
        '
        'Separator19
        '
        Me.Separator19.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator19.Key = "Separator"
        Me.Separator19.Name = "Separator19"
        '
        'EXPORT2OTHER1
        '
        Me.EXPORT2OTHER1.Key = "EXPORT2OTHER"
        Me.EXPORT2OTHER1.Name = "EXPORT2OTHER1"
        '
        'FILTER
        '
        Me.FILTER.Key = "FILTER"
        Me.FILTER.Name = "FILTER"
        Me.FILTER.Text = "Filter..."
        Me.FILTER.ToolTipText = "Filter"
        '
        'FILTEROFF
        '
        Me.FILTEROFF.Key = "FILTEROFF"
        Me.FILTEROFF.Name = "FILTEROFF"
        Me.FILTEROFF.Text = "Filter Off"
        Me.FILTEROFF.ToolTipText = "Turn Filter Off"
        '
        'TASKRULES
        '
        Me.TASKRULES.ImageIndex = 56
        Me.TASKRULES.Key = "TASKRULES"
        Me.TASKRULES.Name = "TASKRULES"
        Me.TASKRULES.Text = "Task Rules..."
        Me.TASKRULES.ToolTipText = "Task Rules"
        '
        'OPTIONS
        '
        Me.OPTIONS.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Separator20, Me.Separator21, Me.Separator22, Me.mnuACT_ExportTo1, Me.EXPORT2EXCEL4})
        Me.OPTIONS.ImageKey = "tb_Options.png"
        Me.OPTIONS.Key = "OPTIONS"
        Me.OPTIONS.Name = "OPTIONS"
        Me.OPTIONS.Text = "Grid Options..."
        Me.OPTIONS.ToolTipText = "Options"
        '
        'Separator20
        '
        Me.Separator20.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator20.Key = "Separator"
        Me.Separator20.Name = "Separator20"
        '
        'Separator21
        '
        Me.Separator21.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator21.Key = "Separator"
        Me.Separator21.Name = "Separator21"
        '
        'Separator22
        '
        Me.Separator22.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator22.Key = "Separator"
        Me.Separator22.Name = "Separator22"
        '
        'mnuACT_ExportTo1
        '
        Me.mnuACT_ExportTo1.Key = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo1.Name = "mnuACT_ExportTo1"
        '
        'EXPORT2EXCEL4
        '
        Me.EXPORT2EXCEL4.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL4.Name = "EXPORT2EXCEL4"
        '
        'HELP
        '
        Me.HELP.ImageKey = "tb_help.png"
        Me.HELP.Key = "HELP"
        Me.HELP.Name = "HELP"
        Me.HELP.Text = "Open Help..."
        Me.HELP.ToolTipText = "Open Help"
        '
        'ABOUT
        '
        Me.ABOUT.ImageIndex = 82
        Me.ABOUT.Key = "ABOUT"
        Me.ABOUT.Name = "ABOUT"
        Me.ABOUT.Text = "About..."
        Me.ABOUT.ToolTipText = "Open About"
        '
        'mnuZoomIn
        '
        Me.mnuZoomIn.ImageIndex = 80
        Me.mnuZoomIn.Key = "mnuZoomIn"
        Me.mnuZoomIn.Name = "mnuZoomIn"
        Me.mnuZoomIn.Text = "Zoom In"
        Me.mnuZoomIn.ToolTipText = "Zoom In"
        '
        'mnuZoomOut
        '
        Me.mnuZoomOut.ImageIndex = 81
        Me.mnuZoomOut.Key = "mnuZoomOut"
        Me.mnuZoomOut.Name = "mnuZoomOut"
        Me.mnuZoomOut.Text = "Zoom Out"
        Me.mnuZoomOut.ToolTipText = "Zoom Out"
        '
        'EXPORT2EXCEL
        '
        Me.EXPORT2EXCEL.ImageKey = "tb_Export.png"
        Me.EXPORT2EXCEL.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL.Name = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL.Text = "To Excel"
        Me.EXPORT2EXCEL.ToolTipText = "Export to Excel"
        '
        'EXPORT2EXCELCOLOR
        '
        Me.EXPORT2EXCELCOLOR.Key = "EXPORT2EXCELCOLOR"
        Me.EXPORT2EXCELCOLOR.Name = "EXPORT2EXCELCOLOR"
        Me.EXPORT2EXCELCOLOR.Text = "To Excel with Color"
        Me.EXPORT2EXCELCOLOR.ToolTipText = "Export to Excel with Color"
        '
        'EXPORT2OTHER
        '
        Me.EXPORT2OTHER.Key = "EXPORT2OTHER"
        Me.EXPORT2OTHER.Name = "EXPORT2OTHER"
        Me.EXPORT2OTHER.Text = "Select Format"
        Me.EXPORT2OTHER.ToolTipText = "Export to other"
        '
        'RESETPANELS
        '
        Me.RESETPANELS.Key = "RESETPANELS"
        Me.RESETPANELS.Name = "RESETPANELS"
        Me.RESETPANELS.Text = "Reset Panels"
        Me.RESETPANELS.ToolTipText = "Reset the Panels"
        '
        'ACT_Reschedule
        '
        Me.ACT_Reschedule.ImageIndex = 69
        Me.ACT_Reschedule.Key = "ACT_Reschedule"
        Me.ACT_Reschedule.Name = "ACT_Reschedule"
        Me.ACT_Reschedule.Text = "Reschedule Activity..."
        Me.ACT_Reschedule.ToolTipText = "Reschedule Activities"
        '
        'mnuViewDetails
        '
        Me.mnuViewDetails.Key = "ACT_ViewDetails"
        Me.mnuViewDetails.Name = "mnuViewDetails"
        Me.mnuViewDetails.Text = "View Details..."
        Me.mnuViewDetails.ToolTipText = "View Activity Details"
        '
        'ACT_Send_activity_email
        '
        Me.ACT_Send_activity_email.Key = "ACT_Send_activity_email"
        Me.ACT_Send_activity_email.Name = "ACT_Send_activity_email"
        Me.ACT_Send_activity_email.Text = "Send Activity E-mail..."
        Me.ACT_Send_activity_email.ToolTipText = "Send Activity E-mail"
        '
        'mnuClear
        '
        Me.mnuClear.ImageKey = "tb_clear.png"
        Me.mnuClear.Key = "mnuClear"
        Me.mnuClear.Name = "mnuClear"
        Me.mnuClear.Text = "Clear"
        Me.mnuClear.ToolTipText = "Clear Activities..."
        '
        'ACT_Erase_Multiple_Activities
        '
        Me.ACT_Erase_Multiple_Activities.Key = "ACT_Erase_Multiple_Activities"
        Me.ACT_Erase_Multiple_Activities.Name = "ACT_Erase_Multiple_Activities"
        Me.ACT_Erase_Multiple_Activities.Text = "Erase Multiple Activities"
        Me.ACT_Erase_Multiple_Activities.ToolTipText = "Erase Multiple Activities"
        '
        'ACT_Goto_contact
        '
        Me.ACT_Goto_contact.Key = "ACT_Goto_contact"
        Me.ACT_Goto_contact.Name = "ACT_Goto_contact"
        Me.ACT_Goto_contact.Text = "Go To Contact"
        Me.ACT_Goto_contact.ToolTipText = "Go To Contact"
        '
        'ACT_Create_lookup
        '
        Me.ACT_Create_lookup.ImageIndex = 67
        Me.ACT_Create_lookup.Key = "ACT_Create_lookup"
        Me.ACT_Create_lookup.Name = "ACT_Create_lookup"
        Me.ACT_Create_lookup.Text = "Create Lookup"
        Me.ACT_Create_lookup.ToolTipText = "Create Lookup"
        '
        'ACT_Filter_Task_list
        '
        Me.ACT_Filter_Task_list.Key = "ACT_Filter_Task_list"
        Me.ACT_Filter_Task_list.Name = "ACT_Filter_Task_list"
        Me.ACT_Filter_Task_list.Text = "Filter Task List..."
        Me.ACT_Filter_Task_list.ToolTipText = "Filter Task List..."
        '
        'ACT_Customize_columns
        '
        Me.ACT_Customize_columns.ImageIndex = 68
        Me.ACT_Customize_columns.Key = "ACT_Customize_columns"
        Me.ACT_Customize_columns.Name = "ACT_Customize_columns"
        Me.ACT_Customize_columns.Text = "Customize Columns..."
        Me.ACT_Customize_columns.ToolTipText = "Customize Columns..."
        '
        'ACT_Print_task_list
        '
        Me.ACT_Print_task_list.ImageKey = "tb_Print.png"
        Me.ACT_Print_task_list.Key = "ACT_Print_task_list"
        Me.ACT_Print_task_list.Name = "ACT_Print_task_list"
        Me.ACT_Print_task_list.Text = "Print Task List..."
        Me.ACT_Print_task_list.ToolTipText = "Print Task List..."
        '
        'ACT_ReAssignUser
        '
        Me.ACT_ReAssignUser.ImageIndex = 70
        Me.ACT_ReAssignUser.Key = "ACT_ReAssignUser"
        Me.ACT_ReAssignUser.Name = "ACT_ReAssignUser"
        Me.ACT_ReAssignUser.Text = "Reassign Users..."
        Me.ACT_ReAssignUser.ToolTipText = "Reassign Users..."
        '
        'ACT_Help
        '
        Me.ACT_Help.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.HELP1, Me.RESETPANELS1, Me.Separator23, Me.ABOUT1})
        Me.ACT_Help.ImageIndex = 21
        Me.ACT_Help.Key = "ACT_Help"
        Me.ACT_Help.Name = "ACT_Help"
        Me.ACT_Help.Text = "Help for Task List Plus"
        Me.ACT_Help.ToolTipText = "Help for Task List Plus"
        '
        'HELP1
        '
        Me.HELP1.Key = "HELP"
        Me.HELP1.Name = "HELP1"
        '
        'RESETPANELS1
        '
        Me.RESETPANELS1.Key = "RESETPANELS"
        Me.RESETPANELS1.Name = "RESETPANELS1"
        '
        'Separator23
        '
        Me.Separator23.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator23.Key = "Separator"
        Me.Separator23.Name = "Separator23"
        '
        'ABOUT1
        '
        Me.ABOUT1.Key = "ABOUT"
        Me.ABOUT1.Name = "ABOUT1"
        '
        'Reschedule_Calendar
        '
        Me.Reschedule_Calendar.CommandType = Janus.Windows.UI.CommandBars.CommandType.Stateful_Button
        Me.Reschedule_Calendar.Key = "Reschedule_Calendar"
        Me.Reschedule_Calendar.Name = "Reschedule_Calendar"
        Me.Reschedule_Calendar.Text = "Reschedule"
        Me.Reschedule_Calendar.ToolTipText = "Reschedule"
        '
        'mnuACT_ExportTo
        '
        Me.mnuACT_ExportTo.ImageKey = "tb_Export.png"
        Me.mnuACT_ExportTo.Key = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo.Name = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo.Text = "Export To..."
        Me.mnuACT_ExportTo.ToolTipText = "Export To..."
        '
        'mnuViewToolbar
        '
        Me.mnuViewToolbar.Key = "mnuViewToolbar"
        Me.mnuViewToolbar.Name = "mnuViewToolbar"
        Me.mnuViewToolbar.Text = "Hide Toolbar"
        '
        'mnuViewFilterPanel
        '
        Me.mnuViewFilterPanel.Key = "mnuViewFilterPanel"
        Me.mnuViewFilterPanel.Name = "mnuViewFilterPanel"
        Me.mnuViewFilterPanel.Text = "Hide Filters Panels"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Key = "mnuSelectAll"
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Key = "mnuSelectNone"
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Text = "Select None"
        '
        'mnuSelectMultiple
        '
        Me.mnuSelectMultiple.Key = "mnuSelectMultiple"
        Me.mnuSelectMultiple.Name = "mnuSelectMultiple"
        Me.mnuSelectMultiple.Text = "Select Multiples..."
        '
        'mnuSelectorRefresh
        '
        Me.mnuSelectorRefresh.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Name = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Text = "Refresh"
        '
        'mnuChange
        '
        Me.mnuChange.Key = "mnuChange"
        Me.mnuChange.Name = "mnuChange"
        Me.mnuChange.Text = "Replace Fields..."
        '
        'mnuChangePriority
        '
        Me.mnuChangePriority.Key = "mnuChangePriority"
        Me.mnuChangePriority.Name = "mnuChangePriority"
        Me.mnuChangePriority.Text = "Priority..."
        '
        'mnuChangeType
        '
        Me.mnuChangeType.Key = "mnuChangeType"
        Me.mnuChangeType.Name = "mnuChangeType"
        Me.mnuChangeType.Text = "Type..."
        '
        'mnuChangeRegarding
        '
        Me.mnuChangeRegarding.Key = "mnuChangeRegarding"
        Me.mnuChangeRegarding.Name = "mnuChangeRegarding"
        Me.mnuChangeRegarding.Text = "Regarding..."
        '
        'mnuFilter
        '
        Me.mnuFilter.ImageIndex = 93
        Me.mnuFilter.Key = "mnuFilter"
        Me.mnuFilter.Name = "mnuFilter"
        Me.mnuFilter.Text = "Filter"
        '
        'mnuSortDescending
        '
        Me.mnuSortDescending.ImageIndex = 95
        Me.mnuSortDescending.Key = "mnuSortDescending"
        Me.mnuSortDescending.Name = "mnuSortDescending"
        Me.mnuSortDescending.Text = "Sort Descending"
        '
        'mnuSortAscending
        '
        Me.mnuSortAscending.ImageIndex = 94
        Me.mnuSortAscending.Key = "mnuSortAscending"
        Me.mnuSortAscending.Name = "mnuSortAscending"
        Me.mnuSortAscending.Text = "Sort Ascending"
        '
        'mnuColumnsBestFit
        '
        Me.mnuColumnsBestFit.ImageIndex = 96
        Me.mnuColumnsBestFit.Key = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit.Name = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit.Text = "Best Fit"
        '
        'mnuColumnsBestFitAll
        '
        Me.mnuColumnsBestFitAll.ImageIndex = 97
        Me.mnuColumnsBestFitAll.Key = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Name = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Text = "Best Fit All"
        '
        'mnuColumnsAutoFit
        '
        Me.mnuColumnsAutoFit.ImageIndex = 98
        Me.mnuColumnsAutoFit.Key = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Name = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Text = "Auto Fit (No SCroll)"
        '
        'mnuColumnsFrozen
        '
        Me.mnuColumnsFrozen.ImageIndex = 99
        Me.mnuColumnsFrozen.Key = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen.Name = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen.Text = "Freeze Column"
        '
        'mnuColumnEditDetails
        '
        Me.mnuColumnEditDetails.Key = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails.Name = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails.Text = "Edit Column"
        '
        'mnuACT_Create_lookupReveresed
        '
        Me.mnuACT_Create_lookupReveresed.ImageIndex = 109
        Me.mnuACT_Create_lookupReveresed.Key = "mnuACT_Create_lookupReveresed"
        Me.mnuACT_Create_lookupReveresed.Name = "mnuACT_Create_lookupReveresed"
        Me.mnuACT_Create_lookupReveresed.Text = "Create Lookup Reversed"
        '
        'mnuColumnsAddNew
        '
        Me.mnuColumnsAddNew.Key = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew.Name = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew.Text = "Add Column..."
        '
        'mnuDocuments
        '
        Me.mnuDocuments.ImageKey = "tb_Word.png"
        Me.mnuDocuments.Key = "mnuDocuments"
        Me.mnuDocuments.Name = "mnuDocuments"
        Me.mnuDocuments.Text = "Documents"
        '
        'mnuModes
        '
        Me.mnuModes.ImageIndex = 83
        Me.mnuModes.Key = "mnuModes"
        Me.mnuModes.Name = "mnuModes"
        Me.mnuModes.Text = "Modes"
        '
        'mnuQuery
        '
        Me.mnuQuery.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuQueryNew1, Me.mnuQuerySave1, Me.Separator27, Me.mnuQueryManage1, Me.mnuQueryClear1})
        Me.mnuQuery.ImageIndex = 93
        Me.mnuQuery.Key = "mnuQuery"
        Me.mnuQuery.Name = "mnuQuery"
        Me.mnuQuery.Text = "Filter"
        '
        'mnuQueryNew1
        '
        Me.mnuQueryNew1.Key = "mnuQueryNew"
        Me.mnuQueryNew1.Name = "mnuQueryNew1"
        '
        'mnuQuerySave1
        '
        Me.mnuQuerySave1.Key = "mnuQuerySave"
        Me.mnuQuerySave1.Name = "mnuQuerySave1"
        '
        'Separator27
        '
        Me.Separator27.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator27.Key = "Separator"
        Me.Separator27.Name = "Separator27"
        '
        'mnuQueryManage1
        '
        Me.mnuQueryManage1.Key = "mnuQueryManage"
        Me.mnuQueryManage1.Name = "mnuQueryManage1"
        '
        'mnuQueryClear1
        '
        Me.mnuQueryClear1.Key = "mnuQueryClear"
        Me.mnuQueryClear1.Name = "mnuQueryClear1"
        '
        'mnuQueryNew
        '
        Me.mnuQueryNew.Key = "mnuQueryNew"
        Me.mnuQueryNew.Name = "mnuQueryNew"
        Me.mnuQueryNew.Text = "New Filter..."
        '
        'mnuQuerySave
        '
        Me.mnuQuerySave.ImageIndex = 110
        Me.mnuQuerySave.Key = "mnuQuerySave"
        Me.mnuQuerySave.Name = "mnuQuerySave"
        Me.mnuQuerySave.Text = "Save Filter..."
        '
        'mnuQueryFilterRow
        '
        Me.mnuQueryFilterRow.ImageIndex = 93
        Me.mnuQueryFilterRow.Key = "mnuQueryFilterRow"
        Me.mnuQueryFilterRow.Name = "mnuQueryFilterRow"
        Me.mnuQueryFilterRow.Text = "Lookup Row"
        '
        'mnuQueryManage
        '
        Me.mnuQueryManage.Key = "mnuQueryManage"
        Me.mnuQueryManage.Name = "mnuQueryManage"
        '
    End Sub

End Class
