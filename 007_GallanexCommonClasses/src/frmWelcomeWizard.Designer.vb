<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWelcomeWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWelcomeWizard))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImportWizard = New DevComponents.DotNetBar.Wizard()
        Me.wizIntro = New DevComponents.DotNetBar.WizardPage()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.chkTablsOnly = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkSkipAlways = New System.Windows.Forms.CheckBox()
        Me.chkSkipDatabase = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.wizSelectTemplate = New DevComponents.DotNetBar.WizardPage()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.uiBtnPreview = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiBtnDownload = New System.Windows.Forms.Button()
        Me.uiBtnGetZipFile = New System.Windows.Forms.Button()
        Me.lstTemplates = New System.Windows.Forms.ListBox()
        Me.wizInstallNow = New DevComponents.DotNetBar.WizardPage()
        Me.lslTablesToInstall = New System.Windows.Forms.ListBox()
        Me.lblSelectedTemplate = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.ImportWizard.SuspendLayout()
        Me.wizIntro.SuspendLayout()
        Me.wizSelectTemplate.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wizInstallNow.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Appointment_InvitationYellowCircle.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Gallanex.UI.Toolkit.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Help16.bmp")
        '
        'ImportWizard
        '
        Me.ImportWizard.BackButtonWidth = 100
        Me.ImportWizard.BackColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.ButtonHeight = 32
        Me.ImportWizard.CancelButtonWidth = 100
        Me.ImportWizard.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImportWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImportWizard.FinishButtonTabIndex = 3
        Me.ImportWizard.FinishButtonText = "Install Now"
        Me.ImportWizard.FinishButtonWidth = 100
        Me.ImportWizard.FooterStyle.BackColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.FooterStyle.BackColorGradientAngle = 90
        Me.ImportWizard.FooterStyle.BorderBottomWidth = 1
        Me.ImportWizard.FooterStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.FooterStyle.BorderLeftWidth = 1
        Me.ImportWizard.FooterStyle.BorderRightWidth = 1
        Me.ImportWizard.FooterStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Etched
        Me.ImportWizard.FooterStyle.BorderTopColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.FooterStyle.BorderTopWidth = 1
        Me.ImportWizard.FooterStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.ImportWizard.FooterStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ImportWizard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImportWizard.HeaderCaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ImportWizard.HeaderImage = CType(resources.GetObject("ImportWizard.HeaderImage"), System.Drawing.Image)
        Me.ImportWizard.HeaderImageSize = New System.Drawing.Size(48, 48)
        Me.ImportWizard.HeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ImportWizard.HeaderStyle.BackColorGradientAngle = 90
        Me.ImportWizard.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Etched
        Me.ImportWizard.HeaderStyle.BorderBottomWidth = 1
        Me.ImportWizard.HeaderStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.HeaderStyle.BorderLeftWidth = 1
        Me.ImportWizard.HeaderStyle.BorderRightWidth = 1
        Me.ImportWizard.HeaderStyle.BorderTopWidth = 1
        Me.ImportWizard.HeaderStyle.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImportWizard.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.ImportWizard.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ImportWizard.HelpButtonVisible = False
        Me.ImportWizard.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ImportWizard.Location = New System.Drawing.Point(0, 0)
        Me.ImportWizard.Name = "ImportWizard"
        Me.ImportWizard.NextButtonWidth = 100
        Me.ImportWizard.Size = New System.Drawing.Size(770, 547)
        Me.ImportWizard.TabIndex = 1
        Me.ImportWizard.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {Me.wizIntro, Me.wizSelectTemplate, Me.wizInstallNow})
        '
        'wizIntro
        '
        Me.wizIntro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.wizIntro.Controls.Add(Me.Label16)
        Me.wizIntro.Controls.Add(Me.Label3)
        Me.wizIntro.Controls.Add(Me.LinkLabel2)
        Me.wizIntro.Controls.Add(Me.Label2)
        Me.wizIntro.Controls.Add(Me.LinkLabel1)
        Me.wizIntro.Controls.Add(Me.Label23)
        Me.wizIntro.Controls.Add(Me.chkTablsOnly)
        Me.wizIntro.Controls.Add(Me.Label21)
        Me.wizIntro.Controls.Add(Me.Panel1)
        Me.wizIntro.Controls.Add(Me.chkSkipAlways)
        Me.wizIntro.Controls.Add(Me.chkSkipDatabase)
        Me.wizIntro.Controls.Add(Me.Label9)
        Me.wizIntro.Controls.Add(Me.Label12)
        Me.wizIntro.Controls.Add(Me.Label7)
        Me.wizIntro.Controls.Add(Me.Label11)
        Me.wizIntro.Controls.Add(Me.Label5)
        Me.wizIntro.FormCaption = "Welcome Wizard"
        Me.wizIntro.Location = New System.Drawing.Point(7, 72)
        Me.wizIntro.Name = "wizIntro"
        Me.wizIntro.Size = New System.Drawing.Size(756, 417)
        Me.wizIntro.TabIndex = 7
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(80, 370)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(81, 16)
        Me.Label16.TabIndex = 164
        Me.Label16.Text = "Step 1 of 3"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(445, 370)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(177, 16)
        Me.Label3.TabIndex = 163
        Me.Label3.Text = "Click NEXT> to continue."
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(155, 294)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(121, 13)
        Me.LinkLabel2.TabIndex = 158
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "What is a custom table?"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(80, 168)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(600, 26)
        Me.Label2.TabIndex = 162
        Me.Label2.Text = "Don't see your custom table template, call us at 1 555-010-0199 and we'll design " & _
            "one for you."
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(155, 272)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(162, 13)
        Me.LinkLabel1.TabIndex = 154
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Click here to find a Impact expert"
        '
        'Label23
        '
        Me.Label23.ImageKey = "Help16.bmp"
        Me.Label23.ImageList = Me.ImageList1
        Me.Label23.Location = New System.Drawing.Point(123, 241)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(20, 20)
        Me.Label23.TabIndex = 156
        Me.Label23.Text = "     "
        '
        'chkTablsOnly
        '
        Me.chkTablsOnly.AutoSize = True
        Me.chkTablsOnly.Location = New System.Drawing.Point(400, 243)
        Me.chkTablsOnly.Name = "chkTablsOnly"
        Me.chkTablsOnly.Size = New System.Drawing.Size(150, 17)
        Me.chkTablsOnly.TabIndex = 159
        Me.chkTablsOnly.Text = "Create custom tables only."
        Me.chkTablsOnly.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(155, 244)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(78, 16)
        Me.Label21.TabIndex = 155
        Me.Label21.Text = "Need help?"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(80, 216)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(540, 1)
        Me.Panel1.TabIndex = 157
        '
        'chkSkipAlways
        '
        Me.chkSkipAlways.AutoSize = True
        Me.chkSkipAlways.Location = New System.Drawing.Point(400, 295)
        Me.chkSkipAlways.Name = "chkSkipAlways"
        Me.chkSkipAlways.Size = New System.Drawing.Size(137, 17)
        Me.chkSkipAlways.TabIndex = 153
        Me.chkSkipAlways.Text = "Skip this wizard always."
        Me.chkSkipAlways.UseVisualStyleBackColor = True
        '
        'chkSkipDatabase
        '
        Me.chkSkipDatabase.AutoSize = True
        Me.chkSkipDatabase.Location = New System.Drawing.Point(400, 270)
        Me.chkSkipDatabase.Name = "chkSkipDatabase"
        Me.chkSkipDatabase.Size = New System.Drawing.Size(183, 17)
        Me.chkSkipDatabase.TabIndex = 2
        Me.chkSkipDatabase.Text = "Skip this wizard for this database."
        Me.chkSkipDatabase.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.ImageKey = "Appointment_InvitationYellowCircle.bmp"
        Me.Label9.ImageList = Me.ImageList1
        Me.Label9.Location = New System.Drawing.Point(126, 113)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 20)
        Me.Label9.TabIndex = 152
        Me.Label9.Text = "     "
        '
        'Label12
        '
        Me.Label12.ImageKey = "Appointment_InvitationYellowCircle.bmp"
        Me.Label12.ImageList = Me.ImageList1
        Me.Label12.Location = New System.Drawing.Point(126, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 20)
        Me.Label12.TabIndex = 151
        Me.Label12.Text = "     "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(155, 79)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(428, 16)
        Me.Label7.TabIndex = 148
        Me.Label7.Text = "Custom tables are based on templates and can be heavily customized."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(156, 114)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(264, 16)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "Custom tables can be removed at any time."
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(80, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(621, 21)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "This wizard will guide you through installing custom tables.."
        '
        'wizSelectTemplate
        '
        Me.wizSelectTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.wizSelectTemplate.AntiAlias = False
        Me.wizSelectTemplate.Controls.Add(Me.Label17)
        Me.wizSelectTemplate.Controls.Add(Me.Label4)
        Me.wizSelectTemplate.Controls.Add(Me.PictureBox1)
        Me.wizSelectTemplate.Controls.Add(Me.uiBtnPreview)
        Me.wizSelectTemplate.Controls.Add(Me.Label1)
        Me.wizSelectTemplate.Controls.Add(Me.uiBtnDownload)
        Me.wizSelectTemplate.Controls.Add(Me.uiBtnGetZipFile)
        Me.wizSelectTemplate.Controls.Add(Me.lstTemplates)
        Me.wizSelectTemplate.Location = New System.Drawing.Point(7, 72)
        Me.wizSelectTemplate.Name = "wizSelectTemplate"
        Me.wizSelectTemplate.Size = New System.Drawing.Size(756, 417)
        Me.wizSelectTemplate.TabIndex = 8
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(80, 370)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(81, 16)
        Me.Label17.TabIndex = 166
        Me.Label17.Text = "Step 2 of 3"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(445, 370)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(177, 16)
        Me.Label4.TabIndex = 165
        Me.Label4.Text = "Click NEXT> to continue."
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(410, 101)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(324, 226)
        Me.PictureBox1.TabIndex = 27
        Me.PictureBox1.TabStop = False
        '
        'uiBtnPreview
        '
        Me.uiBtnPreview.BackColor = System.Drawing.Color.Khaki
        Me.uiBtnPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnPreview.Location = New System.Drawing.Point(498, 72)
        Me.uiBtnPreview.Name = "uiBtnPreview"
        Me.uiBtnPreview.Size = New System.Drawing.Size(142, 23)
        Me.uiBtnPreview.TabIndex = 26
        Me.uiBtnPreview.Text = "Enlarge Preview"
        Me.uiBtnPreview.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.uiBtnPreview.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(80, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(578, 36)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "If you do not see your desired template, choose a template that is similar to you" & _
            "r needs.  These templates are just a starting point and can be heavily customized" & _
            "." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'uiBtnDownload
        '
        Me.uiBtnDownload.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnDownload.Location = New System.Drawing.Point(242, 333)
        Me.uiBtnDownload.Name = "uiBtnDownload"
        Me.uiBtnDownload.Size = New System.Drawing.Size(158, 29)
        Me.uiBtnDownload.TabIndex = 22
        Me.uiBtnDownload.Text = "Download more templates."
        Me.uiBtnDownload.UseVisualStyleBackColor = True
        '
        'uiBtnGetZipFile
        '
        Me.uiBtnGetZipFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnGetZipFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnGetZipFile.Location = New System.Drawing.Point(80, 333)
        Me.uiBtnGetZipFile.Name = "uiBtnGetZipFile"
        Me.uiBtnGetZipFile.Size = New System.Drawing.Size(158, 29)
        Me.uiBtnGetZipFile.TabIndex = 21
        Me.uiBtnGetZipFile.Text = "I have my own template."
        Me.uiBtnGetZipFile.UseVisualStyleBackColor = True
        '
        'lstTemplates
        '
        Me.lstTemplates.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTemplates.FormattingEnabled = True
        Me.lstTemplates.ItemHeight = 16
        Me.lstTemplates.Location = New System.Drawing.Point(80, 68)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(320, 260)
        Me.lstTemplates.TabIndex = 20
        '
        'wizInstallNow
        '
        Me.wizInstallNow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.wizInstallNow.AntiAlias = False
        Me.wizInstallNow.Controls.Add(Me.lslTablesToInstall)
        Me.wizInstallNow.Controls.Add(Me.lblSelectedTemplate)
        Me.wizInstallNow.Controls.Add(Me.Label18)
        Me.wizInstallNow.Controls.Add(Me.Label13)
        Me.wizInstallNow.Controls.Add(Me.Label10)
        Me.wizInstallNow.Controls.Add(Me.Label8)
        Me.wizInstallNow.Controls.Add(Me.Label6)
        Me.wizInstallNow.Controls.Add(Me.Label15)
        Me.wizInstallNow.Location = New System.Drawing.Point(7, 72)
        Me.wizInstallNow.Name = "wizInstallNow"
        Me.wizInstallNow.Size = New System.Drawing.Size(756, 417)
        Me.wizInstallNow.TabIndex = 11
        '
        'lslTablesToInstall
        '
        Me.lslTablesToInstall.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lslTablesToInstall.FormattingEnabled = True
        Me.lslTablesToInstall.ItemHeight = 16
        Me.lslTablesToInstall.Location = New System.Drawing.Point(175, 161)
        Me.lslTablesToInstall.Name = "lslTablesToInstall"
        Me.lslTablesToInstall.Size = New System.Drawing.Size(320, 116)
        Me.lslTablesToInstall.TabIndex = 172
        '
        'lblSelectedTemplate
        '
        Me.lblSelectedTemplate.AutoSize = True
        Me.lblSelectedTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedTemplate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSelectedTemplate.Location = New System.Drawing.Point(172, 140)
        Me.lblSelectedTemplate.Name = "lblSelectedTemplate"
        Me.lblSelectedTemplate.Size = New System.Drawing.Size(161, 16)
        Me.lblSelectedTemplate.TabIndex = 170
        Me.lblSelectedTemplate.Text = "New tables to be installed"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(80, 370)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(81, 16)
        Me.Label18.TabIndex = 169
        Me.Label18.Text = "Step 3 of 3"
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(256, 84)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(246, 16)
        Me.Label13.TabIndex = 168
        Me.Label13.Text = " dialog box when the process is finished."
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(99, 84)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(163, 16)
        Me.Label10.TabIndex = 167
        Me.Label10.Text = """Installation complete"""
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(100, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(600, 16)
        Me.Label8.TabIndex = 166
        Me.Label8.Text = "Installation may take a minute and bring forward multiple progress bars. Please w" & _
            "ait until you see the "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(445, 370)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(220, 16)
        Me.Label6.TabIndex = 165
        Me.Label6.Text = "Click [Install Now] to complete."
        '
        'Label15
        '
        Me.Label15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(100, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(293, 16)
        Me.Label15.TabIndex = 158
        Me.Label15.Text = "Click   [ Install Now ]   to complete the installation."
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.BackColor = System.Drawing.Color.White
        Me.lblHeader.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeader.Location = New System.Drawing.Point(65, 22)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(311, 18)
        Me.lblHeader.TabIndex = 169
        Me.lblHeader.Text = "Start here to create a custom table. "
        '
        'frmWelcomeWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 547)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.ImportWizard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWelcomeWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Welcome Wizard"
        Me.ImportWizard.ResumeLayout(False)
        Me.wizIntro.ResumeLayout(False)
        Me.wizIntro.PerformLayout()
        Me.wizSelectTemplate.ResumeLayout(False)
        Me.wizSelectTemplate.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wizInstallNow.ResumeLayout(False)
        Me.wizInstallNow.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents ImportWizard As DevComponents.DotNetBar.Wizard
    Friend WithEvents wizIntro As DevComponents.DotNetBar.WizardPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents wizSelectTemplate As DevComponents.DotNetBar.WizardPage
    Friend WithEvents uiBtnDownload As System.Windows.Forms.Button
    Friend WithEvents uiBtnGetZipFile As System.Windows.Forms.Button
    Friend WithEvents lstTemplates As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkSkipAlways As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkipDatabase As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents wizInstallNow As DevComponents.DotNetBar.WizardPage
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents uiBtnPreview As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkTablsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblSelectedTemplate As System.Windows.Forms.Label
    Friend WithEvents lslTablesToInstall As System.Windows.Forms.ListBox

End Class
