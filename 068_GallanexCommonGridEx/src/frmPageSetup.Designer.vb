Partial Class frmPageSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Private WithEvents toolBarButton2 As System.Windows.Forms.ToolBarButton
    Private WithEvents btnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Private WithEvents toolBarButton4 As System.Windows.Forms.ToolBarButton
    Private WithEvents fontDialog1 As System.Windows.Forms.FontDialog
    Private WithEvents btnOK As Gallanex.Common.UI.ImpactControls.iButton
    Private WithEvents tabControl1 As System.Windows.Forms.TabControl
    Private WithEvents tabFormat As System.Windows.Forms.TabPage
    Private WithEvents groupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents chbShading As DevExpress.XtraEditors.CheckEdit
    Private WithEvents groupBox5 As System.Windows.Forms.GroupBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents btnHeading As Gallanex.Common.UI.ImpactControls.iButton
    Private WithEvents txtHeadingsFont As System.Windows.Forms.TextBox
    Private WithEvents txtAppointmentFont As System.Windows.Forms.TextBox
    Private WithEvents btnAppointments As Gallanex.Common.UI.ImpactControls.iButton
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents groupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents cmbLayout As System.Windows.Forms.ComboBox
    Private WithEvents lblLayout As System.Windows.Forms.Label
    Private WithEvents lblEndTime As System.Windows.Forms.Label
    Private WithEvents lblStartTime As System.Windows.Forms.Label
    Private WithEvents chbCompress As DevExpress.XtraEditors.CheckEdit
    Private WithEvents clcStartTime As Janus.Windows.CalendarCombo.CalendarCombo
    Private WithEvents clcEndTime As Janus.Windows.CalendarCombo.CalendarCombo
    Private WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents picPreview As System.Windows.Forms.PictureBox
    Private WithEvents tabHeader As System.Windows.Forms.TabPage
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents btnFooter As Gallanex.Common.UI.ImpactControls.iButton
    Private WithEvents txtFooter As System.Windows.Forms.TextBox
    Private WithEvents txtLeftFooter As System.Windows.Forms.TextBox
    Private WithEvents txtCenterFooter As System.Windows.Forms.TextBox
    Private WithEvents txtRightFooter As System.Windows.Forms.TextBox
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents txtLeftHeader As System.Windows.Forms.TextBox
    Private WithEvents txtCenterHeader As System.Windows.Forms.TextBox
    Private WithEvents txtRightHeader As System.Windows.Forms.TextBox
    Private WithEvents btnHeader As Gallanex.Common.UI.ImpactControls.iButton
    Private WithEvents txtHeader As System.Windows.Forms.TextBox
    Private WithEvents toolBar1 As System.Windows.Forms.ToolBar
    Private WithEvents toolBarButton1 As System.Windows.Forms.ToolBarButton
    Private WithEvents toolBarButton3 As System.Windows.Forms.ToolBarButton
    Private WithEvents toolBarButton5 As System.Windows.Forms.ToolBarButton
    Private WithEvents lblCurrentView As System.Windows.Forms.Label
    Private WithEvents pageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Private WithEvents btnPaper As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents imgPreview As System.Windows.Forms.ImageList
    Private WithEvents chkDateheader As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents imgToolBar As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPageSetup))
        Me.toolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.btnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.toolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.fontDialog1 = New System.Windows.Forms.FontDialog()
        Me.btnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.tabControl1 = New System.Windows.Forms.TabControl()
        Me.tabFormat = New System.Windows.Forms.TabPage()
        Me.groupBox6 = New System.Windows.Forms.GroupBox()
        Me.chbShading = New DevExpress.XtraEditors.CheckEdit()
        Me.groupBox5 = New System.Windows.Forms.GroupBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.btnHeading = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.txtHeadingsFont = New System.Windows.Forms.TextBox()
        Me.txtAppointmentFont = New System.Windows.Forms.TextBox()
        Me.btnAppointments = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.label3 = New System.Windows.Forms.Label()
        Me.groupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkDateheader = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbLayout = New System.Windows.Forms.ComboBox()
        Me.lblLayout = New System.Windows.Forms.Label()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.chbCompress = New DevExpress.XtraEditors.CheckEdit()
        Me.clcStartTime = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.clcEndTime = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.tabHeader = New System.Windows.Forms.TabPage()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnFooter = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.txtFooter = New System.Windows.Forms.TextBox()
        Me.txtLeftFooter = New System.Windows.Forms.TextBox()
        Me.txtCenterFooter = New System.Windows.Forms.TextBox()
        Me.txtRightFooter = New System.Windows.Forms.TextBox()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtLeftHeader = New System.Windows.Forms.TextBox()
        Me.txtCenterHeader = New System.Windows.Forms.TextBox()
        Me.txtRightHeader = New System.Windows.Forms.TextBox()
        Me.btnHeader = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.txtHeader = New System.Windows.Forms.TextBox()
        Me.toolBar1 = New System.Windows.Forms.ToolBar()
        Me.toolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.toolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.toolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.imgToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.lblCurrentView = New System.Windows.Forms.Label()
        Me.pageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.btnPaper = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.imgPreview = New System.Windows.Forms.ImageList(Me.components)
        Me.tabControl1.SuspendLayout()
        Me.tabFormat.SuspendLayout()
        Me.groupBox6.SuspendLayout()
        Me.groupBox5.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHeader.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolBarButton2
        '
        Me.toolBarButton2.ImageIndex = 1
        Me.toolBarButton2.Name = "toolBarButton2"
        Me.toolBarButton2.ToolTipText = "Insert Total Pages"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(388, 397)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 30)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        '
        'toolBarButton4
        '
        Me.toolBarButton4.ImageIndex = 3
        Me.toolBarButton4.Name = "toolBarButton4"
        Me.toolBarButton4.ToolTipText = "Insert Time Printed"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(282, 397)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 30)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        '
        'tabControl1
        '
        Me.tabControl1.Controls.Add(Me.tabFormat)
        Me.tabControl1.Controls.Add(Me.tabHeader)
        Me.tabControl1.Location = New System.Drawing.Point(4, 40)
        Me.tabControl1.Name = "tabControl1"
        Me.tabControl1.SelectedIndex = 0
        Me.tabControl1.Size = New System.Drawing.Size(488, 336)
        Me.tabControl1.TabIndex = 7
        '
        'tabFormat
        '
        Me.tabFormat.BackColor = System.Drawing.SystemColors.Menu
        Me.tabFormat.Controls.Add(Me.groupBox6)
        Me.tabFormat.Controls.Add(Me.groupBox5)
        Me.tabFormat.Controls.Add(Me.groupBox4)
        Me.tabFormat.Controls.Add(Me.groupBox3)
        Me.tabFormat.Location = New System.Drawing.Point(4, 22)
        Me.tabFormat.Name = "tabFormat"
        Me.tabFormat.Size = New System.Drawing.Size(480, 310)
        Me.tabFormat.TabIndex = 0
        Me.tabFormat.Text = "Format"
        '
        'groupBox6
        '
        Me.groupBox6.Controls.Add(Me.chbShading)
        Me.groupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupBox6.Location = New System.Drawing.Point(240, 240)
        Me.groupBox6.Name = "groupBox6"
        Me.groupBox6.Size = New System.Drawing.Size(230, 62)
        Me.groupBox6.TabIndex = 3
        Me.groupBox6.TabStop = False
        Me.groupBox6.Text = "Color"
        '
        'chbShading
        '
        Me.chbShading.Location = New System.Drawing.Point(16, 23)
        Me.chbShading.Name = "chbShading"
        Me.chbShading.Size = New System.Drawing.Size(144, 16)
        Me.chbShading.TabIndex = 0
        Me.chbShading.Text = "Print using &color"
        '
        'groupBox5
        '
        Me.groupBox5.Controls.Add(Me.label2)
        Me.groupBox5.Controls.Add(Me.btnHeading)
        Me.groupBox5.Controls.Add(Me.txtHeadingsFont)
        Me.groupBox5.Controls.Add(Me.txtAppointmentFont)
        Me.groupBox5.Controls.Add(Me.btnAppointments)
        Me.groupBox5.Controls.Add(Me.label3)
        Me.groupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupBox5.Location = New System.Drawing.Point(240, 112)
        Me.groupBox5.Name = "groupBox5"
        Me.groupBox5.Size = New System.Drawing.Size(230, 120)
        Me.groupBox5.TabIndex = 2
        Me.groupBox5.TabStop = False
        Me.groupBox5.Text = "Fonts"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.label2.Location = New System.Drawing.Point(8, 24)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(76, 13)
        Me.label2.TabIndex = 2
        Me.label2.Text = "Date headings"
        '
        'btnHeading
        '
        Me.btnHeading.BackColor = System.Drawing.SystemColors.Control
        Me.btnHeading.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHeading.Location = New System.Drawing.Point(152, 38)
        Me.btnHeading.Name = "btnHeading"
        Me.btnHeading.Size = New System.Drawing.Size(56, 24)
        Me.btnHeading.TabIndex = 1
        Me.btnHeading.Text = "&Font..."
        Me.btnHeading.UseVisualStyleBackColor = False
        '
        'txtHeadingsFont
        '
        Me.txtHeadingsFont.BackColor = System.Drawing.SystemColors.Menu
        Me.txtHeadingsFont.Location = New System.Drawing.Point(8, 40)
        Me.txtHeadingsFont.Name = "txtHeadingsFont"
        Me.txtHeadingsFont.ReadOnly = True
        Me.txtHeadingsFont.Size = New System.Drawing.Size(136, 20)
        Me.txtHeadingsFont.TabIndex = 0
        '
        'txtAppointmentFont
        '
        Me.txtAppointmentFont.BackColor = System.Drawing.SystemColors.Menu
        Me.txtAppointmentFont.Location = New System.Drawing.Point(8, 88)
        Me.txtAppointmentFont.Name = "txtAppointmentFont"
        Me.txtAppointmentFont.ReadOnly = True
        Me.txtAppointmentFont.Size = New System.Drawing.Size(136, 20)
        Me.txtAppointmentFont.TabIndex = 0
        '
        'btnAppointments
        '
        Me.btnAppointments.BackColor = System.Drawing.SystemColors.Control
        Me.btnAppointments.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAppointments.Location = New System.Drawing.Point(152, 86)
        Me.btnAppointments.Name = "btnAppointments"
        Me.btnAppointments.Size = New System.Drawing.Size(56, 24)
        Me.btnAppointments.TabIndex = 1
        Me.btnAppointments.Text = "F&ont..."
        Me.btnAppointments.UseVisualStyleBackColor = False
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.label3.Location = New System.Drawing.Point(8, 72)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(71, 13)
        Me.label3.TabIndex = 2
        Me.label3.Text = "Appointments"
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.chkDateheader)
        Me.groupBox4.Controls.Add(Me.cmbLayout)
        Me.groupBox4.Controls.Add(Me.lblLayout)
        Me.groupBox4.Controls.Add(Me.lblEndTime)
        Me.groupBox4.Controls.Add(Me.lblStartTime)
        Me.groupBox4.Controls.Add(Me.chbCompress)
        Me.groupBox4.Controls.Add(Me.clcStartTime)
        Me.groupBox4.Controls.Add(Me.clcEndTime)
        Me.groupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupBox4.Location = New System.Drawing.Point(8, 112)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(230, 190)
        Me.groupBox4.TabIndex = 1
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "Options"
        '
        'chkDateheader
        '
        Me.chkDateheader.Checked = True
        Me.chkDateheader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDateheader.Location = New System.Drawing.Point(6, 151)
        Me.chkDateheader.Name = "chkDateheader"
        Me.chkDateheader.Size = New System.Drawing.Size(144, 16)
        Me.chkDateheader.TabIndex = 5
        Me.chkDateheader.Text = "Print date header"
        '
        'cmbLayout
        '
        Me.cmbLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLayout.Enabled = False
        Me.cmbLayout.Items.AddRange(New Object() {"One Page", "Two Pages"})
        Me.cmbLayout.Location = New System.Drawing.Point(72, 24)
        Me.cmbLayout.Name = "cmbLayout"
        Me.cmbLayout.Size = New System.Drawing.Size(120, 21)
        Me.cmbLayout.TabIndex = 1
        '
        'lblLayout
        '
        Me.lblLayout.AutoSize = True
        Me.lblLayout.Enabled = False
        Me.lblLayout.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblLayout.Location = New System.Drawing.Point(8, 24)
        Me.lblLayout.Name = "lblLayout"
        Me.lblLayout.Size = New System.Drawing.Size(42, 13)
        Me.lblLayout.TabIndex = 0
        Me.lblLayout.Text = "La&yout:"
        '
        'lblEndTime
        '
        Me.lblEndTime.AutoSize = True
        Me.lblEndTime.Enabled = False
        Me.lblEndTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblEndTime.Location = New System.Drawing.Point(8, 92)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(43, 13)
        Me.lblEndTime.TabIndex = 0
        Me.lblEndTime.Text = "Print &to:"
        '
        'lblStartTime
        '
        Me.lblStartTime.AutoSize = True
        Me.lblStartTime.Enabled = False
        Me.lblStartTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblStartTime.Location = New System.Drawing.Point(8, 64)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(54, 13)
        Me.lblStartTime.TabIndex = 0
        Me.lblStartTime.Text = "Print fro&m:"
        '
        'chbCompress
        '
        Me.chbCompress.Enabled = False
        Me.chbCompress.Location = New System.Drawing.Point(6, 123)
        Me.chbCompress.Name = "chbCompress"
        Me.chbCompress.Size = New System.Drawing.Size(144, 16)
        Me.chbCompress.TabIndex = 0
        Me.chbCompress.Text = "Compress weekends"
        '
        'clcStartTime
        '
        Me.clcStartTime.CustomFormat = "h:mm tt"
        Me.clcStartTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.CustomFormat
        Me.clcStartTime.DropDownCalendar.Name = ""
        Me.clcStartTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.clcStartTime.Enabled = False
        Me.clcStartTime.Location = New System.Drawing.Point(72, 62)
        Me.clcStartTime.MinuteIncrement = 15
        Me.clcStartTime.Name = "clcStartTime"
        Me.clcStartTime.ShowDropDown = False
        Me.clcStartTime.ShowUpDown = True
        Me.clcStartTime.Size = New System.Drawing.Size(120, 20)
        Me.clcStartTime.TabIndex = 4
        Me.clcStartTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        '
        'clcEndTime
        '
        Me.clcEndTime.CustomFormat = "h:mm tt"
        Me.clcEndTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.CustomFormat
        Me.clcEndTime.DropDownCalendar.Name = ""
        Me.clcEndTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.clcEndTime.Enabled = False
        Me.clcEndTime.Location = New System.Drawing.Point(72, 88)
        Me.clcEndTime.MinuteIncrement = 15
        Me.clcEndTime.Name = "clcEndTime"
        Me.clcEndTime.ShowDropDown = False
        Me.clcEndTime.ShowUpDown = True
        Me.clcEndTime.Size = New System.Drawing.Size(120, 20)
        Me.clcEndTime.TabIndex = 4
        Me.clcEndTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.picPreview)
        Me.groupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupBox3.Location = New System.Drawing.Point(152, 8)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(163, 98)
        Me.groupBox3.TabIndex = 0
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Preview:"
        '
        'picPreview
        '
        Me.picPreview.Location = New System.Drawing.Point(18, 16)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(127, 76)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPreview.TabIndex = 0
        Me.picPreview.TabStop = False
        '
        'tabHeader
        '
        Me.tabHeader.BackColor = System.Drawing.SystemColors.Menu
        Me.tabHeader.Controls.Add(Me.groupBox2)
        Me.tabHeader.Controls.Add(Me.groupBox1)
        Me.tabHeader.Controls.Add(Me.toolBar1)
        Me.tabHeader.Location = New System.Drawing.Point(4, 22)
        Me.tabHeader.Name = "tabHeader"
        Me.tabHeader.Size = New System.Drawing.Size(480, 310)
        Me.tabHeader.TabIndex = 2
        Me.tabHeader.Text = "Header/Footer"
        Me.tabHeader.Visible = False
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnFooter)
        Me.groupBox2.Controls.Add(Me.txtFooter)
        Me.groupBox2.Controls.Add(Me.txtLeftFooter)
        Me.groupBox2.Controls.Add(Me.txtCenterFooter)
        Me.groupBox2.Controls.Add(Me.txtRightFooter)
        Me.groupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupBox2.Location = New System.Drawing.Point(8, 144)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(464, 112)
        Me.groupBox2.TabIndex = 8
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Footer"
        '
        'btnFooter
        '
        Me.btnFooter.BackColor = System.Drawing.SystemColors.Control
        Me.btnFooter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFooter.Location = New System.Drawing.Point(168, 22)
        Me.btnFooter.Name = "btnFooter"
        Me.btnFooter.Size = New System.Drawing.Size(56, 24)
        Me.btnFooter.TabIndex = 9
        Me.btnFooter.Text = "F&ont..."
        Me.btnFooter.UseVisualStyleBackColor = False
        '
        'txtFooter
        '
        Me.txtFooter.BackColor = System.Drawing.SystemColors.Menu
        Me.txtFooter.Location = New System.Drawing.Point(8, 24)
        Me.txtFooter.Name = "txtFooter"
        Me.txtFooter.ReadOnly = True
        Me.txtFooter.Size = New System.Drawing.Size(152, 20)
        Me.txtFooter.TabIndex = 8
        '
        'txtLeftFooter
        '
        Me.txtLeftFooter.Location = New System.Drawing.Point(8, 52)
        Me.txtLeftFooter.Multiline = True
        Me.txtLeftFooter.Name = "txtLeftFooter"
        Me.txtLeftFooter.Size = New System.Drawing.Size(150, 49)
        Me.txtLeftFooter.TabIndex = 12
        '
        'txtCenterFooter
        '
        Me.txtCenterFooter.Location = New System.Drawing.Point(158, 52)
        Me.txtCenterFooter.Multiline = True
        Me.txtCenterFooter.Name = "txtCenterFooter"
        Me.txtCenterFooter.Size = New System.Drawing.Size(150, 49)
        Me.txtCenterFooter.TabIndex = 11
        '
        'txtRightFooter
        '
        Me.txtRightFooter.Location = New System.Drawing.Point(308, 52)
        Me.txtRightFooter.Multiline = True
        Me.txtRightFooter.Name = "txtRightFooter"
        Me.txtRightFooter.Size = New System.Drawing.Size(150, 49)
        Me.txtRightFooter.TabIndex = 10
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.txtLeftHeader)
        Me.groupBox1.Controls.Add(Me.txtCenterHeader)
        Me.groupBox1.Controls.Add(Me.txtRightHeader)
        Me.groupBox1.Controls.Add(Me.btnHeader)
        Me.groupBox1.Controls.Add(Me.txtHeader)
        Me.groupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupBox1.Location = New System.Drawing.Point(8, 8)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(464, 120)
        Me.groupBox1.TabIndex = 7
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Header"
        '
        'txtLeftHeader
        '
        Me.txtLeftHeader.Location = New System.Drawing.Point(8, 64)
        Me.txtLeftHeader.Multiline = True
        Me.txtLeftHeader.Name = "txtLeftHeader"
        Me.txtLeftHeader.Size = New System.Drawing.Size(150, 49)
        Me.txtLeftHeader.TabIndex = 11
        '
        'txtCenterHeader
        '
        Me.txtCenterHeader.Location = New System.Drawing.Point(158, 64)
        Me.txtCenterHeader.Multiline = True
        Me.txtCenterHeader.Name = "txtCenterHeader"
        Me.txtCenterHeader.Size = New System.Drawing.Size(150, 49)
        Me.txtCenterHeader.TabIndex = 10
        '
        'txtRightHeader
        '
        Me.txtRightHeader.Location = New System.Drawing.Point(308, 64)
        Me.txtRightHeader.Multiline = True
        Me.txtRightHeader.Name = "txtRightHeader"
        Me.txtRightHeader.Size = New System.Drawing.Size(150, 49)
        Me.txtRightHeader.TabIndex = 9
        '
        'btnHeader
        '
        Me.btnHeader.BackColor = System.Drawing.SystemColors.Control
        Me.btnHeader.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHeader.Location = New System.Drawing.Point(168, 30)
        Me.btnHeader.Name = "btnHeader"
        Me.btnHeader.Size = New System.Drawing.Size(56, 24)
        Me.btnHeader.TabIndex = 8
        Me.btnHeader.Text = "&Font..."
        Me.btnHeader.UseVisualStyleBackColor = False
        '
        'txtHeader
        '
        Me.txtHeader.BackColor = System.Drawing.SystemColors.Menu
        Me.txtHeader.Location = New System.Drawing.Point(8, 32)
        Me.txtHeader.Name = "txtHeader"
        Me.txtHeader.ReadOnly = True
        Me.txtHeader.Size = New System.Drawing.Size(152, 20)
        Me.txtHeader.TabIndex = 7
        '
        'toolBar1
        '
        Me.toolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolBarButton1, Me.toolBarButton2, Me.toolBarButton3, Me.toolBarButton4, Me.toolBarButton5})
        Me.toolBar1.ButtonSize = New System.Drawing.Size(24, 24)
        Me.toolBar1.CausesValidation = False
        Me.toolBar1.Divider = False
        Me.toolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.toolBar1.DropDownArrows = True
        Me.toolBar1.Enabled = False
        Me.toolBar1.ImageList = Me.imgToolBar
        Me.toolBar1.Location = New System.Drawing.Point(176, 264)
        Me.toolBar1.Name = "toolBar1"
        Me.toolBar1.ShowToolTips = True
        Me.toolBar1.Size = New System.Drawing.Size(120, 26)
        Me.toolBar1.TabIndex = 2
        '
        'toolBarButton1
        '
        Me.toolBarButton1.ImageIndex = 0
        Me.toolBarButton1.Name = "toolBarButton1"
        Me.toolBarButton1.ToolTipText = "Insert Page Number"
        '
        'toolBarButton3
        '
        Me.toolBarButton3.ImageIndex = 2
        Me.toolBarButton3.Name = "toolBarButton3"
        Me.toolBarButton3.ToolTipText = "Insert Date Printed"
        '
        'toolBarButton5
        '
        Me.toolBarButton5.ImageIndex = 4
        Me.toolBarButton5.Name = "toolBarButton5"
        Me.toolBarButton5.ToolTipText = "Insert User Name"
        '
        'imgToolBar
        '
        Me.imgToolBar.ImageStream = CType(resources.GetObject("imgToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imgToolBar.Images.SetKeyName(0, "")
        Me.imgToolBar.Images.SetKeyName(1, "")
        Me.imgToolBar.Images.SetKeyName(2, "")
        Me.imgToolBar.Images.SetKeyName(3, "")
        Me.imgToolBar.Images.SetKeyName(4, "")
        '
        'lblCurrentView
        '
        Me.lblCurrentView.AutoSize = True
        Me.lblCurrentView.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentView.Location = New System.Drawing.Point(4, 16)
        Me.lblCurrentView.Name = "lblCurrentView"
        Me.lblCurrentView.Size = New System.Drawing.Size(76, 13)
        Me.lblCurrentView.TabIndex = 10
        Me.lblCurrentView.Text = "Current view: "
        '
        'btnPaper
        '
        Me.btnPaper.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPaper.Location = New System.Drawing.Point(388, 16)
        Me.btnPaper.Name = "btnPaper"
        Me.btnPaper.Size = New System.Drawing.Size(100, 30)
        Me.btnPaper.TabIndex = 11
        Me.btnPaper.Text = "Paper"
        '
        'imgPreview
        '
        Me.imgPreview.ImageStream = CType(resources.GetObject("imgPreview.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgPreview.TransparentColor = System.Drawing.Color.Magenta
        Me.imgPreview.Images.SetKeyName(0, "")
        Me.imgPreview.Images.SetKeyName(1, "")
        Me.imgPreview.Images.SetKeyName(2, "")
        Me.imgPreview.Images.SetKeyName(3, "")
        Me.imgPreview.Images.SetKeyName(4, "")
        Me.imgPreview.Images.SetKeyName(5, "")
        '
        'frmPageSetup
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(502, 443)
        Me.Controls.Add(Me.btnPaper)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabControl1)
        Me.Controls.Add(Me.lblCurrentView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPageSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Page Setup"
        Me.tabControl1.ResumeLayout(False)
        Me.tabFormat.ResumeLayout(False)
        Me.groupBox6.ResumeLayout(False)
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox5.PerformLayout()
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox4.PerformLayout()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHeader.ResumeLayout(False)
        Me.tabHeader.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
