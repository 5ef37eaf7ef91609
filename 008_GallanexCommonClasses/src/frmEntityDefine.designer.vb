<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntityDefine
  Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntityDefine))
    Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.PanelGallanex4 = New System.Windows.Forms.Panel
    Me.PanelGallanex1 = New System.Windows.Forms.Panel
    Me.chkShowSystemFields = New System.Windows.Forms.CheckBox
    Me.uiBtnClose = New System.Windows.Forms.Button
    Me.Panel3 = New System.Windows.Forms.Panel
    Me.pnl2Welcome = New System.Windows.Forms.Panel
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.PictureBox2 = New System.Windows.Forms.PictureBox
    Me.Label11 = New System.Windows.Forms.Label
    Me.Label9 = New System.Windows.Forms.Label
    Me.Label8 = New System.Windows.Forms.Label
    Me.uiBtnFirstImport = New System.Windows.Forms.Button
    Me.Label7 = New System.Windows.Forms.Label
    Me.llWhatIsCustomView = New System.Windows.Forms.LinkLabel
    Me.llWhatIs = New System.Windows.Forms.LinkLabel
    Me.Label6 = New System.Windows.Forms.Label
    Me.uiBtnFirstBlank = New System.Windows.Forms.Button
    Me.Label5 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.uiBtnFirstTemplate = New System.Windows.Forms.Button
    Me.uiBtnFirstTable = New System.Windows.Forms.Button
    Me.pnl3NoAccess = New System.Windows.Forms.Panel
    Me.Label10 = New System.Windows.Forms.Label
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    Me.lblReason = New System.Windows.Forms.Label
    Me.Label12 = New System.Windows.Forms.Label
    Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
    Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
    Me.Label17 = New System.Windows.Forms.Label
    Me.Label18 = New System.Windows.Forms.Label
    Me.pnl1FieldName = New System.Windows.Forms.Panel
    Me.chklstParentEntity = New System.Windows.Forms.CheckedListBox
    Me.GridEX1 = New Janus.Windows.GridEX.GridEX
    Me.lblTop = New System.Windows.Forms.Label
    Me.uicboCustomTables = New System.Windows.Forms.ComboBox
    Me.lblTopDescription = New System.Windows.Forms.Label
    Me.lblEntityDropDown = New System.Windows.Forms.Label
    Me.lblAttachedto = New System.Windows.Forms.Label
    Me.PanelGallanex3 = New System.Windows.Forms.Panel
    Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel
    Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
    Me.pnlTableWizards = New usrPanelUrlGallanex
    Me.llExportLayout = New System.Windows.Forms.LinkLabel
    Me.llImportLayout = New System.Windows.Forms.LinkLabel
    Me.pnlFieldOption = New usrPanelUrlGallanex
    Me.llDeleteField = New System.Windows.Forms.LinkLabel
    Me.llFieldSecurity = New System.Windows.Forms.LinkLabel
    Me.llCreateNewField = New System.Windows.Forms.LinkLabel
    Me.llEditField = New System.Windows.Forms.LinkLabel
    Me.panelMathFormulas = New usrPanelUrlGallanex
    Me.lnkCopyTable = New System.Windows.Forms.LinkLabel
    Me.UpgradeParentChild = New System.Windows.Forms.LinkLabel
    Me.UpgradeCompetitor = New System.Windows.Forms.LinkLabel
    Me.pnlTableOption = New usrPanelUrlGallanex
    Me.llCreateNewTable = New System.Windows.Forms.LinkLabel
    Me.llDeleteTable = New System.Windows.Forms.LinkLabel
    Me.llTableImport = New System.Windows.Forms.LinkLabel
    Me.llTableExport = New System.Windows.Forms.LinkLabel
    Me.llInterfaceOptions = New System.Windows.Forms.LinkLabel
    Me.panelLayouts = New usrPanelUrlGallanex
    Me.LinkLabel5 = New System.Windows.Forms.LinkLabel
    Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
    Me.mnuCustomizeColumns1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns")
    Me.mnuPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
    Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
    Me.mnuFieldNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFieldNew")
    Me.mnuFieldEdit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFieldEdit")
    Me.mnuFieldDelete1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFieldDelete")
    Me.mnuFieldSecurity1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFieldSecurity")
    Me.PanelGallanex2 = New System.Windows.Forms.Panel
    Me.Panel1.SuspendLayout()
    Me.PanelGallanex4.SuspendLayout()
    Me.PanelGallanex1.SuspendLayout()
    Me.Panel3.SuspendLayout()
    Me.pnl2Welcome.SuspendLayout()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnl3NoAccess.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnl1FieldName.SuspendLayout()
    CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PanelGallanex3.SuspendLayout()
    Me.pnlCustomTable.SuspendLayout()
    Me.pnlTableWizards.SuspendLayout()
    Me.pnlFieldOption.SuspendLayout()
    Me.panelMathFormulas.SuspendLayout()
    Me.pnlTableOption.SuspendLayout()
    Me.panelLayouts.SuspendLayout()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.SystemColors.Desktop
    Me.Panel1.Controls.Add(Me.PanelGallanex4)
    Me.Panel1.Controls.Add(Me.PanelGallanex3)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel1.Location = New System.Drawing.Point(0, 25)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(764, 640)
    Me.Panel1.TabIndex = 10
    '
    'PanelGallanex4
    '
    Me.PanelGallanex4.BackColor = System.Drawing.Color.White
    Me.PanelGallanex4.Controls.Add(Me.PanelGallanex1)
    Me.PanelGallanex4.Controls.Add(Me.Panel3)
    Me.PanelGallanex4.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelGallanex4.Location = New System.Drawing.Point(162, 0)
    Me.PanelGallanex4.Name = "PanelGallanex4"
    Me.PanelGallanex4.Size = New System.Drawing.Size(602, 640)
    Me.PanelGallanex4.TabIndex = 17
    '
    'PanelGallanex1
    '
    Me.PanelGallanex1.BackColor = System.Drawing.SystemColors.Control
    Me.PanelGallanex1.Controls.Add(Me.chkShowSystemFields)
    Me.PanelGallanex1.Controls.Add(Me.uiBtnClose)
    Me.PanelGallanex1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.PanelGallanex1.Location = New System.Drawing.Point(0, 600)
    Me.PanelGallanex1.Name = "PanelGallanex1"
    Me.PanelGallanex1.Size = New System.Drawing.Size(602, 40)
    Me.PanelGallanex1.TabIndex = 7
    '
    'chkShowSystemFields
    '
    Me.chkShowSystemFields.AutoSize = True
    Me.chkShowSystemFields.Location = New System.Drawing.Point(42, 11)
    Me.chkShowSystemFields.Name = "chkShowSystemFields"
    Me.chkShowSystemFields.Size = New System.Drawing.Size(120, 17)
    Me.chkShowSystemFields.TabIndex = 1
    Me.chkShowSystemFields.Text = "Show System Fields"
    Me.chkShowSystemFields.UseVisualStyleBackColor = True
    '
    'uiBtnClose
    '
    Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uiBtnClose.BackColor = System.Drawing.SystemColors.Control
    Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.uiBtnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.uiBtnClose.Location = New System.Drawing.Point(490, 7)
    Me.uiBtnClose.Name = "uiBtnClose"
    Me.uiBtnClose.Size = New System.Drawing.Size(90, 26)
    Me.uiBtnClose.TabIndex = 0
    Me.uiBtnClose.Text = "&Close"
    Me.uiBtnClose.UseVisualStyleBackColor = False
    '
    'Panel3
    '
    Me.Panel3.BackColor = System.Drawing.Color.White
    Me.Panel3.Controls.Add(Me.pnl2Welcome)
    Me.Panel3.Controls.Add(Me.pnl3NoAccess)
    Me.Panel3.Controls.Add(Me.pnl1FieldName)
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel3.ForeColor = System.Drawing.Color.Black
    Me.Panel3.Location = New System.Drawing.Point(0, 0)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(602, 640)
    Me.Panel3.TabIndex = 1
    '
    'pnl2Welcome
    '
    Me.pnl2Welcome.BackColor = System.Drawing.Color.Transparent
    Me.pnl2Welcome.Controls.Add(Me.Label2)
    Me.pnl2Welcome.Controls.Add(Me.Label1)
    Me.pnl2Welcome.Controls.Add(Me.Label3)
    Me.pnl2Welcome.Controls.Add(Me.PictureBox2)
    Me.pnl2Welcome.Controls.Add(Me.Label11)
    Me.pnl2Welcome.Controls.Add(Me.Label9)
    Me.pnl2Welcome.Controls.Add(Me.Label8)
    Me.pnl2Welcome.Controls.Add(Me.uiBtnFirstImport)
    Me.pnl2Welcome.Controls.Add(Me.Label7)
    Me.pnl2Welcome.Controls.Add(Me.llWhatIsCustomView)
    Me.pnl2Welcome.Controls.Add(Me.llWhatIs)
    Me.pnl2Welcome.Controls.Add(Me.Label6)
    Me.pnl2Welcome.Controls.Add(Me.uiBtnFirstBlank)
    Me.pnl2Welcome.Controls.Add(Me.Label5)
    Me.pnl2Welcome.Controls.Add(Me.Label4)
    Me.pnl2Welcome.Controls.Add(Me.uiBtnFirstTemplate)
    Me.pnl2Welcome.Controls.Add(Me.uiBtnFirstTable)
    Me.pnl2Welcome.Location = New System.Drawing.Point(89, 239)
    Me.pnl2Welcome.Name = "pnl2Welcome"
    Me.pnl2Welcome.Size = New System.Drawing.Size(588, 530)
    Me.pnl2Welcome.TabIndex = 161
    '
    'Label2
    '
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.DarkRed
    Me.Label2.Location = New System.Drawing.Point(14, 150)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(545, 25)
    Me.Label2.TabIndex = 3
    Me.Label2.Text = "To start click on one of the buttons below."
    '
    'Label1
    '
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.Black
    Me.Label1.Location = New System.Drawing.Point(127, 45)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(459, 62)
    Me.Label1.TabIndex = 2
    Me.Label1.Text = resources.GetString("Label1.Text")
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.Color.DarkRed
    Me.Label3.Location = New System.Drawing.Point(126, 19)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(246, 20)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "Create your first custom table"
    '
    'PictureBox2
    '
    Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
    Me.PictureBox2.Location = New System.Drawing.Point(-9, 6)
    Me.PictureBox2.Name = "PictureBox2"
    Me.PictureBox2.Size = New System.Drawing.Size(140, 120)
    Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.PictureBox2.TabIndex = 167
    Me.PictureBox2.TabStop = False
    '
    'Label11
    '
    Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label11.ForeColor = System.Drawing.Color.DarkRed
    Me.Label11.Location = New System.Drawing.Point(17, 382)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(559, 21)
    Me.Label11.TabIndex = 166
    Me.Label11.Text = "Not sure where to start?"
    '
    'Label9
    '
    Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label9.ForeColor = System.Drawing.Color.Black
    Me.Label9.Location = New System.Drawing.Point(76, 418)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(404, 38)
    Me.Label9.TabIndex = 165
    Me.Label9.Text = "Select the ""Template"" button. It will prompt you to select from over 40 styles f" & _
        "or different industries."
    '
    'Label8
    '
    Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.ForeColor = System.Drawing.Color.Black
    Me.Label8.Location = New System.Drawing.Point(156, 319)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(392, 23)
    Me.Label8.TabIndex = 164
    Me.Label8.Text = "Creates custom tables from a template supplied by a third party"
    '
    'uiBtnFirstImport
    '
    Me.uiBtnFirstImport.BackColor = System.Drawing.SystemColors.Control
    Me.uiBtnFirstImport.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.uiBtnFirstImport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnFirstImport.ForeColor = System.Drawing.Color.Black
    Me.uiBtnFirstImport.Location = New System.Drawing.Point(74, 313)
    Me.uiBtnFirstImport.Name = "uiBtnFirstImport"
    Me.uiBtnFirstImport.Size = New System.Drawing.Size(76, 28)
    Me.uiBtnFirstImport.TabIndex = 3
    Me.uiBtnFirstImport.Text = "3rd Party"
    Me.uiBtnFirstImport.UseVisualStyleBackColor = False
    '
    'Label7
    '
    Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.Label7.Location = New System.Drawing.Point(7, 535)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(559, 22)
    Me.Label7.TabIndex = 162
    Me.Label7.Text = "Once a table has been created the options on the left side will be unlocked."
    '
    'llWhatIsCustomView
    '
    Me.llWhatIsCustomView.AutoSize = True
    Me.llWhatIsCustomView.BackColor = System.Drawing.Color.Transparent
    Me.llWhatIsCustomView.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llWhatIsCustomView.ForeColor = System.Drawing.Color.RoyalBlue
    Me.llWhatIsCustomView.LinkColor = System.Drawing.Color.Blue
    Me.llWhatIsCustomView.Location = New System.Drawing.Point(280, 481)
    Me.llWhatIsCustomView.Name = "llWhatIsCustomView"
    Me.llWhatIsCustomView.Size = New System.Drawing.Size(166, 16)
    Me.llWhatIsCustomView.TabIndex = 161
    Me.llWhatIsCustomView.TabStop = True
    Me.llWhatIsCustomView.Text = "What is a custom view?"
    '
    'llWhatIs
    '
    Me.llWhatIs.AutoSize = True
    Me.llWhatIs.BackColor = System.Drawing.Color.Transparent
    Me.llWhatIs.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llWhatIs.ForeColor = System.Drawing.Color.RoyalBlue
    Me.llWhatIs.LinkColor = System.Drawing.Color.Blue
    Me.llWhatIs.Location = New System.Drawing.Point(76, 481)
    Me.llWhatIs.Name = "llWhatIs"
    Me.llWhatIs.Size = New System.Drawing.Size(169, 16)
    Me.llWhatIs.TabIndex = 160
    Me.llWhatIs.TabStop = True
    Me.llWhatIs.Text = "What is a custom table?"
    '
    'Label6
    '
    Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.ForeColor = System.Drawing.Color.Black
    Me.Label6.Location = New System.Drawing.Point(158, 239)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(356, 22)
    Me.Label6.TabIndex = 9
    Me.Label6.Text = "Creates a new blank custom table"
    '
    'uiBtnFirstBlank
    '
    Me.uiBtnFirstBlank.BackColor = System.Drawing.SystemColors.Control
    Me.uiBtnFirstBlank.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.uiBtnFirstBlank.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnFirstBlank.ForeColor = System.Drawing.Color.Black
    Me.uiBtnFirstBlank.Location = New System.Drawing.Point(74, 233)
    Me.uiBtnFirstBlank.Name = "uiBtnFirstBlank"
    Me.uiBtnFirstBlank.Size = New System.Drawing.Size(76, 28)
    Me.uiBtnFirstBlank.TabIndex = 1
    Me.uiBtnFirstBlank.Text = "Blank"
    Me.uiBtnFirstBlank.UseVisualStyleBackColor = False
    '
    'Label5
    '
    Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.Black
    Me.Label5.Location = New System.Drawing.Point(158, 190)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(392, 34)
    Me.Label5.TabIndex = 7
    Me.Label5.Text = "Creates a new pre-designed custom table, fields, layouts and math formulas based " & _
        "on a template"
    '
    'Label4
    '
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.Black
    Me.Label4.Location = New System.Drawing.Point(158, 279)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(392, 24)
    Me.Label4.TabIndex = 6
    Me.Label4.Text = "Creates a new pre-designed custom table"
    '
    'uiBtnFirstTemplate
    '
    Me.uiBtnFirstTemplate.BackColor = System.Drawing.SystemColors.Control
    Me.uiBtnFirstTemplate.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.uiBtnFirstTemplate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnFirstTemplate.ForeColor = System.Drawing.Color.Black
    Me.uiBtnFirstTemplate.Location = New System.Drawing.Point(74, 192)
    Me.uiBtnFirstTemplate.Name = "uiBtnFirstTemplate"
    Me.uiBtnFirstTemplate.Size = New System.Drawing.Size(76, 28)
    Me.uiBtnFirstTemplate.TabIndex = 0
    Me.uiBtnFirstTemplate.Text = "Project"
    Me.uiBtnFirstTemplate.UseVisualStyleBackColor = False
    '
    'uiBtnFirstTable
    '
    Me.uiBtnFirstTable.BackColor = System.Drawing.SystemColors.Control
    Me.uiBtnFirstTable.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.uiBtnFirstTable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnFirstTable.ForeColor = System.Drawing.Color.Black
    Me.uiBtnFirstTable.Location = New System.Drawing.Point(74, 273)
    Me.uiBtnFirstTable.Name = "uiBtnFirstTable"
    Me.uiBtnFirstTable.Size = New System.Drawing.Size(76, 28)
    Me.uiBtnFirstTable.TabIndex = 2
    Me.uiBtnFirstTable.Text = "Table"
    Me.uiBtnFirstTable.UseVisualStyleBackColor = False
    '
    'pnl3NoAccess
    '
    Me.pnl3NoAccess.BackColor = System.Drawing.Color.Transparent
    Me.pnl3NoAccess.Controls.Add(Me.Label10)
    Me.pnl3NoAccess.Controls.Add(Me.PictureBox1)
    Me.pnl3NoAccess.Controls.Add(Me.lblReason)
    Me.pnl3NoAccess.Controls.Add(Me.Label12)
    Me.pnl3NoAccess.Controls.Add(Me.LinkLabel2)
    Me.pnl3NoAccess.Controls.Add(Me.LinkLabel3)
    Me.pnl3NoAccess.Controls.Add(Me.Label17)
    Me.pnl3NoAccess.Controls.Add(Me.Label18)
    Me.pnl3NoAccess.Location = New System.Drawing.Point(38, 393)
    Me.pnl3NoAccess.Name = "pnl3NoAccess"
    Me.pnl3NoAccess.Size = New System.Drawing.Size(588, 530)
    Me.pnl3NoAccess.TabIndex = 166
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label10.ForeColor = System.Drawing.Color.DarkRed
    Me.Label10.Location = New System.Drawing.Point(158, 136)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(323, 20)
    Me.Label10.TabIndex = 165
    Me.Label10.Text = "Can not add custom tables at this time."
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(38, 133)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(87, 87)
    Me.PictureBox1.TabIndex = 164
    Me.PictureBox1.TabStop = False
    '
    'lblReason
    '
    Me.lblReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblReason.ForeColor = System.Drawing.Color.Black
    Me.lblReason.Location = New System.Drawing.Point(158, 160)
    Me.lblReason.Name = "lblReason"
    Me.lblReason.Size = New System.Drawing.Size(370, 82)
    Me.lblReason.TabIndex = 163
    Me.lblReason.Text = "Reason"
    '
    'Label12
    '
    Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label12.ForeColor = System.Drawing.Color.Black
    Me.Label12.Location = New System.Drawing.Point(7, 481)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(559, 22)
    Me.Label12.TabIndex = 162
    Me.Label12.Text = "Once a table has been created the options on the left side will be unlocked."
    '
    'LinkLabel2
    '
    Me.LinkLabel2.AutoSize = True
    Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
    Me.LinkLabel2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LinkLabel2.ForeColor = System.Drawing.Color.RoyalBlue
    Me.LinkLabel2.LinkColor = System.Drawing.Color.Blue
    Me.LinkLabel2.Location = New System.Drawing.Point(76, 434)
    Me.LinkLabel2.Name = "LinkLabel2"
    Me.LinkLabel2.Size = New System.Drawing.Size(166, 16)
    Me.LinkLabel2.TabIndex = 161
    Me.LinkLabel2.TabStop = True
    Me.LinkLabel2.Text = "What is a custom view?"
    '
    'LinkLabel3
    '
    Me.LinkLabel3.AutoSize = True
    Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
    Me.LinkLabel3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LinkLabel3.ForeColor = System.Drawing.Color.RoyalBlue
    Me.LinkLabel3.LinkColor = System.Drawing.Color.Blue
    Me.LinkLabel3.Location = New System.Drawing.Point(76, 403)
    Me.LinkLabel3.Name = "LinkLabel3"
    Me.LinkLabel3.Size = New System.Drawing.Size(169, 16)
    Me.LinkLabel3.TabIndex = 160
    Me.LinkLabel3.TabStop = True
    Me.LinkLabel3.Text = "What is a custom table?"
    '
    'Label17
    '
    Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label17.ForeColor = System.Drawing.Color.Black
    Me.Label17.Location = New System.Drawing.Point(14, 45)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(545, 58)
    Me.Label17.TabIndex = 2
    Me.Label17.Text = "The Gallanex Toolkit for ACT! allows users to create tables, design data entry form" & _
        "s, apply math formulas, run advanced queries, create word documents and PDFs, ex" & _
        "port to Excel, or generate reports. "
    '
    'Label18
    '
    Me.Label18.AutoSize = True
    Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Strikeout), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label18.ForeColor = System.Drawing.Color.DarkRed
    Me.Label18.Location = New System.Drawing.Point(14, 15)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(246, 20)
    Me.Label18.TabIndex = 0
    Me.Label18.Text = "Create your first custom table"
    '
    'pnl1FieldName
    '
    Me.pnl1FieldName.BackColor = System.Drawing.Color.Transparent
    Me.pnl1FieldName.Controls.Add(Me.chklstParentEntity)
    Me.pnl1FieldName.Controls.Add(Me.GridEX1)
    Me.pnl1FieldName.Controls.Add(Me.lblTop)
    Me.pnl1FieldName.Controls.Add(Me.uicboCustomTables)
    Me.pnl1FieldName.Controls.Add(Me.lblTopDescription)
    Me.pnl1FieldName.Controls.Add(Me.lblEntityDropDown)
    Me.pnl1FieldName.Controls.Add(Me.lblAttachedto)
    Me.pnl1FieldName.Location = New System.Drawing.Point(6, 22)
    Me.pnl1FieldName.Name = "pnl1FieldName"
    Me.pnl1FieldName.Size = New System.Drawing.Size(602, 596)
    Me.pnl1FieldName.TabIndex = 0
    '
    'chklstParentEntity
    '
    Me.chklstParentEntity.CheckOnClick = True
    Me.chklstParentEntity.FormattingEnabled = True
    Me.chklstParentEntity.Location = New System.Drawing.Point(207, 91)
    Me.chklstParentEntity.Name = "chklstParentEntity"
    Me.chklstParentEntity.Size = New System.Drawing.Size(130, 52)
    Me.chklstParentEntity.TabIndex = 1
    Me.chklstParentEntity.ThreeDCheckBoxes = True
    '
    'GridEX1
    '
    Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
    Me.GridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GridEX1.ColumnAutoResize = True
    GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
    Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
    Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.GridEX1.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
    Me.GridEX1.GroupByBoxVisible = False
    Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
    Me.GridEX1.Location = New System.Drawing.Point(27, 165)
    Me.GridEX1.Name = "GridEX1"
    Me.GridEX1.SettingsKey = "GridEX1"
    Me.GridEX1.Size = New System.Drawing.Size(553, 364)
    Me.GridEX1.TabIndex = 5
    '
    'lblTop
    '
    Me.lblTop.AutoSize = True
    Me.lblTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTop.ForeColor = System.Drawing.Color.DarkRed
    Me.lblTop.Location = New System.Drawing.Point(14, 15)
    Me.lblTop.Name = "lblTop"
    Me.lblTop.Size = New System.Drawing.Size(361, 20)
    Me.lblTop.TabIndex = 0
    Me.lblTop.Text = "Enter your new table name and click [SAVE]"
    '
    'uicboCustomTables
    '
    Me.uicboCustomTables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uicboCustomTables.BackColor = System.Drawing.Color.White
    Me.uicboCustomTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.uicboCustomTables.FormattingEnabled = True
    Me.uicboCustomTables.Location = New System.Drawing.Point(24, 91)
    Me.uicboCustomTables.Name = "uicboCustomTables"
    Me.uicboCustomTables.Size = New System.Drawing.Size(175, 21)
    Me.uicboCustomTables.TabIndex = 11
    '
    'lblTopDescription
    '
    Me.lblTopDescription.Location = New System.Drawing.Point(24, 40)
    Me.lblTopDescription.Name = "lblTopDescription"
    Me.lblTopDescription.Size = New System.Drawing.Size(476, 31)
    Me.lblTopDescription.TabIndex = 1
    Me.lblTopDescription.Text = "Please enter the new table name and click the [Save] button. Remember to select " & _
        "which entities {Contacts, Groups and/or Companies} to attached this table to."
    '
    'lblEntityDropDown
    '
    Me.lblEntityDropDown.AutoSize = True
    Me.lblEntityDropDown.ForeColor = System.Drawing.Color.Navy
    Me.lblEntityDropDown.Location = New System.Drawing.Point(24, 75)
    Me.lblEntityDropDown.Name = "lblEntityDropDown"
    Me.lblEntityDropDown.Size = New System.Drawing.Size(72, 13)
    Me.lblEntityDropDown.TabIndex = 2
    Me.lblEntityDropDown.Text = "Custom Table"
    '
    'lblAttachedto
    '
    Me.lblAttachedto.AutoSize = True
    Me.lblAttachedto.ForeColor = System.Drawing.Color.Navy
    Me.lblAttachedto.Location = New System.Drawing.Point(205, 76)
    Me.lblAttachedto.Name = "lblAttachedto"
    Me.lblAttachedto.Size = New System.Drawing.Size(64, 13)
    Me.lblAttachedto.TabIndex = 146
    Me.lblAttachedto.Text = "Attached to"
    '
    'PanelGallanex3
    '
    Me.PanelGallanex3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
    Me.PanelGallanex3.Controls.Add(Me.pnlCustomTable)
    Me.PanelGallanex3.Dock = System.Windows.Forms.DockStyle.Left
    Me.PanelGallanex3.ForeColor = System.Drawing.SystemColors.ControlDark
    Me.PanelGallanex3.Location = New System.Drawing.Point(0, 0)
    Me.PanelGallanex3.Name = "PanelGallanex3"
    Me.PanelGallanex3.Size = New System.Drawing.Size(162, 640)
    Me.PanelGallanex3.TabIndex = 16
    '
    'pnlCustomTable
    '
    Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
    Me.pnlCustomTable.CanvasColor = System.Drawing.Color.LightGray
    Me.pnlCustomTable.Controls.Add(Me.LinkLabel1)
    Me.pnlCustomTable.Controls.Add(Me.pnlTableWizards)
    Me.pnlCustomTable.Controls.Add(Me.pnlFieldOption)
    Me.pnlCustomTable.Controls.Add(Me.panelMathFormulas)
    Me.pnlCustomTable.Controls.Add(Me.pnlTableOption)
    Me.pnlCustomTable.Controls.Add(Me.panelLayouts)
    Me.pnlCustomTable.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnlCustomTable.Location = New System.Drawing.Point(0, 0)
    Me.pnlCustomTable.Name = "pnlCustomTable"
    Me.pnlCustomTable.Size = New System.Drawing.Size(162, 640)
    '
    '
    '
    Me.pnlCustomTable.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(234, Byte), Integer))
    Me.pnlCustomTable.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(116, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(194, Byte), Integer))
    Me.pnlCustomTable.Style.BackColorGradientAngle = 90
    Me.pnlCustomTable.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.pnlCustomTable.Style.BorderBottomWidth = 1
    Me.pnlCustomTable.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.pnlCustomTable.Style.BorderLeftWidth = 1
    Me.pnlCustomTable.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.pnlCustomTable.Style.BorderRightWidth = 1
    Me.pnlCustomTable.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.pnlCustomTable.Style.BorderTopWidth = 1
    Me.pnlCustomTable.Style.CornerDiameter = 4
    Me.pnlCustomTable.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
    Me.pnlCustomTable.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
    Me.pnlCustomTable.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
    Me.pnlCustomTable.TabIndex = 151
    '
    'LinkLabel1
    '
    Me.LinkLabel1.AutoSize = True
    Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
    Me.LinkLabel1.Enabled = False
    Me.LinkLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.LinkLabel1.LinkColor = System.Drawing.Color.Black
    Me.LinkLabel1.Location = New System.Drawing.Point(32, 622)
    Me.LinkLabel1.Name = "LinkLabel1"
    Me.LinkLabel1.Size = New System.Drawing.Size(100, 13)
    Me.LinkLabel1.TabIndex = 156
    Me.LinkLabel1.TabStop = True
    Me.LinkLabel1.Text = "Design formulas"
    Me.LinkLabel1.Visible = False
    '
    'pnlTableWizards
    '
    Me.pnlTableWizards.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pnlTableWizards.BackColor = System.Drawing.Color.White
    Me.pnlTableWizards.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.pnlTableWizards.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pnlTableWizards.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.pnlTableWizards.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.pnlTableWizards.Controls.Add(Me.llExportLayout)
    Me.pnlTableWizards.Controls.Add(Me.llImportLayout)
    Me.pnlTableWizards.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.pnlTableWizards.Location = New System.Drawing.Point(8, 526)
    Me.pnlTableWizards.Margin = New System.Windows.Forms.Padding(0)
    Me.pnlTableWizards.Name = "pnlTableWizards"
    Me.pnlTableWizards.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.pnlTableWizards.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.pnlTableWizards.PanelHotTrack = False
    Me.pnlTableWizards.PanelShowHelp = False
    Me.pnlTableWizards.PanelShowVideo = False
    Me.pnlTableWizards.PanelTitle = "Templates"
    Me.pnlTableWizards.PanelTooltip = "Use this button to open the help video"
    Me.pnlTableWizards.Size = New System.Drawing.Size(141, 96)
    Me.pnlTableWizards.TabIndex = 183
    '
    'llExportLayout
    '
    Me.llExportLayout.AutoSize = True
    Me.llExportLayout.BackColor = System.Drawing.Color.Transparent
    Me.llExportLayout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llExportLayout.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llExportLayout.LinkColor = System.Drawing.Color.Black
    Me.llExportLayout.Location = New System.Drawing.Point(17, 63)
    Me.llExportLayout.Name = "llExportLayout"
    Me.llExportLayout.Size = New System.Drawing.Size(100, 13)
    Me.llExportLayout.TabIndex = 162
    Me.llExportLayout.TabStop = True
    Me.llExportLayout.Text = "Create template"
    '
    'llImportLayout
    '
    Me.llImportLayout.AutoSize = True
    Me.llImportLayout.BackColor = System.Drawing.Color.Transparent
    Me.llImportLayout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llImportLayout.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llImportLayout.LinkColor = System.Drawing.Color.Black
    Me.llImportLayout.Location = New System.Drawing.Point(17, 40)
    Me.llImportLayout.Name = "llImportLayout"
    Me.llImportLayout.Size = New System.Drawing.Size(100, 13)
    Me.llImportLayout.TabIndex = 163
    Me.llImportLayout.TabStop = True
    Me.llImportLayout.Text = "Import template"
    '
    'pnlFieldOption
    '
    Me.pnlFieldOption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pnlFieldOption.BackColor = System.Drawing.Color.White
    Me.pnlFieldOption.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.pnlFieldOption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pnlFieldOption.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.pnlFieldOption.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.pnlFieldOption.Controls.Add(Me.llDeleteField)
    Me.pnlFieldOption.Controls.Add(Me.llFieldSecurity)
    Me.pnlFieldOption.Controls.Add(Me.llCreateNewField)
    Me.pnlFieldOption.Controls.Add(Me.llEditField)
    Me.pnlFieldOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.pnlFieldOption.Location = New System.Drawing.Point(8, 10)
    Me.pnlFieldOption.Margin = New System.Windows.Forms.Padding(0)
    Me.pnlFieldOption.Name = "pnlFieldOption"
    Me.pnlFieldOption.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.pnlFieldOption.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.pnlFieldOption.PanelHotTrack = False
    Me.pnlFieldOption.PanelShowHelp = False
    Me.pnlFieldOption.PanelShowVideo = False
    Me.pnlFieldOption.PanelTitle = "Fields"
    Me.pnlFieldOption.PanelTooltip = "Use this button to open the help video"
    Me.pnlFieldOption.Size = New System.Drawing.Size(141, 130)
    Me.pnlFieldOption.TabIndex = 179
    '
    'llDeleteField
    '
    Me.llDeleteField.AutoSize = True
    Me.llDeleteField.BackColor = System.Drawing.Color.Transparent
    Me.llDeleteField.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llDeleteField.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llDeleteField.LinkColor = System.Drawing.Color.Black
    Me.llDeleteField.Location = New System.Drawing.Point(16, 80)
    Me.llDeleteField.Name = "llDeleteField"
    Me.llDeleteField.Size = New System.Drawing.Size(72, 13)
    Me.llDeleteField.TabIndex = 12
    Me.llDeleteField.TabStop = True
    Me.llDeleteField.Text = "Delete field"
    '
    'llFieldSecurity
    '
    Me.llFieldSecurity.AutoSize = True
    Me.llFieldSecurity.BackColor = System.Drawing.Color.Transparent
    Me.llFieldSecurity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llFieldSecurity.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llFieldSecurity.LinkColor = System.Drawing.Color.Black
    Me.llFieldSecurity.Location = New System.Drawing.Point(17, 102)
    Me.llFieldSecurity.Name = "llFieldSecurity"
    Me.llFieldSecurity.Size = New System.Drawing.Size(84, 13)
    Me.llFieldSecurity.TabIndex = 13
    Me.llFieldSecurity.TabStop = True
    Me.llFieldSecurity.Text = "Field Security"
    '
    'llCreateNewField
    '
    Me.llCreateNewField.AutoSize = True
    Me.llCreateNewField.BackColor = System.Drawing.Color.Transparent
    Me.llCreateNewField.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llCreateNewField.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llCreateNewField.LinkColor = System.Drawing.Color.Black
    Me.llCreateNewField.Location = New System.Drawing.Point(16, 40)
    Me.llCreateNewField.Name = "llCreateNewField"
    Me.llCreateNewField.Size = New System.Drawing.Size(74, 13)
    Me.llCreateNewField.TabIndex = 10
    Me.llCreateNewField.TabStop = True
    Me.llCreateNewField.Text = "Create field"
    '
    'llEditField
    '
    Me.llEditField.AutoSize = True
    Me.llEditField.BackColor = System.Drawing.Color.Transparent
    Me.llEditField.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llEditField.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llEditField.LinkColor = System.Drawing.Color.Black
    Me.llEditField.Location = New System.Drawing.Point(16, 60)
    Me.llEditField.Name = "llEditField"
    Me.llEditField.Size = New System.Drawing.Size(56, 13)
    Me.llEditField.TabIndex = 11
    Me.llEditField.TabStop = True
    Me.llEditField.Text = "Edit field"
    '
    'panelMathFormulas
    '
    Me.panelMathFormulas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.panelMathFormulas.BackColor = System.Drawing.Color.White
    Me.panelMathFormulas.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.panelMathFormulas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.panelMathFormulas.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.panelMathFormulas.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.panelMathFormulas.Controls.Add(Me.lnkCopyTable)
    Me.panelMathFormulas.Controls.Add(Me.UpgradeParentChild)
    Me.panelMathFormulas.Controls.Add(Me.UpgradeCompetitor)
    Me.panelMathFormulas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panelMathFormulas.Location = New System.Drawing.Point(8, 411)
    Me.panelMathFormulas.Margin = New System.Windows.Forms.Padding(0)
    Me.panelMathFormulas.Name = "panelMathFormulas"
    Me.panelMathFormulas.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.panelMathFormulas.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.panelMathFormulas.PanelHotTrack = False
    Me.panelMathFormulas.PanelShowHelp = False
    Me.panelMathFormulas.PanelShowVideo = False
    Me.panelMathFormulas.PanelTitle = "Upgrade"
    Me.panelMathFormulas.PanelTooltip = "Use this button to open the help video"
    Me.panelMathFormulas.Size = New System.Drawing.Size(141, 100)
    Me.panelMathFormulas.TabIndex = 182
    '
    'lnkCopyTable
    '
    Me.lnkCopyTable.BackColor = System.Drawing.Color.Transparent
    Me.lnkCopyTable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lnkCopyTable.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.lnkCopyTable.LinkColor = System.Drawing.Color.Black
    Me.lnkCopyTable.Location = New System.Drawing.Point(11, 76)
    Me.lnkCopyTable.Name = "lnkCopyTable"
    Me.lnkCopyTable.Size = New System.Drawing.Size(112, 18)
    Me.lnkCopyTable.TabIndex = 159
    Me.lnkCopyTable.TabStop = True
    Me.lnkCopyTable.Text = "Duplicate Table "
    '
    'UpgradeParentChild
    '
    Me.UpgradeParentChild.AutoSize = True
    Me.UpgradeParentChild.BackColor = System.Drawing.Color.Transparent
    Me.UpgradeParentChild.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UpgradeParentChild.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.UpgradeParentChild.LinkColor = System.Drawing.Color.Black
    Me.UpgradeParentChild.Location = New System.Drawing.Point(10, 56)
    Me.UpgradeParentChild.Name = "UpgradeParentChild"
    Me.UpgradeParentChild.Size = New System.Drawing.Size(109, 13)
    Me.UpgradeParentChild.TabIndex = 158
    Me.UpgradeParentChild.TabStop = True
    Me.UpgradeParentChild.Text = "Parent-Child Data"
    '
    'UpgradeCompetitor
    '
    Me.UpgradeCompetitor.AutoSize = True
    Me.UpgradeCompetitor.BackColor = System.Drawing.Color.Transparent
    Me.UpgradeCompetitor.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UpgradeCompetitor.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.UpgradeCompetitor.LinkColor = System.Drawing.Color.Black
    Me.UpgradeCompetitor.Location = New System.Drawing.Point(12, 35)
    Me.UpgradeCompetitor.Name = "UpgradeCompetitor"
    Me.UpgradeCompetitor.Size = New System.Drawing.Size(102, 13)
    Me.UpgradeCompetitor.TabIndex = 157
    Me.UpgradeCompetitor.TabStop = True
    Me.UpgradeCompetitor.Text = "Competitor Data"
    '
    'pnlTableOption
    '
    Me.pnlTableOption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pnlTableOption.BackColor = System.Drawing.Color.White
    Me.pnlTableOption.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.pnlTableOption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pnlTableOption.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.pnlTableOption.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.pnlTableOption.Controls.Add(Me.llCreateNewTable)
    Me.pnlTableOption.Controls.Add(Me.llDeleteTable)
    Me.pnlTableOption.Controls.Add(Me.llTableImport)
    Me.pnlTableOption.Controls.Add(Me.llTableExport)
    Me.pnlTableOption.Controls.Add(Me.llInterfaceOptions)
    Me.pnlTableOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.pnlTableOption.Location = New System.Drawing.Point(8, 154)
    Me.pnlTableOption.Margin = New System.Windows.Forms.Padding(0)
    Me.pnlTableOption.Name = "pnlTableOption"
    Me.pnlTableOption.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.pnlTableOption.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.pnlTableOption.PanelHotTrack = False
    Me.pnlTableOption.PanelShowHelp = False
    Me.pnlTableOption.PanelShowVideo = False
    Me.pnlTableOption.PanelTitle = "Tables"
    Me.pnlTableOption.PanelTooltip = "Use this button to open the help video"
    Me.pnlTableOption.Size = New System.Drawing.Size(141, 155)
    Me.pnlTableOption.TabIndex = 180
    '
    'llCreateNewTable
    '
    Me.llCreateNewTable.AutoSize = True
    Me.llCreateNewTable.BackColor = System.Drawing.Color.Transparent
    Me.llCreateNewTable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llCreateNewTable.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llCreateNewTable.LinkColor = System.Drawing.Color.Black
    Me.llCreateNewTable.Location = New System.Drawing.Point(17, 39)
    Me.llCreateNewTable.Name = "llCreateNewTable"
    Me.llCreateNewTable.Size = New System.Drawing.Size(78, 13)
    Me.llCreateNewTable.TabIndex = 153
    Me.llCreateNewTable.TabStop = True
    Me.llCreateNewTable.Text = "Create table"
    '
    'llDeleteTable
    '
    Me.llDeleteTable.AutoSize = True
    Me.llDeleteTable.BackColor = System.Drawing.Color.Transparent
    Me.llDeleteTable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llDeleteTable.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llDeleteTable.LinkColor = System.Drawing.Color.Black
    Me.llDeleteTable.Location = New System.Drawing.Point(17, 106)
    Me.llDeleteTable.Name = "llDeleteTable"
    Me.llDeleteTable.Size = New System.Drawing.Size(76, 13)
    Me.llDeleteTable.TabIndex = 157
    Me.llDeleteTable.TabStop = True
    Me.llDeleteTable.Text = "Delete table"
    '
    'llTableImport
    '
    Me.llTableImport.AutoSize = True
    Me.llTableImport.BackColor = System.Drawing.Color.Transparent
    Me.llTableImport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llTableImport.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llTableImport.LinkColor = System.Drawing.Color.Black
    Me.llTableImport.Location = New System.Drawing.Point(17, 61)
    Me.llTableImport.Name = "llTableImport"
    Me.llTableImport.Size = New System.Drawing.Size(101, 13)
    Me.llTableImport.TabIndex = 158
    Me.llTableImport.TabStop = True
    Me.llTableImport.Text = "Import structure"
    '
    'llTableExport
    '
    Me.llTableExport.AutoSize = True
    Me.llTableExport.BackColor = System.Drawing.Color.Transparent
    Me.llTableExport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llTableExport.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llTableExport.LinkColor = System.Drawing.Color.Black
    Me.llTableExport.Location = New System.Drawing.Point(17, 83)
    Me.llTableExport.Name = "llTableExport"
    Me.llTableExport.Size = New System.Drawing.Size(99, 13)
    Me.llTableExport.TabIndex = 159
    Me.llTableExport.TabStop = True
    Me.llTableExport.Text = "Export structure"
    '
    'llInterfaceOptions
    '
    Me.llInterfaceOptions.BackColor = System.Drawing.Color.Transparent
    Me.llInterfaceOptions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llInterfaceOptions.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.llInterfaceOptions.LinkColor = System.Drawing.Color.Black
    Me.llInterfaceOptions.Location = New System.Drawing.Point(17, 128)
    Me.llInterfaceOptions.Name = "llInterfaceOptions"
    Me.llInterfaceOptions.Size = New System.Drawing.Size(106, 15)
    Me.llInterfaceOptions.TabIndex = 161
    Me.llInterfaceOptions.TabStop = True
    Me.llInterfaceOptions.Text = "Table options"
    Me.llInterfaceOptions.Visible = False
    '
    'panelLayouts
    '
    Me.panelLayouts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.panelLayouts.BackColor = System.Drawing.Color.White
    Me.panelLayouts.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.panelLayouts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.panelLayouts.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.panelLayouts.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.panelLayouts.Controls.Add(Me.LinkLabel5)
    Me.panelLayouts.Controls.Add(Me.LinkLabel4)
    Me.panelLayouts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.panelLayouts.Location = New System.Drawing.Point(8, 317)
    Me.panelLayouts.Margin = New System.Windows.Forms.Padding(0)
    Me.panelLayouts.Name = "panelLayouts"
    Me.panelLayouts.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.panelLayouts.PanelHelpURL = "http://vendor.example/help.aspx"
    Me.panelLayouts.PanelHotTrack = False
    Me.panelLayouts.PanelShowHelp = False
    Me.panelLayouts.PanelShowVideo = False
    Me.panelLayouts.PanelTitle = "Layouts"
    Me.panelLayouts.PanelTooltip = "Use this button to open the help video"
    Me.panelLayouts.Size = New System.Drawing.Size(141, 84)
    Me.panelLayouts.TabIndex = 181
    '
    'LinkLabel5
    '
    Me.LinkLabel5.AutoSize = True
    Me.LinkLabel5.BackColor = System.Drawing.Color.Transparent
    Me.LinkLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LinkLabel5.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.LinkLabel5.LinkColor = System.Drawing.Color.Black
    Me.LinkLabel5.Location = New System.Drawing.Point(16, 58)
    Me.LinkLabel5.Name = "LinkLabel5"
    Me.LinkLabel5.Size = New System.Drawing.Size(85, 13)
    Me.LinkLabel5.TabIndex = 162
    Me.LinkLabel5.TabStop = True
    Me.LinkLabel5.Text = "Create layout"
    '
    'LinkLabel4
    '
    Me.LinkLabel4.AutoSize = True
    Me.LinkLabel4.BackColor = System.Drawing.Color.Transparent
    Me.LinkLabel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LinkLabel4.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    Me.LinkLabel4.LinkColor = System.Drawing.Color.Black
    Me.LinkLabel4.Location = New System.Drawing.Point(16, 38)
    Me.LinkLabel4.Name = "LinkLabel4"
    Me.LinkLabel4.Size = New System.Drawing.Size(76, 13)
    Me.LinkLabel4.TabIndex = 156
    Me.LinkLabel4.TabStop = True
    Me.LinkLabel4.Text = "Open layout"
    '
    'mnuCustomizeColumns1
    '
    Me.mnuCustomizeColumns1.Key = "mnuCustomizeColumns"
    Me.mnuCustomizeColumns1.Name = "mnuCustomizeColumns1"
    '
    'mnuPrint1
    '
    Me.mnuPrint1.Key = "mnuPrint"
    Me.mnuPrint1.Name = "mnuPrint1"
    '
    'Separator1
    '
    Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
    Me.Separator1.Key = "Separator"
    Me.Separator1.Name = "Separator1"
    '
    'mnuFieldNew1
    '
    Me.mnuFieldNew1.Key = "mnuFieldNew"
    Me.mnuFieldNew1.Name = "mnuFieldNew1"
    '
    'mnuFieldEdit1
    '
    Me.mnuFieldEdit1.Key = "mnuFieldEdit"
    Me.mnuFieldEdit1.Name = "mnuFieldEdit1"
    '
    'mnuFieldDelete1
    '
    Me.mnuFieldDelete1.Key = "mnuFieldDelete"
    Me.mnuFieldDelete1.Name = "mnuFieldDelete1"
    '
    'mnuFieldSecurity1
    '
    Me.mnuFieldSecurity1.Key = "mnuFieldSecurity"
    Me.mnuFieldSecurity1.Name = "mnuFieldSecurity1"
    '
    'PanelGallanex2
    '
    Me.PanelGallanex2.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.PanelGallanex2.Dock = System.Windows.Forms.DockStyle.Top
    Me.PanelGallanex2.Location = New System.Drawing.Point(0, 0)
    Me.PanelGallanex2.Name = "PanelGallanex2"
    Me.PanelGallanex2.Size = New System.Drawing.Size(764, 25)
    Me.PanelGallanex2.TabIndex = 9
    '
    'frmEntityDefine
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(764, 665)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.PanelGallanex2)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmEntityDefine"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Define Fields and Tables"
    Me.Panel1.ResumeLayout(False)
    Me.PanelGallanex4.ResumeLayout(False)
    Me.PanelGallanex1.ResumeLayout(False)
    Me.PanelGallanex1.PerformLayout()
    Me.Panel3.ResumeLayout(False)
    Me.pnl2Welcome.ResumeLayout(False)
    Me.pnl2Welcome.PerformLayout()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnl3NoAccess.ResumeLayout(False)
    Me.pnl3NoAccess.PerformLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnl1FieldName.ResumeLayout(False)
    Me.pnl1FieldName.PerformLayout()
    CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelGallanex3.ResumeLayout(False)
    Me.pnlCustomTable.ResumeLayout(False)
    Me.pnlCustomTable.PerformLayout()
    Me.pnlTableWizards.ResumeLayout(False)
    Me.pnlTableWizards.PerformLayout()
    Me.pnlFieldOption.ResumeLayout(False)
    Me.pnlFieldOption.PerformLayout()
    Me.panelMathFormulas.ResumeLayout(False)
    Me.panelMathFormulas.PerformLayout()
    Me.pnlTableOption.ResumeLayout(False)
    Me.pnlTableOption.PerformLayout()
    Me.panelLayouts.ResumeLayout(False)
    Me.panelLayouts.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents PanelGallanex4 As System.Windows.Forms.Panel
  Friend WithEvents PanelGallanex1 As System.Windows.Forms.Panel
  Friend WithEvents uiBtnClose As System.Windows.Forms.Button
  Friend WithEvents Panel3 As System.Windows.Forms.Panel
  Friend WithEvents pnl1FieldName As System.Windows.Forms.Panel
  Friend WithEvents lblTop As System.Windows.Forms.Label
  Friend WithEvents uicboCustomTables As System.Windows.Forms.ComboBox
  Friend WithEvents lblTopDescription As System.Windows.Forms.Label
  Friend WithEvents lblEntityDropDown As System.Windows.Forms.Label
  Friend WithEvents PanelGallanex3 As System.Windows.Forms.Panel
  Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
  Friend WithEvents llCreateNewField As System.Windows.Forms.LinkLabel
  Friend WithEvents llFieldSecurity As System.Windows.Forms.LinkLabel
  Friend WithEvents llDeleteField As System.Windows.Forms.LinkLabel
  Friend WithEvents llEditField As System.Windows.Forms.LinkLabel
  Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
  Friend WithEvents mnuCustomizeColumns1 As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents mnuPrint1 As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents mnuFieldNew1 As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents mnuFieldEdit1 As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents mnuFieldDelete1 As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents mnuFieldSecurity1 As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
  Friend WithEvents llDeleteTable As System.Windows.Forms.LinkLabel
  Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
  Friend WithEvents llCreateNewTable As System.Windows.Forms.LinkLabel
  Friend WithEvents llInterfaceOptions As System.Windows.Forms.LinkLabel
  Friend WithEvents llTableExport As System.Windows.Forms.LinkLabel
  Friend WithEvents llTableImport As System.Windows.Forms.LinkLabel
  Friend WithEvents llImportLayout As System.Windows.Forms.LinkLabel
  Friend WithEvents llExportLayout As System.Windows.Forms.LinkLabel
  Friend WithEvents pnl2Welcome As System.Windows.Forms.Panel
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents uiBtnFirstTemplate As System.Windows.Forms.Button
  Friend WithEvents uiBtnFirstTable As System.Windows.Forms.Button
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents llWhatIs As System.Windows.Forms.LinkLabel
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents uiBtnFirstBlank As System.Windows.Forms.Button
  Friend WithEvents llWhatIsCustomView As System.Windows.Forms.LinkLabel
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents uiBtnFirstImport As System.Windows.Forms.Button
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents PanelGallanex2 As System.Windows.Forms.Panel
  Friend WithEvents pnl3NoAccess As System.Windows.Forms.Panel
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents lblReason As System.Windows.Forms.Label
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
  Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
  Friend WithEvents Label17 As System.Windows.Forms.Label
  Friend WithEvents Label18 As System.Windows.Forms.Label
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
  Friend WithEvents pnlTableWizards As usrPanelUrlGallanex
  Friend WithEvents pnlFieldOption As usrPanelUrlGallanex
  Friend WithEvents panelMathFormulas As usrPanelUrlGallanex
  Friend WithEvents pnlTableOption As usrPanelUrlGallanex
  Friend WithEvents panelLayouts As usrPanelUrlGallanex
  Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
  Friend WithEvents chklstParentEntity As System.Windows.Forms.CheckedListBox
  Friend WithEvents lblAttachedto As System.Windows.Forms.Label
  Friend WithEvents UpgradeCompetitor As System.Windows.Forms.LinkLabel
  Friend WithEvents UpgradeParentChild As System.Windows.Forms.LinkLabel
  Friend WithEvents chkShowSystemFields As System.Windows.Forms.CheckBox
  Friend WithEvents lnkCopyTable As System.Windows.Forms.LinkLabel
End Class
