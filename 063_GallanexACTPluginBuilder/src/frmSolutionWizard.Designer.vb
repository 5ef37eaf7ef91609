<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSolutionWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSolutionWizard))
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.txtSolutionName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.uiBtnBrowse = New System.Windows.Forms.Button()
        Me.radTypeDLL = New System.Windows.Forms.RadioButton()
        Me.radTypeEXE = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCompany = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblToplarge = New System.Windows.Forms.Label()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblStepsCounter = New System.Windows.Forms.Label()
        Me.uiBtnNext = New System.Windows.Forms.Button()
        Me.uiBtnBack = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.radCSharp = New System.Windows.Forms.RadioButton()
        Me.radVB = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnl3 = New System.Windows.Forms.Panel()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnl4 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.chkOptionGallanex = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkOptionTabPge = New System.Windows.Forms.CheckBox()
        Me.chkOptionToolbar = New System.Windows.Forms.CheckBox()
        Me.chkOptionToolsMenu = New System.Windows.Forms.CheckBox()
        Me.uiBtnABout = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnl2.SuspendLayout()
        Me.pnl3.SuspendLayout()
        Me.pnl4.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(40, 70)
        Me.txtPath.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(436, 20)
        Me.txtPath.TabIndex = 0
        '
        'txtSolutionName
        '
        Me.txtSolutionName.Location = New System.Drawing.Point(40, 70)
        Me.txtSolutionName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtSolutionName.Name = "txtSolutionName"
        Me.txtSolutionName.Size = New System.Drawing.Size(279, 20)
        Me.txtSolutionName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(40, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(222, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "What is the name of your plugin?"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(964, 12)
        Me.uiBtnCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(80, 25)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnBrowse
        '
        Me.uiBtnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnBrowse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnBrowse.Location = New System.Drawing.Point(479, 69)
        Me.uiBtnBrowse.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uiBtnBrowse.Name = "uiBtnBrowse"
        Me.uiBtnBrowse.Size = New System.Drawing.Size(52, 21)
        Me.uiBtnBrowse.TabIndex = 4
        Me.uiBtnBrowse.Text = "Browse"
        Me.uiBtnBrowse.UseVisualStyleBackColor = True
        '
        'radTypeDLL
        '
        Me.radTypeDLL.AutoSize = True
        Me.radTypeDLL.Checked = True
        Me.radTypeDLL.Location = New System.Drawing.Point(70, 60)
        Me.radTypeDLL.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.radTypeDLL.Name = "radTypeDLL"
        Me.radTypeDLL.Size = New System.Drawing.Size(272, 17)
        Me.radTypeDLL.TabIndex = 0
        Me.radTypeDLL.TabStop = True
        Me.radTypeDLL.Text = "A plugin to hook into the ACT! user interface. (.DLL) "
        Me.radTypeDLL.UseVisualStyleBackColor = True
        '
        'radTypeEXE
        '
        Me.radTypeEXE.AutoSize = True
        Me.radTypeEXE.Enabled = False
        Me.radTypeEXE.Location = New System.Drawing.Point(70, 110)
        Me.radTypeEXE.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.radTypeEXE.Name = "radTypeEXE"
        Me.radTypeEXE.Size = New System.Drawing.Size(373, 17)
        Me.radTypeEXE.TabIndex = 1
        Me.radTypeEXE.Text = "A stand alone application to log directly into a Sage ACT! database (.EXE)"
        Me.radTypeEXE.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(87, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(400, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Used to import/export or change data without launching the Sage ACT! application." & _
            ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(88, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(340, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Used to add interface elements directly into the Sage ACT! application."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label6.Location = New System.Drawing.Point(40, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Select your desired language"
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(136, 134)
        Me.txtCompany.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(174, 20)
        Me.txtCompany.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(40, 138)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Company Name:"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(136, 171)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(371, 20)
        Me.txtDescription.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(40, 175)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Plugin Description:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(325, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(185, 16)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Appears under the Tools menu"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(325, 135)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(165, 16)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Appears in the 'About' form"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(906, 31)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(138, 13)
        Me.LinkLabel1.TabIndex = 24
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.pluginbuilder.example"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lblToplarge)
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1055, 48)
        Me.Panel1.TabIndex = 25
        '
        'lblToplarge
        '
        Me.lblToplarge.AutoSize = True
        Me.lblToplarge.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToplarge.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblToplarge.Location = New System.Drawing.Point(12, 14)
        Me.lblToplarge.Name = "lblToplarge"
        Me.lblToplarge.Size = New System.Drawing.Size(271, 19)
        Me.lblToplarge.TabIndex = 14
        Me.lblToplarge.Text = "Enter your plugin information below."
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.Label5)
        Me.pnl1.Controls.Add(Me.txtDescription)
        Me.pnl1.Controls.Add(Me.Label9)
        Me.pnl1.Controls.Add(Me.Label8)
        Me.pnl1.Controls.Add(Me.Label2)
        Me.pnl1.Controls.Add(Me.Label10)
        Me.pnl1.Controls.Add(Me.Label7)
        Me.pnl1.Controls.Add(Me.txtSolutionName)
        Me.pnl1.Controls.Add(Me.txtCompany)
        Me.pnl1.Location = New System.Drawing.Point(0, 67)
        Me.pnl1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(536, 291)
        Me.pnl1.TabIndex = 0
        Me.pnl1.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(40, 250)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(361, 16)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Some functionality is disabled in the trial version"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.uiBtnABout)
        Me.Panel3.Controls.Add(Me.lblStepsCounter)
        Me.Panel3.Controls.Add(Me.uiBtnNext)
        Me.Panel3.Controls.Add(Me.uiBtnBack)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.uiBtnCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 642)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1055, 45)
        Me.Panel3.TabIndex = 27
        '
        'lblStepsCounter
        '
        Me.lblStepsCounter.AutoSize = True
        Me.lblStepsCounter.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblStepsCounter.Location = New System.Drawing.Point(119, 18)
        Me.lblStepsCounter.Name = "lblStepsCounter"
        Me.lblStepsCounter.Size = New System.Drawing.Size(32, 13)
        Me.lblStepsCounter.TabIndex = 31
        Me.lblStepsCounter.Text = "x of x"
        '
        'uiBtnNext
        '
        Me.uiBtnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNext.Location = New System.Drawing.Point(876, 12)
        Me.uiBtnNext.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uiBtnNext.Name = "uiBtnNext"
        Me.uiBtnNext.Size = New System.Drawing.Size(80, 25)
        Me.uiBtnNext.TabIndex = 30
        Me.uiBtnNext.Text = "Next >"
        Me.uiBtnNext.UseVisualStyleBackColor = True
        '
        'uiBtnBack
        '
        Me.uiBtnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnBack.Location = New System.Drawing.Point(790, 12)
        Me.uiBtnBack.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uiBtnBack.Name = "uiBtnBack"
        Me.uiBtnBack.Size = New System.Drawing.Size(80, 25)
        Me.uiBtnBack.TabIndex = 29
        Me.uiBtnBack.Text = "< Back"
        Me.uiBtnBack.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.Button2)
        Me.Panel4.Controls.Add(Me.LinkLabel2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1055, 4)
        Me.Panel4.TabIndex = 28
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(564, 25)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 30)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Create"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(666, 25)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 30)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(383, 44)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(138, 13)
        Me.LinkLabel2.TabIndex = 24
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "www.pluginbuilder.example"
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.Label14)
        Me.pnl2.Controls.Add(Me.radCSharp)
        Me.pnl2.Controls.Add(Me.radVB)
        Me.pnl2.Controls.Add(Me.Label1)
        Me.pnl2.Controls.Add(Me.txtPath)
        Me.pnl2.Controls.Add(Me.Label6)
        Me.pnl2.Controls.Add(Me.uiBtnBrowse)
        Me.pnl2.Location = New System.Drawing.Point(545, 67)
        Me.pnl2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(537, 271)
        Me.pnl2.TabIndex = 1
        Me.pnl2.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(40, 250)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(361, 16)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "Some functionality is disabled in the trial version"
        '
        'radCSharp
        '
        Me.radCSharp.AutoSize = True
        Me.radCSharp.Enabled = False
        Me.radCSharp.Location = New System.Drawing.Point(221, 153)
        Me.radCSharp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.radCSharp.Name = "radCSharp"
        Me.radCSharp.Size = New System.Drawing.Size(70, 17)
        Me.radCSharp.TabIndex = 2
        Me.radCSharp.Text = "Visual C#"
        Me.radCSharp.UseVisualStyleBackColor = True
        '
        'radVB
        '
        Me.radVB.AutoSize = True
        Me.radVB.Checked = True
        Me.radVB.Location = New System.Drawing.Point(221, 132)
        Me.radVB.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.radVB.Name = "radVB"
        Me.radVB.Size = New System.Drawing.Size(82, 17)
        Me.radVB.TabIndex = 1
        Me.radVB.TabStop = True
        Me.radVB.Text = "Visual Basic"
        Me.radVB.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(40, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(358, 16)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Select folder to create the new Visual Studio solution."
        '
        'pnl3
        '
        Me.pnl3.Controls.Add(Me.RadioButton3)
        Me.pnl3.Controls.Add(Me.Label17)
        Me.pnl3.Controls.Add(Me.RadioButton2)
        Me.pnl3.Controls.Add(Me.Label15)
        Me.pnl3.Controls.Add(Me.RadioButton1)
        Me.pnl3.Controls.Add(Me.Label13)
        Me.pnl3.Controls.Add(Me.Label12)
        Me.pnl3.Controls.Add(Me.radTypeDLL)
        Me.pnl3.Controls.Add(Me.radTypeEXE)
        Me.pnl3.Controls.Add(Me.Label4)
        Me.pnl3.Controls.Add(Me.Label3)
        Me.pnl3.Location = New System.Drawing.Point(16, 370)
        Me.pnl3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnl3.Name = "pnl3"
        Me.pnl3.Size = New System.Drawing.Size(556, 262)
        Me.pnl3.TabIndex = 3
        Me.pnl3.Visible = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Enabled = False
        Me.RadioButton3.Location = New System.Drawing.Point(70, 260)
        Me.RadioButton3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(138, 17)
        Me.RadioButton3.TabIndex = 4
        Me.RadioButton3.Text = "A data-entry component"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Enabled = False
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(88, 279)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(210, 13)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Used to add new data-entry tools into ACT!"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Enabled = False
        Me.RadioButton2.Location = New System.Drawing.Point(70, 210)
        Me.RadioButton2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(286, 17)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.Text = "An dashboard component ( Charts and/or Pivot Tables)"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Enabled = False
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(87, 230)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(263, 13)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Used to design new dashboards charts and pivot grids"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Enabled = False
        Me.RadioButton1.Location = New System.Drawing.Point(70, 160)
        Me.RadioButton1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(362, 17)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.Text = "A plugin to hook into IFrameworkPlugin ( Smart Tasks) interface. (.DLL) "
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Enabled = False
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(87, 180)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(352, 13)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Used to hook into the activity server service in Sage ACT! 2013 or better."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(40, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(262, 16)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "What type of plugins are you creating?"
        '
        'pnl4
        '
        Me.pnl4.Controls.Add(Me.Label16)
        Me.pnl4.Controls.Add(Me.chkOptionGallanex)
        Me.pnl4.Controls.Add(Me.Label11)
        Me.pnl4.Controls.Add(Me.chkOptionTabPge)
        Me.pnl4.Controls.Add(Me.chkOptionToolbar)
        Me.pnl4.Controls.Add(Me.chkOptionToolsMenu)
        Me.pnl4.Location = New System.Drawing.Point(597, 345)
        Me.pnl4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnl4.Name = "pnl4"
        Me.pnl4.Size = New System.Drawing.Size(424, 277)
        Me.pnl4.TabIndex = 4
        Me.pnl4.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(40, 250)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(361, 16)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Some functionality is disabled in the trial version"
        '
        'chkOptionGallanex
        '
        Me.chkOptionGallanex.AutoSize = True
        Me.chkOptionGallanex.Enabled = False
        Me.chkOptionGallanex.Location = New System.Drawing.Point(70, 185)
        Me.chkOptionGallanex.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkOptionGallanex.Name = "chkOptionGallanex"
        Me.chkOptionGallanex.Size = New System.Drawing.Size(261, 17)
        Me.chkOptionGallanex.TabIndex = 3
        Me.chkOptionGallanex.Text = "Add a support for the Gallanex Tables List Plus SDK"
        Me.chkOptionGallanex.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(40, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(295, 16)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Select your desired plugin interface options."
        '
        'chkOptionTabPge
        '
        Me.chkOptionTabPge.AutoSize = True
        Me.chkOptionTabPge.Enabled = False
        Me.chkOptionTabPge.Location = New System.Drawing.Point(70, 146)
        Me.chkOptionTabPge.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkOptionTabPge.Name = "chkOptionTabPge"
        Me.chkOptionTabPge.Size = New System.Drawing.Size(221, 17)
        Me.chkOptionTabPge.TabIndex = 2
        Me.chkOptionTabPge.Text = "Add a new TABPAGE on the details view"
        Me.chkOptionTabPge.UseVisualStyleBackColor = True
        '
        'chkOptionToolbar
        '
        Me.chkOptionToolbar.AutoSize = True
        Me.chkOptionToolbar.Enabled = False
        Me.chkOptionToolbar.Location = New System.Drawing.Point(70, 105)
        Me.chkOptionToolbar.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkOptionToolbar.Name = "chkOptionToolbar"
        Me.chkOptionToolbar.Size = New System.Drawing.Size(169, 17)
        Me.chkOptionToolbar.TabIndex = 1
        Me.chkOptionToolbar.Text = "Add a ICON on the top toolbar"
        Me.chkOptionToolbar.UseVisualStyleBackColor = True
        '
        'chkOptionToolsMenu
        '
        Me.chkOptionToolsMenu.AutoSize = True
        Me.chkOptionToolsMenu.Checked = True
        Me.chkOptionToolsMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOptionToolsMenu.Location = New System.Drawing.Point(71, 65)
        Me.chkOptionToolsMenu.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkOptionToolsMenu.Name = "chkOptionToolsMenu"
        Me.chkOptionToolsMenu.Size = New System.Drawing.Size(339, 17)
        Me.chkOptionToolsMenu.TabIndex = 0
        Me.chkOptionToolsMenu.Text = "Add a toolbar item under the TOOLS menu for an About dialog box"
        Me.chkOptionToolsMenu.UseVisualStyleBackColor = True
        '
        'uiBtnABout
        '
        Me.uiBtnABout.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnABout.Location = New System.Drawing.Point(16, 12)
        Me.uiBtnABout.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uiBtnABout.Name = "uiBtnABout"
        Me.uiBtnABout.Size = New System.Drawing.Size(68, 25)
        Me.uiBtnABout.TabIndex = 32
        Me.uiBtnABout.Text = "About..."
        Me.uiBtnABout.UseVisualStyleBackColor = True
        '
        'frmSolutionWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1055, 687)
        Me.Controls.Add(Me.pnl4)
        Me.Controls.Add(Me.pnl3)
        Me.Controls.Add(Me.pnl2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSolutionWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sage ACT! plugin wizard"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnl2.ResumeLayout(False)
        Me.pnl2.PerformLayout()
        Me.pnl3.ResumeLayout(False)
        Me.pnl3.PerformLayout()
        Me.pnl4.ResumeLayout(False)
        Me.pnl4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents txtSolutionName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnBrowse As System.Windows.Forms.Button
    Friend WithEvents radTypeDLL As System.Windows.Forms.RadioButton
    Friend WithEvents radTypeEXE As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblToplarge As System.Windows.Forms.Label
    Friend WithEvents uiBtnBack As System.Windows.Forms.Button
    Friend WithEvents uiBtnNext As System.Windows.Forms.Button
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents pnl3 As System.Windows.Forms.Panel
    Friend WithEvents lblStepsCounter As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnl4 As System.Windows.Forms.Panel
    Friend WithEvents chkOptionToolsMenu As System.Windows.Forms.CheckBox
    Friend WithEvents chkOptionTabPge As System.Windows.Forms.CheckBox
    Friend WithEvents chkOptionToolbar As System.Windows.Forms.CheckBox
    Friend WithEvents chkOptionGallanex As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents radCSharp As System.Windows.Forms.RadioButton
    Friend WithEvents radVB As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents uiBtnABout As System.Windows.Forms.Button
End Class
