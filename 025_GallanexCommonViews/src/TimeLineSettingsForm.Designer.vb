<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimeLineSettingsForm
    Inherits Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimeLineSettingsForm))
        Me.fontDialog1 = New System.Windows.Forms.FontDialog
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.tabControl1 = New System.Windows.Forms.TabControl
        Me.tabGeneralSettings = New System.Windows.Forms.TabPage
        Me.chkLabelLonger = New DevExpress.XtraEditors.CheckEdit
        Me.cboLabelBorderStyle = New System.Windows.Forms.ComboBox
        Me.numericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.lblCharacters = New System.Windows.Forms.Label
        Me.chkShowLabel = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowDuration = New DevExpress.XtraEditors.CheckEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblBorderStyle = New System.Windows.Forms.Label
        Me.lblMaxWidth = New System.Windows.Forms.Label
        Me.tabWorkWeek = New System.Windows.Forms.TabPage
        Me.cboFirstWeek = New System.Windows.Forms.ComboBox
        Me.jsccEndTime = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.jsccStartTime = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.cboFirstDay = New System.Windows.Forms.ComboBox
        Me.label4 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label5 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.chkSaturday = New DevExpress.XtraEditors.CheckEdit
        Me.chkFriday = New DevExpress.XtraEditors.CheckEdit
        Me.chkThursday = New DevExpress.XtraEditors.CheckEdit
        Me.chkWednesday = New DevExpress.XtraEditors.CheckEdit
        Me.chkTuesday = New DevExpress.XtraEditors.CheckEdit
        Me.chkMonday = New DevExpress.XtraEditors.CheckEdit
        Me.chkSunday = New DevExpress.XtraEditors.CheckEdit
        Me.pictureBox1 = New System.Windows.Forms.PictureBox
        Me.tabFonts = New System.Windows.Forms.TabPage
        Me.btnItemFont = New System.Windows.Forms.Button
        Me.btnMiddleTierFont = New System.Windows.Forms.Button
        Me.txtTopTierFont = New System.Windows.Forms.TextBox
        Me.btnTopTierFont = New System.Windows.Forms.Button
        Me.txtMiddleTierFont = New System.Windows.Forms.TextBox
        Me.txtItemsFont = New System.Windows.Forms.TextBox
        Me.btnBottomTierFont = New System.Windows.Forms.Button
        Me.txtBottomTierFont = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tabControl1.SuspendLayout()
        Me.tabGeneralSettings.SuspendLayout()
        CType(Me.chkLabelLonger.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowLabel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDuration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabWorkWeek.SuspendLayout()
        CType(Me.chkSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFonts.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(403, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 30)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(281, 10)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 30)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK"
        '
        'tabControl1
        '
        Me.tabControl1.Controls.Add(Me.tabGeneralSettings)
        Me.tabControl1.Controls.Add(Me.tabWorkWeek)
        Me.tabControl1.Controls.Add(Me.tabFonts)
        Me.tabControl1.Location = New System.Drawing.Point(12, 22)
        Me.tabControl1.Name = "tabControl1"
        Me.tabControl1.SelectedIndex = 1
        Me.tabControl1.Size = New System.Drawing.Size(491, 181)
        Me.tabControl1.TabIndex = 8
        '
        'tabGeneralSettings
        '
        Me.tabGeneralSettings.Controls.Add(Me.chkLabelLonger)
        Me.tabGeneralSettings.Controls.Add(Me.cboLabelBorderStyle)
        Me.tabGeneralSettings.Controls.Add(Me.numericUpDown1)
        Me.tabGeneralSettings.Controls.Add(Me.lblCharacters)
        Me.tabGeneralSettings.Controls.Add(Me.chkShowLabel)
        Me.tabGeneralSettings.Controls.Add(Me.chkShowDuration)
        Me.tabGeneralSettings.Controls.Add(Me.Label1)
        Me.tabGeneralSettings.Controls.Add(Me.lblBorderStyle)
        Me.tabGeneralSettings.Controls.Add(Me.lblMaxWidth)
        Me.tabGeneralSettings.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneralSettings.Name = "tabGeneralSettings"
        Me.tabGeneralSettings.Size = New System.Drawing.Size(483, 155)
        Me.tabGeneralSettings.TabIndex = 0
        Me.tabGeneralSettings.Text = "General Settings"
        Me.tabGeneralSettings.Visible = False
        '
        'chkLabelLonger
        '
        Me.chkLabelLonger.Location = New System.Drawing.Point(209, 23)
        Me.chkLabelLonger.Name = "chkLabelLonger"
        Me.chkLabelLonger.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLabelLonger.Properties.Appearance.Options.UseBackColor = True
        Me.chkLabelLonger.Properties.Caption = "Label can be longer then the duration"
        Me.chkLabelLonger.Size = New System.Drawing.Size(258, 19)
        Me.chkLabelLonger.TabIndex = 30
        '
        'cboLabelBorderStyle
        '
        Me.cboLabelBorderStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabelBorderStyle.Location = New System.Drawing.Point(208, 51)
        Me.cboLabelBorderStyle.Name = "cboLabelBorderStyle"
        Me.cboLabelBorderStyle.Size = New System.Drawing.Size(76, 21)
        Me.cboLabelBorderStyle.TabIndex = 28
        '
        'numericUpDown1
        '
        Me.numericUpDown1.Location = New System.Drawing.Point(208, 83)
        Me.numericUpDown1.Name = "numericUpDown1"
        Me.numericUpDown1.Size = New System.Drawing.Size(76, 21)
        Me.numericUpDown1.TabIndex = 6
        '
        'lblCharacters
        '
        Me.lblCharacters.AutoSize = True
        Me.lblCharacters.BackColor = System.Drawing.Color.Transparent
        Me.lblCharacters.Location = New System.Drawing.Point(295, 86)
        Me.lblCharacters.Name = "lblCharacters"
        Me.lblCharacters.Size = New System.Drawing.Size(88, 13)
        Me.lblCharacters.TabIndex = 4
        Me.lblCharacters.Text = "( 0 = automatic )"
        '
        'chkShowLabel
        '
        Me.chkShowLabel.Location = New System.Drawing.Point(34, 23)
        Me.chkShowLabel.Name = "chkShowLabel"
        Me.chkShowLabel.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowLabel.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowLabel.Properties.Caption = "Show label"
        Me.chkShowLabel.Size = New System.Drawing.Size(77, 19)
        Me.chkShowLabel.TabIndex = 2
        '
        'chkShowDuration
        '
        Me.chkShowDuration.Location = New System.Drawing.Point(34, 119)
        Me.chkShowDuration.Name = "chkShowDuration"
        Me.chkShowDuration.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowDuration.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowDuration.Properties.Caption = "Show items duration bar"
        Me.chkShowDuration.Size = New System.Drawing.Size(152, 19)
        Me.chkShowDuration.TabIndex = 3
        Me.chkShowDuration.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(137, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Label Size"
        '
        'lblBorderStyle
        '
        Me.lblBorderStyle.AutoSize = True
        Me.lblBorderStyle.BackColor = System.Drawing.Color.Transparent
        Me.lblBorderStyle.Location = New System.Drawing.Point(131, 56)
        Me.lblBorderStyle.Name = "lblBorderStyle"
        Me.lblBorderStyle.Size = New System.Drawing.Size(65, 13)
        Me.lblBorderStyle.TabIndex = 29
        Me.lblBorderStyle.Text = "Border style"
        '
        'lblMaxWidth
        '
        Me.lblMaxWidth.AutoSize = True
        Me.lblMaxWidth.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxWidth.Location = New System.Drawing.Point(107, 86)
        Me.lblMaxWidth.Name = "lblMaxWidth"
        Me.lblMaxWidth.Size = New System.Drawing.Size(80, 13)
        Me.lblMaxWidth.TabIndex = 5
        Me.lblMaxWidth.Text = "Maximum width"
        '
        'tabWorkWeek
        '
        Me.tabWorkWeek.Controls.Add(Me.cboFirstWeek)
        Me.tabWorkWeek.Controls.Add(Me.jsccEndTime)
        Me.tabWorkWeek.Controls.Add(Me.jsccStartTime)
        Me.tabWorkWeek.Controls.Add(Me.cboFirstDay)
        Me.tabWorkWeek.Controls.Add(Me.label4)
        Me.tabWorkWeek.Controls.Add(Me.label3)
        Me.tabWorkWeek.Controls.Add(Me.label5)
        Me.tabWorkWeek.Controls.Add(Me.label6)
        Me.tabWorkWeek.Controls.Add(Me.chkSaturday)
        Me.tabWorkWeek.Controls.Add(Me.chkFriday)
        Me.tabWorkWeek.Controls.Add(Me.chkThursday)
        Me.tabWorkWeek.Controls.Add(Me.chkWednesday)
        Me.tabWorkWeek.Controls.Add(Me.chkTuesday)
        Me.tabWorkWeek.Controls.Add(Me.chkMonday)
        Me.tabWorkWeek.Controls.Add(Me.chkSunday)
        Me.tabWorkWeek.Controls.Add(Me.pictureBox1)
        Me.tabWorkWeek.Location = New System.Drawing.Point(4, 22)
        Me.tabWorkWeek.Name = "tabWorkWeek"
        Me.tabWorkWeek.Size = New System.Drawing.Size(470, 152)
        Me.tabWorkWeek.TabIndex = 1
        Me.tabWorkWeek.Text = "WorkWeek"
        '
        'cboFirstWeek
        '
        Me.cboFirstWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFirstWeek.Location = New System.Drawing.Point(140, 107)
        Me.cboFirstWeek.Name = "cboFirstWeek"
        Me.cboFirstWeek.Size = New System.Drawing.Size(100, 21)
        Me.cboFirstWeek.TabIndex = 31
        '
        'jsccEndTime
        '
        Me.jsccEndTime.CustomFormat = "h:mm tt"
        Me.jsccEndTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.jsccEndTime.Location = New System.Drawing.Point(312, 107)
        Me.jsccEndTime.Name = "jsccEndTime"
        Me.jsccEndTime.ShowDropDown = False
        Me.jsccEndTime.ShowUpDown = True
        Me.jsccEndTime.Size = New System.Drawing.Size(84, 21)
        Me.jsccEndTime.TabIndex = 33
        Me.jsccEndTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        '
        'jsccStartTime
        '
        Me.jsccStartTime.CustomFormat = "h:mm tt"
        Me.jsccStartTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.jsccStartTime.Location = New System.Drawing.Point(312, 67)
        Me.jsccStartTime.Name = "jsccStartTime"
        Me.jsccStartTime.ShowDropDown = False
        Me.jsccStartTime.ShowUpDown = True
        Me.jsccStartTime.Size = New System.Drawing.Size(84, 21)
        Me.jsccStartTime.TabIndex = 29
        Me.jsccStartTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        '
        'cboFirstDay
        '
        Me.cboFirstDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFirstDay.Location = New System.Drawing.Point(140, 67)
        Me.cboFirstDay.Name = "cboFirstDay"
        Me.cboFirstDay.Size = New System.Drawing.Size(100, 21)
        Me.cboFirstDay.TabIndex = 27
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.BackColor = System.Drawing.Color.Transparent
        Me.label4.Location = New System.Drawing.Point(248, 110)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(54, 13)
        Me.label4.TabIndex = 32
        Me.label4.Text = "E&nd Time:"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.BackColor = System.Drawing.Color.Transparent
        Me.label3.Location = New System.Drawing.Point(248, 70)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(60, 13)
        Me.label3.TabIndex = 28
        Me.label3.Text = "Sta&rt Time:"
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.BackColor = System.Drawing.Color.Transparent
        Me.label5.Location = New System.Drawing.Point(36, 110)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(98, 13)
        Me.label5.TabIndex = 30
        Me.label5.Text = "First wee&k of year:"
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.BackColor = System.Drawing.Color.Transparent
        Me.label6.Location = New System.Drawing.Point(40, 70)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(94, 13)
        Me.label6.TabIndex = 26
        Me.label6.Text = "First day of w&eek:"
        '
        'chkSaturday
        '
        Me.chkSaturday.Location = New System.Drawing.Point(371, 23)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSaturday.Properties.Appearance.Options.UseBackColor = True
        Me.chkSaturday.Properties.Caption = "Sat"
        Me.chkSaturday.Size = New System.Drawing.Size(52, 19)
        Me.chkSaturday.TabIndex = 25
        '
        'chkFriday
        '
        Me.chkFriday.Location = New System.Drawing.Point(319, 23)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkFriday.Properties.Appearance.Options.UseBackColor = True
        Me.chkFriday.Properties.Caption = "Fri"
        Me.chkFriday.Size = New System.Drawing.Size(52, 19)
        Me.chkFriday.TabIndex = 24
        '
        'chkThursday
        '
        Me.chkThursday.Location = New System.Drawing.Point(267, 23)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkThursday.Properties.Appearance.Options.UseBackColor = True
        Me.chkThursday.Properties.Caption = "Thu"
        Me.chkThursday.Size = New System.Drawing.Size(52, 19)
        Me.chkThursday.TabIndex = 23
        '
        'chkWednesday
        '
        Me.chkWednesday.Location = New System.Drawing.Point(215, 23)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkWednesday.Properties.Appearance.Options.UseBackColor = True
        Me.chkWednesday.Properties.Caption = "Wed"
        Me.chkWednesday.Size = New System.Drawing.Size(52, 19)
        Me.chkWednesday.TabIndex = 22
        '
        'chkTuesday
        '
        Me.chkTuesday.Location = New System.Drawing.Point(163, 23)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTuesday.Properties.Appearance.Options.UseBackColor = True
        Me.chkTuesday.Properties.Caption = "Tue"
        Me.chkTuesday.Size = New System.Drawing.Size(52, 19)
        Me.chkTuesday.TabIndex = 21
        '
        'chkMonday
        '
        Me.chkMonday.Location = New System.Drawing.Point(111, 23)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMonday.Properties.Appearance.Options.UseBackColor = True
        Me.chkMonday.Properties.Caption = "Mon"
        Me.chkMonday.Size = New System.Drawing.Size(52, 19)
        Me.chkMonday.TabIndex = 20
        '
        'chkSunday
        '
        Me.chkSunday.Location = New System.Drawing.Point(59, 23)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSunday.Properties.Appearance.Options.UseBackColor = True
        Me.chkSunday.Properties.Caption = "Sun"
        Me.chkSunday.Size = New System.Drawing.Size(52, 19)
        Me.chkSunday.TabIndex = 19
        '
        'pictureBox1
        '
        Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Image)
        Me.pictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.pictureBox1.TabIndex = 18
        Me.pictureBox1.TabStop = False
        '
        'tabFonts
        '
        Me.tabFonts.BackColor = System.Drawing.SystemColors.Control
        Me.tabFonts.Controls.Add(Me.btnItemFont)
        Me.tabFonts.Controls.Add(Me.btnMiddleTierFont)
        Me.tabFonts.Controls.Add(Me.txtTopTierFont)
        Me.tabFonts.Controls.Add(Me.btnTopTierFont)
        Me.tabFonts.Controls.Add(Me.txtMiddleTierFont)
        Me.tabFonts.Controls.Add(Me.txtItemsFont)
        Me.tabFonts.Controls.Add(Me.btnBottomTierFont)
        Me.tabFonts.Controls.Add(Me.txtBottomTierFont)
        Me.tabFonts.Location = New System.Drawing.Point(4, 22)
        Me.tabFonts.Name = "tabFonts"
        Me.tabFonts.Size = New System.Drawing.Size(470, 152)
        Me.tabFonts.TabIndex = 2
        Me.tabFonts.Text = "Fonts"
        Me.tabFonts.Visible = False
        '
        'btnItemFont
        '
        Me.btnItemFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnItemFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnItemFont.Location = New System.Drawing.Point(8, 107)
        Me.btnItemFont.Name = "btnItemFont"
        Me.btnItemFont.Size = New System.Drawing.Size(112, 24)
        Me.btnItemFont.TabIndex = 3
        Me.btnItemFont.Text = "Item Font..."
        '
        'btnMiddleTierFont
        '
        Me.btnMiddleTierFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMiddleTierFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMiddleTierFont.Location = New System.Drawing.Point(8, 43)
        Me.btnMiddleTierFont.Name = "btnMiddleTierFont"
        Me.btnMiddleTierFont.Size = New System.Drawing.Size(112, 24)
        Me.btnMiddleTierFont.TabIndex = 6
        Me.btnMiddleTierFont.Text = "Middle Scale Font..."
        '
        'txtTopTierFont
        '
        Me.txtTopTierFont.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtTopTierFont.Location = New System.Drawing.Point(132, 13)
        Me.txtTopTierFont.Name = "txtTopTierFont"
        Me.txtTopTierFont.Size = New System.Drawing.Size(314, 21)
        Me.txtTopTierFont.TabIndex = 9
        '
        'btnTopTierFont
        '
        Me.btnTopTierFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTopTierFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTopTierFont.Location = New System.Drawing.Point(8, 11)
        Me.btnTopTierFont.Name = "btnTopTierFont"
        Me.btnTopTierFont.Size = New System.Drawing.Size(112, 24)
        Me.btnTopTierFont.TabIndex = 5
        Me.btnTopTierFont.Text = "Top Scale Font..."
        '
        'txtMiddleTierFont
        '
        Me.txtMiddleTierFont.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtMiddleTierFont.Location = New System.Drawing.Point(132, 45)
        Me.txtMiddleTierFont.Name = "txtMiddleTierFont"
        Me.txtMiddleTierFont.Size = New System.Drawing.Size(314, 21)
        Me.txtMiddleTierFont.TabIndex = 10
        '
        'txtItemsFont
        '
        Me.txtItemsFont.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtItemsFont.Location = New System.Drawing.Point(132, 109)
        Me.txtItemsFont.Name = "txtItemsFont"
        Me.txtItemsFont.Size = New System.Drawing.Size(314, 21)
        Me.txtItemsFont.TabIndex = 8
        '
        'btnBottomTierFont
        '
        Me.btnBottomTierFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBottomTierFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBottomTierFont.Location = New System.Drawing.Point(8, 75)
        Me.btnBottomTierFont.Name = "btnBottomTierFont"
        Me.btnBottomTierFont.Size = New System.Drawing.Size(112, 24)
        Me.btnBottomTierFont.TabIndex = 4
        Me.btnBottomTierFont.Text = "Bottom Scale Font..."
        '
        'txtBottomTierFont
        '
        Me.txtBottomTierFont.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBottomTierFont.Location = New System.Drawing.Point(132, 77)
        Me.txtBottomTierFont.Name = "txtBottomTierFont"
        Me.txtBottomTierFont.Size = New System.Drawing.Size(314, 21)
        Me.txtBottomTierFont.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 222)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(515, 50)
        Me.Panel1.TabIndex = 186
        '
        'TimeLineSettingsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(515, 272)
        Me.Controls.Add(Me.tabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TimeLineSettingsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Format TimeLine View:"
        Me.tabControl1.ResumeLayout(False)
        Me.tabGeneralSettings.ResumeLayout(False)
        Me.tabGeneralSettings.PerformLayout()
        CType(Me.chkLabelLonger.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowLabel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDuration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabWorkWeek.ResumeLayout(False)
        Me.tabWorkWeek.PerformLayout()
        CType(Me.chkSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFonts.ResumeLayout(False)
        Me.tabFonts.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents fontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents tabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneralSettings As System.Windows.Forms.TabPage
    Friend WithEvents numericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMaxWidth As System.Windows.Forms.Label
    Friend WithEvents lblCharacters As System.Windows.Forms.Label
    Friend WithEvents chkShowLabel As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowDuration As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tabWorkWeek As System.Windows.Forms.TabPage
    Friend WithEvents jsccEndTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents jsccStartTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents cboFirstDay As System.Windows.Forms.ComboBox
    Friend WithEvents cboFirstWeek As System.Windows.Forms.ComboBox
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents chkSaturday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFriday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkThursday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWednesday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTuesday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMonday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSunday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tabFonts As System.Windows.Forms.TabPage
    Friend WithEvents btnItemFont As System.Windows.Forms.Button
    Friend WithEvents btnMiddleTierFont As System.Windows.Forms.Button
    Friend WithEvents txtTopTierFont As System.Windows.Forms.TextBox
    Friend WithEvents btnTopTierFont As System.Windows.Forms.Button
    Friend WithEvents txtMiddleTierFont As System.Windows.Forms.TextBox
    Friend WithEvents txtItemsFont As System.Windows.Forms.TextBox
    Friend WithEvents btnBottomTierFont As System.Windows.Forms.Button
    Friend WithEvents txtBottomTierFont As System.Windows.Forms.TextBox
    Friend WithEvents lblBorderStyle As System.Windows.Forms.Label
    Friend WithEvents cboLabelBorderStyle As System.Windows.Forms.ComboBox
    Friend WithEvents chkLabelLonger As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
