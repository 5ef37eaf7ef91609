<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrNavButtons
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrNavButtons))
        Me.pnlNavigation = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnAbout = New DevExpress.XtraEditors.DropDownButton
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.btnImageCustom15 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom14 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom13 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom12 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom11 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom10 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom9 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom8 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom7 = New DevExpress.XtraEditors.DropDownButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btneMarketing = New DevExpress.XtraEditors.DropDownButton
        Me.ImageListButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.btneStore = New DevExpress.XtraEditors.DropDownButton
        Me.btnArrangeCustom = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom6 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom5 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom4 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom3 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom2 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImageCustom1 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImage9 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImage8 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImage7 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImage6 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImage4 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImage5 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImage3 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImage2 = New DevExpress.XtraEditors.DropDownButton
        Me.btnImage1 = New DevExpress.XtraEditors.DropDownButton
        Me.pnlNavigation.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlNavigation
        '
        Me.pnlNavigation.AutoScroll = True
        Me.pnlNavigation.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlNavigation.Controls.Add(Me.Panel2)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom15)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom14)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom13)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom12)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom11)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom10)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom9)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom8)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom7)
        Me.pnlNavigation.Controls.Add(Me.Panel1)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom6)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom5)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom4)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom3)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom2)
        Me.pnlNavigation.Controls.Add(Me.btnImageCustom1)
        Me.pnlNavigation.Controls.Add(Me.btnImage9)
        Me.pnlNavigation.Controls.Add(Me.btnImage8)
        Me.pnlNavigation.Controls.Add(Me.btnImage7)
        Me.pnlNavigation.Controls.Add(Me.btnImage6)
        Me.pnlNavigation.Controls.Add(Me.btnImage4)
        Me.pnlNavigation.Controls.Add(Me.btnImage5)
        Me.pnlNavigation.Controls.Add(Me.btnImage3)
        Me.pnlNavigation.Controls.Add(Me.btnImage2)
        Me.pnlNavigation.Controls.Add(Me.btnImage1)
        Me.pnlNavigation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNavigation.Location = New System.Drawing.Point(0, 0)
        Me.pnlNavigation.Name = "pnlNavigation"
        Me.pnlNavigation.Size = New System.Drawing.Size(217, 542)
        Me.pnlNavigation.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.Panel2.Controls.Add(Me.btnAbout)
        Me.Panel2.Location = New System.Drawing.Point(1, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(216, 22)
        Me.Panel2.TabIndex = 230
        '
        'btnAbout
        '
        Me.btnAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbout.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnAbout.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAbout.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnAbout.Appearance.Options.UseBackColor = True
        Me.btnAbout.Appearance.Options.UseFont = True
        Me.btnAbout.Appearance.Options.UseForeColor = True
        Me.btnAbout.ImageList = Me.ImageListNav
        Me.btnAbout.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnAbout.Location = New System.Drawing.Point(148, 2)
        Me.btnAbout.LookAndFeel.SkinName = "Caramel"
        Me.btnAbout.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnAbout.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnAbout.ShowArrowButton = False
        Me.btnAbout.Size = New System.Drawing.Size(65, 18)
        Me.btnAbout.TabIndex = 230
        Me.btnAbout.Text = "About"
        '
        'ImageListNav
        '
        Me.ImageListNav.ImageStream = CType(resources.GetObject("ImageListNav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNav.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListNav.Images.SetKeyName(0, "Nav_calendar.png")
        Me.ImageListNav.Images.SetKeyName(1, "Nav_Company.png")
        Me.ImageListNav.Images.SetKeyName(2, "Nav_Contact.png")
        Me.ImageListNav.Images.SetKeyName(3, "Nav_Dashboard.png")
        Me.ImageListNav.Images.SetKeyName(4, "Nav_group.png")
        Me.ImageListNav.Images.SetKeyName(5, "Nav_Opportunity.png")
        Me.ImageListNav.Images.SetKeyName(6, "Nav_report.png")
        Me.ImageListNav.Images.SetKeyName(7, "Nav_search.png")
        Me.ImageListNav.Images.SetKeyName(8, "Nav_Tasks.png")
        Me.ImageListNav.Images.SetKeyName(9, "Nav_ViewCustom.png")
        Me.ImageListNav.Images.SetKeyName(10, "Nav_History.png")
        Me.ImageListNav.Images.SetKeyName(11, "Nav_Notes.png")
        '
        'btnImageCustom15
        '
        Me.btnImageCustom15.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom15.Appearance.Options.UseBackColor = True
        Me.btnImageCustom15.ImageIndex = 9
        Me.btnImageCustom15.ImageList = Me.ImageListNav
        Me.btnImageCustom15.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom15.Location = New System.Drawing.Point(140, 460)
        Me.btnImageCustom15.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom15.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom15.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom15.Name = "btnImageCustom15"
        Me.btnImageCustom15.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom15.ShowArrowButton = False
        Me.btnImageCustom15.Size = New System.Drawing.Size(69, 57)
        Me.btnImageCustom15.TabIndex = 229
        Me.btnImageCustom15.Text = "Custom 15"
        Me.btnImageCustom15.Visible = False
        '
        'btnImageCustom14
        '
        Me.btnImageCustom14.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom14.Appearance.Options.UseBackColor = True
        Me.btnImageCustom14.ImageIndex = 9
        Me.btnImageCustom14.ImageList = Me.ImageListNav
        Me.btnImageCustom14.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom14.Location = New System.Drawing.Point(72, 460)
        Me.btnImageCustom14.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom14.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom14.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom14.Name = "btnImageCustom14"
        Me.btnImageCustom14.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom14.ShowArrowButton = False
        Me.btnImageCustom14.Size = New System.Drawing.Size(66, 57)
        Me.btnImageCustom14.TabIndex = 228
        Me.btnImageCustom14.Text = "Custom 14"
        Me.btnImageCustom14.Visible = False
        '
        'btnImageCustom13
        '
        Me.btnImageCustom13.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom13.Appearance.Options.UseBackColor = True
        Me.btnImageCustom13.ImageIndex = 9
        Me.btnImageCustom13.ImageList = Me.ImageListNav
        Me.btnImageCustom13.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom13.Location = New System.Drawing.Point(2, 460)
        Me.btnImageCustom13.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom13.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom13.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom13.Name = "btnImageCustom13"
        Me.btnImageCustom13.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom13.ShowArrowButton = False
        Me.btnImageCustom13.Size = New System.Drawing.Size(66, 57)
        Me.btnImageCustom13.TabIndex = 227
        Me.btnImageCustom13.Text = "Custom 13"
        Me.btnImageCustom13.Visible = False
        '
        'btnImageCustom12
        '
        Me.btnImageCustom12.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom12.Appearance.Options.UseBackColor = True
        Me.btnImageCustom12.ImageIndex = 9
        Me.btnImageCustom12.ImageList = Me.ImageListNav
        Me.btnImageCustom12.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom12.Location = New System.Drawing.Point(140, 401)
        Me.btnImageCustom12.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom12.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom12.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom12.Name = "btnImageCustom12"
        Me.btnImageCustom12.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom12.ShowArrowButton = False
        Me.btnImageCustom12.Size = New System.Drawing.Size(69, 57)
        Me.btnImageCustom12.TabIndex = 226
        Me.btnImageCustom12.Text = "Custom 12"
        Me.btnImageCustom12.Visible = False
        '
        'btnImageCustom11
        '
        Me.btnImageCustom11.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom11.Appearance.Options.UseBackColor = True
        Me.btnImageCustom11.ImageIndex = 9
        Me.btnImageCustom11.ImageList = Me.ImageListNav
        Me.btnImageCustom11.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom11.Location = New System.Drawing.Point(72, 401)
        Me.btnImageCustom11.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom11.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom11.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom11.Name = "btnImageCustom11"
        Me.btnImageCustom11.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom11.ShowArrowButton = False
        Me.btnImageCustom11.Size = New System.Drawing.Size(66, 57)
        Me.btnImageCustom11.TabIndex = 225
        Me.btnImageCustom11.Text = "Custom 11"
        Me.btnImageCustom11.Visible = False
        '
        'btnImageCustom10
        '
        Me.btnImageCustom10.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom10.Appearance.Options.UseBackColor = True
        Me.btnImageCustom10.ImageIndex = 9
        Me.btnImageCustom10.ImageList = Me.ImageListNav
        Me.btnImageCustom10.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom10.Location = New System.Drawing.Point(2, 401)
        Me.btnImageCustom10.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom10.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom10.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom10.Name = "btnImageCustom10"
        Me.btnImageCustom10.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom10.ShowArrowButton = False
        Me.btnImageCustom10.Size = New System.Drawing.Size(66, 57)
        Me.btnImageCustom10.TabIndex = 224
        Me.btnImageCustom10.Text = "Custom 10"
        Me.btnImageCustom10.Visible = False
        '
        'btnImageCustom9
        '
        Me.btnImageCustom9.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom9.Appearance.Options.UseBackColor = True
        Me.btnImageCustom9.ImageIndex = 9
        Me.btnImageCustom9.ImageList = Me.ImageListNav
        Me.btnImageCustom9.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom9.Location = New System.Drawing.Point(140, 341)
        Me.btnImageCustom9.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom9.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom9.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom9.Name = "btnImageCustom9"
        Me.btnImageCustom9.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom9.ShowArrowButton = False
        Me.btnImageCustom9.Size = New System.Drawing.Size(69, 57)
        Me.btnImageCustom9.TabIndex = 223
        Me.btnImageCustom9.Text = "Custom 9"
        Me.btnImageCustom9.Visible = False
        '
        'btnImageCustom8
        '
        Me.btnImageCustom8.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom8.Appearance.Options.UseBackColor = True
        Me.btnImageCustom8.ImageIndex = 9
        Me.btnImageCustom8.ImageList = Me.ImageListNav
        Me.btnImageCustom8.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom8.Location = New System.Drawing.Point(72, 341)
        Me.btnImageCustom8.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom8.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom8.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom8.Name = "btnImageCustom8"
        Me.btnImageCustom8.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom8.ShowArrowButton = False
        Me.btnImageCustom8.Size = New System.Drawing.Size(66, 57)
        Me.btnImageCustom8.TabIndex = 222
        Me.btnImageCustom8.Text = "Custom 8"
        Me.btnImageCustom8.Visible = False
        '
        'btnImageCustom7
        '
        Me.btnImageCustom7.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom7.Appearance.Options.UseBackColor = True
        Me.btnImageCustom7.ImageIndex = 9
        Me.btnImageCustom7.ImageList = Me.ImageListNav
        Me.btnImageCustom7.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom7.Location = New System.Drawing.Point(2, 341)
        Me.btnImageCustom7.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom7.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom7.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom7.Name = "btnImageCustom7"
        Me.btnImageCustom7.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom7.ShowArrowButton = False
        Me.btnImageCustom7.Size = New System.Drawing.Size(66, 57)
        Me.btnImageCustom7.TabIndex = 221
        Me.btnImageCustom7.Text = "Custom 7"
        Me.btnImageCustom7.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.Panel1.Controls.Add(Me.btneMarketing)
        Me.Panel1.Controls.Add(Me.btneStore)
        Me.Panel1.Controls.Add(Me.btnArrangeCustom)
        Me.Panel1.Location = New System.Drawing.Point(1, 200)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(216, 22)
        Me.Panel1.TabIndex = 220
        '
        'btneMarketing
        '
        Me.btneMarketing.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btneMarketing.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btneMarketing.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btneMarketing.Appearance.Options.UseBackColor = True
        Me.btneMarketing.Appearance.Options.UseFont = True
        Me.btneMarketing.Appearance.Options.UseForeColor = True
        Me.btneMarketing.ImageIndex = 0
        Me.btneMarketing.ImageList = Me.ImageListButtons
        Me.btneMarketing.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btneMarketing.Location = New System.Drawing.Point(68, 2)
        Me.btneMarketing.LookAndFeel.SkinName = "Caramel"
        Me.btneMarketing.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btneMarketing.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btneMarketing.Name = "btneMarketing"
        Me.btneMarketing.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btneMarketing.ShowArrowButton = False
        Me.btneMarketing.Size = New System.Drawing.Size(85, 18)
        Me.btneMarketing.TabIndex = 234
        Me.btneMarketing.Text = "e-marketing"
        '
        'ImageListButtons
        '
        Me.ImageListButtons.ImageStream = CType(resources.GetObject("ImageListButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListButtons.Images.SetKeyName(0, "Nav_engage.png")
        Me.ImageListButtons.Images.SetKeyName(1, "Nav_estore.png")
        Me.ImageListButtons.Images.SetKeyName(2, "Nav_Custom16.png")
        '
        'btneStore
        '
        Me.btneStore.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btneStore.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btneStore.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btneStore.Appearance.Options.UseBackColor = True
        Me.btneStore.Appearance.Options.UseFont = True
        Me.btneStore.Appearance.Options.UseForeColor = True
        Me.btneStore.ImageIndex = 1
        Me.btneStore.ImageList = Me.ImageListButtons
        Me.btneStore.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btneStore.Location = New System.Drawing.Point(1, 2)
        Me.btneStore.LookAndFeel.SkinName = "Caramel"
        Me.btneStore.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btneStore.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btneStore.Name = "btneStore"
        Me.btneStore.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btneStore.ShowArrowButton = False
        Me.btneStore.Size = New System.Drawing.Size(66, 18)
        Me.btneStore.TabIndex = 233
        Me.btneStore.Text = "e-store"
        '
        'btnArrangeCustom
        '
        Me.btnArrangeCustom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnArrangeCustom.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnArrangeCustom.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArrangeCustom.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnArrangeCustom.Appearance.Options.UseBackColor = True
        Me.btnArrangeCustom.Appearance.Options.UseFont = True
        Me.btnArrangeCustom.Appearance.Options.UseForeColor = True
        Me.btnArrangeCustom.ImageIndex = 2
        Me.btnArrangeCustom.ImageList = Me.ImageListButtons
        Me.btnArrangeCustom.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnArrangeCustom.Location = New System.Drawing.Point(147, 2)
        Me.btnArrangeCustom.LookAndFeel.SkinName = "Caramel"
        Me.btnArrangeCustom.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnArrangeCustom.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnArrangeCustom.Name = "btnArrangeCustom"
        Me.btnArrangeCustom.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnArrangeCustom.ShowArrowButton = False
        Me.btnArrangeCustom.Size = New System.Drawing.Size(65, 18)
        Me.btnArrangeCustom.TabIndex = 230
        Me.btnArrangeCustom.Text = "Arrange"
        '
        'btnImageCustom6
        '
        Me.btnImageCustom6.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom6.Appearance.Options.UseBackColor = True
        Me.btnImageCustom6.ImageIndex = 9
        Me.btnImageCustom6.ImageList = Me.ImageListNav
        Me.btnImageCustom6.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom6.Location = New System.Drawing.Point(140, 282)
        Me.btnImageCustom6.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom6.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom6.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom6.Name = "btnImageCustom6"
        Me.btnImageCustom6.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom6.ShowArrowButton = False
        Me.btnImageCustom6.Size = New System.Drawing.Size(69, 57)
        Me.btnImageCustom6.TabIndex = 219
        Me.btnImageCustom6.Text = "Custom 6"
        '
        'btnImageCustom5
        '
        Me.btnImageCustom5.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom5.Appearance.Options.UseBackColor = True
        Me.btnImageCustom5.ImageIndex = 9
        Me.btnImageCustom5.ImageList = Me.ImageListNav
        Me.btnImageCustom5.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom5.Location = New System.Drawing.Point(72, 282)
        Me.btnImageCustom5.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom5.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom5.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom5.Name = "btnImageCustom5"
        Me.btnImageCustom5.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom5.ShowArrowButton = False
        Me.btnImageCustom5.Size = New System.Drawing.Size(66, 57)
        Me.btnImageCustom5.TabIndex = 218
        Me.btnImageCustom5.Text = "Custom 5"
        '
        'btnImageCustom4
        '
        Me.btnImageCustom4.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom4.Appearance.Options.UseBackColor = True
        Me.btnImageCustom4.ImageIndex = 9
        Me.btnImageCustom4.ImageList = Me.ImageListNav
        Me.btnImageCustom4.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom4.Location = New System.Drawing.Point(2, 282)
        Me.btnImageCustom4.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom4.Name = "btnImageCustom4"
        Me.btnImageCustom4.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom4.ShowArrowButton = False
        Me.btnImageCustom4.Size = New System.Drawing.Size(66, 57)
        Me.btnImageCustom4.TabIndex = 217
        Me.btnImageCustom4.Text = "Custom 4"
        '
        'btnImageCustom3
        '
        Me.btnImageCustom3.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom3.Appearance.Options.UseBackColor = True
        Me.btnImageCustom3.ImageIndex = 9
        Me.btnImageCustom3.ImageList = Me.ImageListNav
        Me.btnImageCustom3.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom3.Location = New System.Drawing.Point(140, 223)
        Me.btnImageCustom3.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom3.Name = "btnImageCustom3"
        Me.btnImageCustom3.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom3.ShowArrowButton = False
        Me.btnImageCustom3.Size = New System.Drawing.Size(69, 57)
        Me.btnImageCustom3.TabIndex = 216
        Me.btnImageCustom3.Text = "Custom 3"
        '
        'btnImageCustom2
        '
        Me.btnImageCustom2.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom2.Appearance.Options.UseBackColor = True
        Me.btnImageCustom2.ImageIndex = 10
        Me.btnImageCustom2.ImageList = Me.ImageListNav
        Me.btnImageCustom2.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom2.Location = New System.Drawing.Point(72, 223)
        Me.btnImageCustom2.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom2.Name = "btnImageCustom2"
        Me.btnImageCustom2.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom2.ShowArrowButton = False
        Me.btnImageCustom2.Size = New System.Drawing.Size(66, 57)
        Me.btnImageCustom2.TabIndex = 215
        Me.btnImageCustom2.Tag = "HISTORIES"
        Me.btnImageCustom2.Text = "Histories"
        '
        'btnImageCustom1
        '
        Me.btnImageCustom1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImageCustom1.Appearance.Options.UseBackColor = True
        Me.btnImageCustom1.ImageIndex = 11
        Me.btnImageCustom1.ImageList = Me.ImageListNav
        Me.btnImageCustom1.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImageCustom1.Location = New System.Drawing.Point(2, 223)
        Me.btnImageCustom1.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCustom1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCustom1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCustom1.Name = "btnImageCustom1"
        Me.btnImageCustom1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImageCustom1.ShowArrowButton = False
        Me.btnImageCustom1.Size = New System.Drawing.Size(66, 57)
        Me.btnImageCustom1.TabIndex = 214
        Me.btnImageCustom1.Tag = "NOTES"
        Me.btnImageCustom1.Text = "Notes"
        '
        'btnImage9
        '
        Me.btnImage9.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage9.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage9.Appearance.Options.UseBackColor = True
        Me.btnImage9.Appearance.Options.UseForeColor = True
        Me.btnImage9.ImageIndex = 7
        Me.btnImage9.ImageList = Me.ImageListNav
        Me.btnImage9.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage9.Location = New System.Drawing.Point(140, 138)
        Me.btnImage9.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage9.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage9.Name = "btnImage9"
        Me.btnImage9.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage9.ShowArrowButton = False
        Me.btnImage9.Size = New System.Drawing.Size(69, 57)
        Me.btnImage9.TabIndex = 213
        Me.btnImage9.Tag = "act-ui://com.act/application/menu/view/search"
        Me.btnImage9.Text = "Search"
        '
        'btnImage8
        '
        Me.btnImage8.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage8.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage8.Appearance.Options.UseBackColor = True
        Me.btnImage8.Appearance.Options.UseForeColor = True
        Me.btnImage8.ImageIndex = 6
        Me.btnImage8.ImageList = Me.ImageListNav
        Me.btnImage8.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage8.Location = New System.Drawing.Point(72, 138)
        Me.btnImage8.LookAndFeel.SkinName = "Office 2010 Silver"
        Me.btnImage8.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage8.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage8.Name = "btnImage8"
        Me.btnImage8.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage8.ShowArrowButton = False
        Me.btnImage8.Size = New System.Drawing.Size(66, 57)
        Me.btnImage8.TabIndex = 212
        Me.btnImage8.Tag = "act-ui://com.act/application/menu/view/reportlist"
        Me.btnImage8.Text = "Reports"
        '
        'btnImage7
        '
        Me.btnImage7.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage7.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage7.Appearance.Options.UseBackColor = True
        Me.btnImage7.Appearance.Options.UseForeColor = True
        Me.btnImage7.ImageIndex = 3
        Me.btnImage7.ImageList = Me.ImageListNav
        Me.btnImage7.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage7.Location = New System.Drawing.Point(2, 138)
        Me.btnImage7.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage7.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage7.Name = "btnImage7"
        Me.btnImage7.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage7.ShowArrowButton = False
        Me.btnImage7.Size = New System.Drawing.Size(66, 57)
        Me.btnImage7.TabIndex = 211
        Me.btnImage7.Tag = "act-ui://com.act/application/menu/view/dashboard"
        Me.btnImage7.Text = "Dashboard"
        '
        'btnImage6
        '
        Me.btnImage6.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage6.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage6.Appearance.Options.UseBackColor = True
        Me.btnImage6.Appearance.Options.UseForeColor = True
        Me.btnImage6.ImageIndex = 8
        Me.btnImage6.ImageList = Me.ImageListNav
        Me.btnImage6.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage6.Location = New System.Drawing.Point(140, 81)
        Me.btnImage6.LookAndFeel.SkinName = "Caramel"
        Me.btnImage6.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage6.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage6.Name = "btnImage6"
        Me.btnImage6.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage6.ShowArrowButton = False
        Me.btnImage6.Size = New System.Drawing.Size(69, 57)
        Me.btnImage6.TabIndex = 210
        Me.btnImage6.Tag = "act-ui://com.act/application/menu/view/tasklist"
        Me.btnImage6.Text = "Task"
        '
        'btnImage4
        '
        Me.btnImage4.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage4.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage4.Appearance.Options.UseBackColor = True
        Me.btnImage4.Appearance.Options.UseForeColor = True
        Me.btnImage4.ImageIndex = 5
        Me.btnImage4.ImageList = Me.ImageListNav
        Me.btnImage4.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage4.Location = New System.Drawing.Point(2, 81)
        Me.btnImage4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage4.Name = "btnImage4"
        Me.btnImage4.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage4.ShowArrowButton = False
        Me.btnImage4.Size = New System.Drawing.Size(66, 57)
        Me.btnImage4.TabIndex = 209
        Me.btnImage4.Tag = "act-ui://com.act/application/menu/view/opportunitylist"
        Me.btnImage4.Text = "Opportunity"
        '
        'btnImage5
        '
        Me.btnImage5.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage5.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnImage5.Appearance.Options.UseBackColor = True
        Me.btnImage5.Appearance.Options.UseForeColor = True
        Me.btnImage5.ImageIndex = 0
        Me.btnImage5.ImageList = Me.ImageListNav
        Me.btnImage5.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage5.Location = New System.Drawing.Point(72, 81)
        Me.btnImage5.LookAndFeel.SkinName = "Caramel"
        Me.btnImage5.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage5.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage5.Name = "btnImage5"
        Me.btnImage5.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage5.ShowArrowButton = False
        Me.btnImage5.Size = New System.Drawing.Size(66, 57)
        Me.btnImage5.TabIndex = 208
        Me.btnImage5.Tag = "act-ui://com.act/application/menu/view/monthcalendar"
        Me.btnImage5.Text = "Calendar"
        '
        'btnImage3
        '
        Me.btnImage3.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage3.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage3.Appearance.Options.UseBackColor = True
        Me.btnImage3.Appearance.Options.UseForeColor = True
        Me.btnImage3.ImageIndex = 4
        Me.btnImage3.ImageList = Me.ImageListNav
        Me.btnImage3.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage3.Location = New System.Drawing.Point(140, 24)
        Me.btnImage3.LookAndFeel.SkinName = "Caramel"
        Me.btnImage3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage3.Name = "btnImage3"
        Me.btnImage3.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage3.ShowArrowButton = False
        Me.btnImage3.Size = New System.Drawing.Size(69, 57)
        Me.btnImage3.TabIndex = 207
        Me.btnImage3.Tag = "act-ui://com.act/application/menu/view/group"
        Me.btnImage3.Text = "Group"
        '
        'btnImage2
        '
        Me.btnImage2.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage2.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage2.Appearance.Options.UseBackColor = True
        Me.btnImage2.Appearance.Options.UseForeColor = True
        Me.btnImage2.ImageIndex = 1
        Me.btnImage2.ImageList = Me.ImageListNav
        Me.btnImage2.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage2.Location = New System.Drawing.Point(72, 24)
        Me.btnImage2.LookAndFeel.SkinName = "Caramel"
        Me.btnImage2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage2.Name = "btnImage2"
        Me.btnImage2.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage2.ShowArrowButton = False
        Me.btnImage2.Size = New System.Drawing.Size(66, 57)
        Me.btnImage2.TabIndex = 206
        Me.btnImage2.Tag = "act-ui://com.act/application/menu/view/company"
        Me.btnImage2.Text = "Company"
        '
        'btnImage1
        '
        Me.btnImage1.ActAsDropDown = False
        Me.btnImage1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage1.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage1.Appearance.Options.UseBackColor = True
        Me.btnImage1.Appearance.Options.UseForeColor = True
        Me.btnImage1.ImageIndex = 2
        Me.btnImage1.ImageList = Me.ImageListNav
        Me.btnImage1.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage1.Location = New System.Drawing.Point(2, 24)
        Me.btnImage1.LookAndFeel.SkinName = "Caramel"
        Me.btnImage1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage1.Name = "btnImage1"
        Me.btnImage1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage1.ShowArrowButton = False
        Me.btnImage1.Size = New System.Drawing.Size(66, 57)
        Me.btnImage1.TabIndex = 205
        Me.btnImage1.Tag = "act-ui://com.act/application/menu/view/contactdetail"
        Me.btnImage1.Text = "Contact"
        '
        'usrNavButtons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlNavigation)
        Me.Name = "usrNavButtons"
        Me.Size = New System.Drawing.Size(217, 542)
        Me.pnlNavigation.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlNavigation As System.Windows.Forms.Panel
    Friend WithEvents ImageListNav As System.Windows.Forms.ImageList
    Friend WithEvents btnImage3 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage2 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage1 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage9 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage8 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage7 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage6 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage4 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage5 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom3 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom2 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom1 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImageCustom6 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom5 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom4 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom9 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom8 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom7 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom15 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom14 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom13 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom12 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom11 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImageCustom10 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnArrangeCustom As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAbout As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btneMarketing As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btneStore As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents ImageListButtons As System.Windows.Forms.ImageList

End Class
