<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDashboardDesignerMultiPanel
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDashboardDesignerMultiPanel))
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.lstCustomTables = New System.Windows.Forms.ListBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiBttnDesign6 = New System.Windows.Forms.Button()
        Me.uiBttnDesign5 = New System.Windows.Forms.Button()
        Me.uiBttnDesign4 = New System.Windows.Forms.Button()
        Me.uiBttnDesign3 = New System.Windows.Forms.Button()
        Me.uiBttnDesign2 = New System.Windows.Forms.Button()
        Me.cbo1 = New System.Windows.Forms.ComboBox()
        Me.cbo2 = New System.Windows.Forms.ComboBox()
        Me.cbo5 = New System.Windows.Forms.ComboBox()
        Me.pnl5 = New System.Windows.Forms.Panel()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.cbo6 = New System.Windows.Forms.ComboBox()
        Me.cbo4 = New System.Windows.Forms.ComboBox()
        Me.cbo3 = New System.Windows.Forms.ComboBox()
        Me.pnl4 = New System.Windows.Forms.Panel()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.pnl6 = New System.Windows.Forms.Panel()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.pnl3 = New System.Windows.Forms.Panel()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.pnl5.SuspendLayout()
        Me.pnl4.SuspendLayout()
        Me.pnl6.SuspendLayout()
        Me.pnl3.SuspendLayout()
        Me.pnl2.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.Color.White
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBtnOK.ImageIndex = 1
        Me.uiBtnOK.Location = New System.Drawing.Point(599, 14)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 35)
        Me.uiBtnOK.TabIndex = 165
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'lstCustomTables
        '
        Me.lstCustomTables.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lstCustomTables.FormattingEnabled = True
        Me.lstCustomTables.ItemHeight = 16
        Me.lstCustomTables.Location = New System.Drawing.Point(12, 12)
        Me.lstCustomTables.Name = "lstCustomTables"
        Me.lstCustomTables.Size = New System.Drawing.Size(325, 500)
        Me.lstCustomTables.TabIndex = 167
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "chart")
        Me.ImageList1.Images.SetKeyName(1, "listview")
        Me.ImageList1.Images.SetKeyName(2, "pivot")
        Me.ImageList1.Images.SetKeyName(3, "Blank")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 533)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(838, 61)
        Me.Panel1.TabIndex = 180
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.Color.White
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBtnCancel.ImageIndex = 1
        Me.uiBtnCancel.Location = New System.Drawing.Point(716, 14)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 35)
        Me.uiBtnCancel.TabIndex = 169
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(332, 16)
        Me.Label4.TabIndex = 168
        Me.Label4.Text = "All panels will be driven from the data source in Panel 1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(285, 16)
        Me.Label3.TabIndex = 167
        Me.Label3.Text = "Select a custom table to use on this dashboard"
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBttnDesign6)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBttnDesign5)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBttnDesign4)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBttnDesign3)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBttnDesign2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cbo1)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cbo2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cbo5)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.pnl5)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cbo6)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cbo4)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cbo3)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.pnl4)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.pnl6)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.pnl3)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.pnl2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.pnl1)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Panel4)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Panel2)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(361, 5)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelHotTrack = False
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Panels Options"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(464, 499)
        Me.UsrPanelUrlGallanex2.TabIndex = 171
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 151)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 15)
        Me.Label1.TabIndex = 174
        Me.Label1.Text = "[ Master ]"
        '
        'uiBttnDesign6
        '
        Me.uiBttnDesign6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBttnDesign6.BackColor = System.Drawing.Color.White
        Me.uiBttnDesign6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBttnDesign6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBttnDesign6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBttnDesign6.ImageIndex = 1
        Me.uiBttnDesign6.Location = New System.Drawing.Point(244, 465)
        Me.uiBttnDesign6.Name = "uiBttnDesign6"
        Me.uiBttnDesign6.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBttnDesign6.Size = New System.Drawing.Size(86, 24)
        Me.uiBttnDesign6.TabIndex = 173
        Me.uiBttnDesign6.Text = "Design SQL"
        Me.uiBttnDesign6.UseVisualStyleBackColor = True
        '
        'uiBttnDesign5
        '
        Me.uiBttnDesign5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBttnDesign5.BackColor = System.Drawing.Color.White
        Me.uiBttnDesign5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBttnDesign5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBttnDesign5.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBttnDesign5.ImageIndex = 1
        Me.uiBttnDesign5.Location = New System.Drawing.Point(10, 465)
        Me.uiBttnDesign5.Name = "uiBttnDesign5"
        Me.uiBttnDesign5.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBttnDesign5.Size = New System.Drawing.Size(86, 24)
        Me.uiBttnDesign5.TabIndex = 172
        Me.uiBttnDesign5.Text = "Design SQL"
        Me.uiBttnDesign5.UseVisualStyleBackColor = True
        '
        'uiBttnDesign4
        '
        Me.uiBttnDesign4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBttnDesign4.BackColor = System.Drawing.Color.White
        Me.uiBttnDesign4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBttnDesign4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBttnDesign4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBttnDesign4.ImageIndex = 1
        Me.uiBttnDesign4.Location = New System.Drawing.Point(244, 304)
        Me.uiBttnDesign4.Name = "uiBttnDesign4"
        Me.uiBttnDesign4.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBttnDesign4.Size = New System.Drawing.Size(86, 24)
        Me.uiBttnDesign4.TabIndex = 171
        Me.uiBttnDesign4.Text = "Design SQL"
        Me.uiBttnDesign4.UseVisualStyleBackColor = True
        '
        'uiBttnDesign3
        '
        Me.uiBttnDesign3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBttnDesign3.BackColor = System.Drawing.Color.White
        Me.uiBttnDesign3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBttnDesign3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBttnDesign3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBttnDesign3.ImageIndex = 1
        Me.uiBttnDesign3.Location = New System.Drawing.Point(10, 305)
        Me.uiBttnDesign3.Name = "uiBttnDesign3"
        Me.uiBttnDesign3.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBttnDesign3.Size = New System.Drawing.Size(86, 24)
        Me.uiBttnDesign3.TabIndex = 170
        Me.uiBttnDesign3.Text = "Design SQL"
        Me.uiBttnDesign3.UseVisualStyleBackColor = True
        '
        'uiBttnDesign2
        '
        Me.uiBttnDesign2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBttnDesign2.BackColor = System.Drawing.Color.White
        Me.uiBttnDesign2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBttnDesign2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBttnDesign2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBttnDesign2.ImageIndex = 1
        Me.uiBttnDesign2.Location = New System.Drawing.Point(243, 149)
        Me.uiBttnDesign2.Name = "uiBttnDesign2"
        Me.uiBttnDesign2.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBttnDesign2.Size = New System.Drawing.Size(86, 24)
        Me.uiBttnDesign2.TabIndex = 169
        Me.uiBttnDesign2.Text = "Design SQL"
        Me.uiBttnDesign2.UseVisualStyleBackColor = True
        '
        'cbo1
        '
        Me.cbo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo1.FormattingEnabled = True
        Me.cbo1.Location = New System.Drawing.Point(104, 149)
        Me.cbo1.Name = "cbo1"
        Me.cbo1.Size = New System.Drawing.Size(122, 23)
        Me.cbo1.TabIndex = 61
        '
        'cbo2
        '
        Me.cbo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo2.FormattingEnabled = True
        Me.cbo2.Location = New System.Drawing.Point(337, 149)
        Me.cbo2.Name = "cbo2"
        Me.cbo2.Size = New System.Drawing.Size(122, 23)
        Me.cbo2.TabIndex = 61
        '
        'cbo5
        '
        Me.cbo5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo5.FormattingEnabled = True
        Me.cbo5.Location = New System.Drawing.Point(104, 466)
        Me.cbo5.Name = "cbo5"
        Me.cbo5.Size = New System.Drawing.Size(122, 23)
        Me.cbo5.TabIndex = 65
        '
        'pnl5
        '
        Me.pnl5.Controls.Add(Me.lbl5)
        Me.pnl5.Location = New System.Drawing.Point(3, 346)
        Me.pnl5.Name = "pnl5"
        Me.pnl5.Size = New System.Drawing.Size(226, 114)
        Me.pnl5.TabIndex = 66
        '
        'lbl5
        '
        Me.lbl5.ImageKey = "(none)"
        Me.lbl5.ImageList = Me.ImageList1
        Me.lbl5.Location = New System.Drawing.Point(3, 2)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(220, 110)
        Me.lbl5.TabIndex = 2
        Me.lbl5.UseCompatibleTextRendering = True
        '
        'cbo6
        '
        Me.cbo6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo6.FormattingEnabled = True
        Me.cbo6.Location = New System.Drawing.Point(337, 466)
        Me.cbo6.Name = "cbo6"
        Me.cbo6.Size = New System.Drawing.Size(122, 23)
        Me.cbo6.TabIndex = 61
        '
        'cbo4
        '
        Me.cbo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo4.FormattingEnabled = True
        Me.cbo4.Location = New System.Drawing.Point(337, 305)
        Me.cbo4.Name = "cbo4"
        Me.cbo4.Size = New System.Drawing.Size(122, 23)
        Me.cbo4.TabIndex = 61
        '
        'cbo3
        '
        Me.cbo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo3.FormattingEnabled = True
        Me.cbo3.Location = New System.Drawing.Point(104, 305)
        Me.cbo3.Name = "cbo3"
        Me.cbo3.Size = New System.Drawing.Size(122, 23)
        Me.cbo3.TabIndex = 61
        '
        'pnl4
        '
        Me.pnl4.Controls.Add(Me.lbl4)
        Me.pnl4.Location = New System.Drawing.Point(235, 185)
        Me.pnl4.Name = "pnl4"
        Me.pnl4.Size = New System.Drawing.Size(226, 114)
        Me.pnl4.TabIndex = 63
        '
        'lbl4
        '
        Me.lbl4.ImageKey = "(none)"
        Me.lbl4.ImageList = Me.ImageList1
        Me.lbl4.Location = New System.Drawing.Point(3, 2)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(220, 110)
        Me.lbl4.TabIndex = 2
        Me.lbl4.UseCompatibleTextRendering = True
        '
        'pnl6
        '
        Me.pnl6.Controls.Add(Me.lbl6)
        Me.pnl6.Location = New System.Drawing.Point(235, 346)
        Me.pnl6.Name = "pnl6"
        Me.pnl6.Size = New System.Drawing.Size(226, 114)
        Me.pnl6.TabIndex = 63
        '
        'lbl6
        '
        Me.lbl6.ImageKey = "(none)"
        Me.lbl6.ImageList = Me.ImageList1
        Me.lbl6.Location = New System.Drawing.Point(3, 2)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(220, 110)
        Me.lbl6.TabIndex = 2
        Me.lbl6.UseCompatibleTextRendering = True
        '
        'pnl3
        '
        Me.pnl3.Controls.Add(Me.lbl3)
        Me.pnl3.Location = New System.Drawing.Point(3, 185)
        Me.pnl3.Name = "pnl3"
        Me.pnl3.Size = New System.Drawing.Size(226, 114)
        Me.pnl3.TabIndex = 64
        '
        'lbl3
        '
        Me.lbl3.ImageKey = "(none)"
        Me.lbl3.ImageList = Me.ImageList1
        Me.lbl3.Location = New System.Drawing.Point(3, 2)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(220, 110)
        Me.lbl3.TabIndex = 2
        Me.lbl3.UseCompatibleTextRendering = True
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.lbl2)
        Me.pnl2.Location = New System.Drawing.Point(235, 30)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(226, 114)
        Me.pnl2.TabIndex = 63
        '
        'lbl2
        '
        Me.lbl2.ImageKey = "(none)"
        Me.lbl2.ImageList = Me.ImageList1
        Me.lbl2.Location = New System.Drawing.Point(0, 0)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(220, 110)
        Me.lbl2.TabIndex = 1
        Me.lbl2.UseCompatibleTextRendering = True
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.lbl1)
        Me.pnl1.Location = New System.Drawing.Point(3, 30)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(226, 114)
        Me.pnl1.TabIndex = 62
        '
        'lbl1
        '
        Me.lbl1.ImageKey = "chart"
        Me.lbl1.ImageList = Me.ImageList1
        Me.lbl1.Location = New System.Drawing.Point(0, 0)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(220, 110)
        Me.lbl1.TabIndex = 0
        Me.lbl1.UseCompatibleTextRendering = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel4.Location = New System.Drawing.Point(230, 28)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(3, 493)
        Me.Panel4.TabIndex = 27
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel2.Location = New System.Drawing.Point(0, 176)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(459, 3)
        Me.Panel2.TabIndex = 25
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel3.Location = New System.Drawing.Point(361, 342)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(459, 3)
        Me.Panel3.TabIndex = 26
        '
        'frmDashboardDesignerMultiPanel
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(838, 594)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lstCustomTables)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDashboardDesignerMultiPanel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Custom Table"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.pnl5.ResumeLayout(False)
        Me.pnl4.ResumeLayout(False)
        Me.pnl6.ResumeLayout(False)
        Me.pnl3.ResumeLayout(False)
        Me.pnl2.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents lstCustomTables As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbo1 As System.Windows.Forms.ComboBox
    Friend WithEvents pnl6 As System.Windows.Forms.Panel
    Friend WithEvents cbo6 As System.Windows.Forms.ComboBox
    Friend WithEvents pnl4 As System.Windows.Forms.Panel
    Friend WithEvents cbo4 As System.Windows.Forms.ComboBox
    Friend WithEvents pnl3 As System.Windows.Forms.Panel
    Friend WithEvents cbo3 As System.Windows.Forms.ComboBox
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents cbo2 As System.Windows.Forms.ComboBox
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents cbo5 As System.Windows.Forms.ComboBox
    Friend WithEvents pnl5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents uiBttnDesign2 As System.Windows.Forms.Button
    Friend WithEvents uiBttnDesign6 As System.Windows.Forms.Button
    Friend WithEvents uiBttnDesign5 As System.Windows.Forms.Button
    Friend WithEvents uiBttnDesign4 As System.Windows.Forms.Button
    Friend WithEvents uiBttnDesign3 As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
