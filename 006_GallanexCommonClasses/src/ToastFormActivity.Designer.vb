<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToastFormActivity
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ToastFormActivity))
        Me.lblBody = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnHideAll = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblContact = New System.Windows.Forms.Label()
        Me.lnkEmail = New System.Windows.Forms.LinkLabel()
        Me.btnGoTo = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.lblinxMinutes = New System.Windows.Forms.Label()
        Me.picCloudLeft = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblreguarding = New System.Windows.Forms.Label()
        Me.lblPriority = New System.Windows.Forms.Label()
        Me.lnkPhone1 = New System.Windows.Forms.LinkLabel()
        Me.lnkPhone2 = New System.Windows.Forms.LinkLabel()
        Me.lnkPhone3 = New System.Windows.Forms.LinkLabel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.cboSnooze = New Janus.Windows.EditControls.UIComboBox()
        Me.btnSilence = New DevExpress.XtraEditors.DropDownButton()
        Me.btnClear = New DevExpress.XtraEditors.DropDownButton()
        Me.btnOpen = New DevExpress.XtraEditors.DropDownButton()
        Me.lblContact1 = New System.Windows.Forms.Label()
        Me.lblContact2 = New System.Windows.Forms.Label()
        Me.lblContact3 = New System.Windows.Forms.Label()
        Me.pnlTop.SuspendLayout()
        CType(Me.picCloudLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBody
        '
        Me.lblBody.AutoSize = True
        Me.lblBody.BackColor = System.Drawing.Color.Transparent
        Me.lblBody.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBody.Location = New System.Drawing.Point(57, 19)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(53, 18)
        Me.lblBody.TabIndex = 1
        Me.lblBody.Text = "lblBody"
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.Button1)
        Me.pnlTop.Controls.Add(Me.btnHideAll)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(400, 22)
        Me.pnlTop.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(352, 0)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 22)
        Me.Button1.TabIndex = 2123
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnHideAll
        '
        Me.btnHideAll.BackColor = System.Drawing.Color.Transparent
        Me.btnHideAll.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnHideAll.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnHideAll.FlatAppearance.BorderSize = 0
        Me.btnHideAll.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.btnHideAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.btnHideAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHideAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHideAll.Location = New System.Drawing.Point(376, 0)
        Me.btnHideAll.Margin = New System.Windows.Forms.Padding(0)
        Me.btnHideAll.Name = "btnHideAll"
        Me.btnHideAll.Size = New System.Drawing.Size(24, 22)
        Me.btnHideAll.TabIndex = 6
        Me.btnHideAll.Text = "X"
        Me.btnHideAll.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "PhoneGreen.png")
        Me.ImageList1.Images.SetKeyName(1, "PhoneGrey.png")
        Me.ImageList1.Images.SetKeyName(2, "Arrow_Back.png")
        Me.ImageList1.Images.SetKeyName(3, "Arrow_Back_Grey.png")
        Me.ImageList1.Images.SetKeyName(4, "Arrow_Goto.png")
        Me.ImageList1.Images.SetKeyName(5, "Arrow_Goto_Grey.png")
        '
        'lblContact
        '
        Me.lblContact.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContact.Location = New System.Drawing.Point(57, 95)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(248, 18)
        Me.lblContact.TabIndex = 2125
        Me.lblContact.Text = "contact"
        '
        'lnkEmail
        '
        Me.lnkEmail.AutoSize = True
        Me.lnkEmail.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lnkEmail.Location = New System.Drawing.Point(57, 116)
        Me.lnkEmail.Name = "lnkEmail"
        Me.lnkEmail.Size = New System.Drawing.Size(66, 16)
        Me.lnkEmail.TabIndex = 2128
        Me.lnkEmail.TabStop = True
        Me.lnkEmail.Text = "LinkLabel1"
        '
        'btnGoTo
        '
        Me.btnGoTo.BackColor = System.Drawing.Color.Transparent
        Me.btnGoTo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGoTo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnGoTo.FlatAppearance.BorderSize = 0
        Me.btnGoTo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.btnGoTo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.btnGoTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGoTo.Image = Global.Gallanex.Common.Classes.My.Resources.Resources.tb12_customer_32x32
        Me.btnGoTo.Location = New System.Drawing.Point(10, 94)
        Me.btnGoTo.Margin = New System.Windows.Forms.Padding(0)
        Me.btnGoTo.Name = "btnGoTo"
        Me.btnGoTo.Size = New System.Drawing.Size(32, 32)
        Me.btnGoTo.TabIndex = 2124
        Me.btnGoTo.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.Transparent
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnBack.FlatAppearance.BorderSize = 0
        Me.btnBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Image = CType(resources.GetObject("btnBack.Image"), System.Drawing.Image)
        Me.btnBack.Location = New System.Drawing.Point(10, 145)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(32, 32)
        Me.btnBack.TabIndex = 2134
        Me.btnBack.UseVisualStyleBackColor = False
        Me.btnBack.Visible = False
        '
        'lblinxMinutes
        '
        Me.lblinxMinutes.BackColor = System.Drawing.Color.Transparent
        Me.lblinxMinutes.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblinxMinutes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.lblinxMinutes.Location = New System.Drawing.Point(185, 20)
        Me.lblinxMinutes.Name = "lblinxMinutes"
        Me.lblinxMinutes.Size = New System.Drawing.Size(206, 17)
        Me.lblinxMinutes.TabIndex = 2138
        Me.lblinxMinutes.Text = "lblinxMinutes"
        Me.lblinxMinutes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picCloudLeft
        '
        Me.picCloudLeft.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCloudLeft.Image = CType(resources.GetObject("picCloudLeft.Image"), System.Drawing.Image)
        Me.picCloudLeft.Location = New System.Drawing.Point(10, 13)
        Me.picCloudLeft.Name = "picCloudLeft"
        Me.picCloudLeft.Size = New System.Drawing.Size(36, 36)
        Me.picCloudLeft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCloudLeft.TabIndex = 2139
        Me.picCloudLeft.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Location = New System.Drawing.Point(8, 85)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(384, 1)
        Me.Panel2.TabIndex = 2140
        '
        'lblreguarding
        '
        Me.lblreguarding.AutoSize = True
        Me.lblreguarding.BackColor = System.Drawing.Color.Transparent
        Me.lblreguarding.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblreguarding.Location = New System.Drawing.Point(58, 64)
        Me.lblreguarding.Name = "lblreguarding"
        Me.lblreguarding.Size = New System.Drawing.Size(82, 16)
        Me.lblreguarding.TabIndex = 2142
        Me.lblreguarding.Text = "lblreguarding"
        Me.lblreguarding.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPriority
        '
        Me.lblPriority.BackColor = System.Drawing.Color.Transparent
        Me.lblPriority.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriority.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.lblPriority.Location = New System.Drawing.Point(331, 65)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(60, 16)
        Me.lblPriority.TabIndex = 2145
        Me.lblPriority.Text = "lblPriority"
        Me.lblPriority.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lnkPhone1
        '
        Me.lnkPhone1.AutoSize = True
        Me.lnkPhone1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lnkPhone1.Location = New System.Drawing.Point(57, 136)
        Me.lnkPhone1.Name = "lnkPhone1"
        Me.lnkPhone1.Size = New System.Drawing.Size(49, 16)
        Me.lnkPhone1.TabIndex = 2146
        Me.lnkPhone1.TabStop = True
        Me.lnkPhone1.Text = "Phone1"
        '
        'lnkPhone2
        '
        Me.lnkPhone2.AutoSize = True
        Me.lnkPhone2.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lnkPhone2.Location = New System.Drawing.Point(57, 156)
        Me.lnkPhone2.Name = "lnkPhone2"
        Me.lnkPhone2.Size = New System.Drawing.Size(49, 16)
        Me.lnkPhone2.TabIndex = 2147
        Me.lnkPhone2.TabStop = True
        Me.lnkPhone2.Text = "Phone2"
        '
        'lnkPhone3
        '
        Me.lnkPhone3.AutoSize = True
        Me.lnkPhone3.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lnkPhone3.Location = New System.Drawing.Point(57, 176)
        Me.lnkPhone3.Name = "lnkPhone3"
        Me.lnkPhone3.Size = New System.Drawing.Size(49, 16)
        Me.lnkPhone3.TabIndex = 2148
        Me.lnkPhone3.TabStop = True
        Me.lnkPhone3.Text = "Phone3"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(58, 44)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(46, 16)
        Me.lblDate.TabIndex = 2149
        Me.lblDate.Text = "lblDate"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(217, 44)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(49, 16)
        Me.lblTime.TabIndex = 2150
        Me.lblTime.Text = "lblTime"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDuration
        '
        Me.lblDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblDuration.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuration.Location = New System.Drawing.Point(284, 44)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(107, 16)
        Me.lblDuration.TabIndex = 2151
        Me.lblDuration.Text = "lblDuration"
        Me.lblDuration.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboSnooze
        '
        Me.cboSnooze.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboSnooze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSnooze.Location = New System.Drawing.Point(317, 93)
        Me.cboSnooze.Name = "cboSnooze"
        Me.cboSnooze.Size = New System.Drawing.Size(73, 21)
        Me.cboSnooze.TabIndex = 2157
        Me.cboSnooze.TextAlignment = Janus.Windows.EditControls.TextAlignment.Center
        '
        'btnSilence
        '
        Me.btnSilence.Appearance.Options.UseTextOptions = True
        Me.btnSilence.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.btnSilence.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnSilence.ImageOptions.Image = CType(resources.GetObject("btnSilence.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSilence.ImageOptions.ImageIndex = 7
        Me.btnSilence.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSilence.Location = New System.Drawing.Point(317, 117)
        Me.btnSilence.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnSilence.LookAndFeel.UseWindowsXPTheme = True
        Me.btnSilence.Name = "btnSilence"
        Me.btnSilence.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnSilence.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnSilence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSilence.Size = New System.Drawing.Size(75, 23)
        Me.btnSilence.TabIndex = 2158
        Me.btnSilence.Text = "Silence"
        '
        'btnClear
        '
        Me.btnClear.Appearance.Options.UseTextOptions = True
        Me.btnClear.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.btnClear.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnClear.ImageOptions.Image = CType(resources.GetObject("btnClear.ImageOptions.Image"), System.Drawing.Image)
        Me.btnClear.ImageOptions.ImageIndex = 7
        Me.btnClear.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClear.Location = New System.Drawing.Point(317, 142)
        Me.btnClear.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnClear.LookAndFeel.UseWindowsXPTheme = True
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnClear.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 2159
        Me.btnClear.Text = "Clear"
        '
        'btnOpen
        '
        Me.btnOpen.Appearance.Options.UseTextOptions = True
        Me.btnOpen.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.btnOpen.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnOpen.ImageOptions.Image = CType(resources.GetObject("btnOpen.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOpen.ImageOptions.ImageIndex = 7
        Me.btnOpen.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOpen.Location = New System.Drawing.Point(317, 167)
        Me.btnOpen.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnOpen.LookAndFeel.UseWindowsXPTheme = True
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnOpen.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnOpen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOpen.Size = New System.Drawing.Size(75, 23)
        Me.btnOpen.TabIndex = 2160
        Me.btnOpen.Text = "Open"
        '
        'lblContact1
        '
        Me.lblContact1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContact1.Location = New System.Drawing.Point(58, 135)
        Me.lblContact1.Name = "lblContact1"
        Me.lblContact1.Size = New System.Drawing.Size(248, 18)
        Me.lblContact1.TabIndex = 2161
        Me.lblContact1.Text = "contact"
        '
        'lblContact2
        '
        Me.lblContact2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContact2.Location = New System.Drawing.Point(58, 155)
        Me.lblContact2.Name = "lblContact2"
        Me.lblContact2.Size = New System.Drawing.Size(248, 18)
        Me.lblContact2.TabIndex = 2162
        Me.lblContact2.Text = "contact"
        '
        'lblContact3
        '
        Me.lblContact3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContact3.Location = New System.Drawing.Point(58, 175)
        Me.lblContact3.Name = "lblContact3"
        Me.lblContact3.Size = New System.Drawing.Size(248, 18)
        Me.lblContact3.TabIndex = 2163
        Me.lblContact3.Text = "contact"
        '
        'ToastFormActivity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(400, 197)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSilence)
        Me.Controls.Add(Me.lblBody)
        Me.Controls.Add(Me.cboSnooze)
        Me.Controls.Add(Me.lblDuration)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblinxMinutes)
        Me.Controls.Add(Me.lnkPhone3)
        Me.Controls.Add(Me.lnkPhone2)
        Me.Controls.Add(Me.lnkPhone1)
        Me.Controls.Add(Me.lblPriority)
        Me.Controls.Add(Me.lblreguarding)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.picCloudLeft)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnGoTo)
        Me.Controls.Add(Me.lnkEmail)
        Me.Controls.Add(Me.lblContact)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.lblContact3)
        Me.Controls.Add(Me.lblContact2)
        Me.Controls.Add(Me.lblContact1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ToastFormActivity"
        Me.Opacity = 0R
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ToastFormYellow"
        Me.TopMost = True
        Me.pnlTop.ResumeLayout(False)
        CType(Me.picCloudLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblBody As Label
    Friend WithEvents pnlTop As Panel
    Friend WithEvents btnHideAll As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents lblContact As Label
    Friend WithEvents lnkEmail As LinkLabel
    Friend WithEvents Button1 As Button
    Friend WithEvents btnGoTo As Button
    Friend WithEvents btnBack As Button
    Friend WithEvents lblinxMinutes As Label
    Friend WithEvents picCloudLeft As PictureBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblreguarding As Label
    Friend WithEvents lblPriority As Label
    Friend WithEvents lnkPhone1 As LinkLabel
    Friend WithEvents lnkPhone2 As LinkLabel
    Friend WithEvents lnkPhone3 As LinkLabel
    Friend WithEvents lblDate As Label
    Friend WithEvents lblTime As Label
    Friend WithEvents lblDuration As Label
    Friend WithEvents cboSnooze As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents btnSilence As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnClear As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnOpen As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lblContact1 As Label
    Friend WithEvents lblContact2 As Label
    Friend WithEvents lblContact3 As Label
End Class
