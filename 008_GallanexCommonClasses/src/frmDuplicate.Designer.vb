<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDuplicate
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
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDuplicate))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.uiBtnSave = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboOpportunities = New System.Windows.Forms.ComboBox
        Me.cboCompanies = New System.Windows.Forms.ComboBox
        Me.cboGroup = New System.Windows.Forms.ComboBox
        Me.cboContacts = New System.Windows.Forms.ComboBox
        Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.uiBtnSelectNone = New System.Windows.Forms.Button
        Me.uiBtnSelectAll = New System.Windows.Forms.Button
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.chklstCustomTable = New System.Windows.Forms.CheckedListBox
        Me.Panel1.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnSave)
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 469)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(586, 60)
        Me.Panel1.TabIndex = 182
        '
        'uiBtnSave
        '
        Me.uiBtnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSave.Location = New System.Drawing.Point(20, 18)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnSave.TabIndex = 2
        Me.uiBtnSave.Text = "Save Pattern"
        Me.uiBtnSave.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(361, 18)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 1
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(471, 18)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 0
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label4)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label3)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cboOpportunities)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cboCompanies)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cboGroup)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cboContacts)
        Me.UsrPanelUrlGallanex2.Dock = System.Windows.Forms.DockStyle.Top
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Attach parent records options"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(586, 94)
        Me.UsrPanelUrlGallanex2.TabIndex = 183
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(433, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 15)
        Me.Label4.TabIndex = 194
        Me.Label4.Text = "Opportunities"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(287, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 15)
        Me.Label3.TabIndex = 193
        Me.Label3.Text = "Companies"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(150, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 15)
        Me.Label2.TabIndex = 192
        Me.Label2.Text = "Groups"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.TabIndex = 191
        Me.Label1.Text = "Contacts"
        '
        'cboOpportunities
        '
        Me.cboOpportunities.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOpportunities.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboOpportunities.FormattingEnabled = True
        Me.cboOpportunities.Items.AddRange(New Object() {"Same opportunity(ies)", "No opportunities", "Let me select"})
        Me.cboOpportunities.Location = New System.Drawing.Point(432, 54)
        Me.cboOpportunities.Name = "cboOpportunities"
        Me.cboOpportunities.Size = New System.Drawing.Size(138, 23)
        Me.cboOpportunities.TabIndex = 190
        '
        'cboCompanies
        '
        Me.cboCompanies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompanies.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboCompanies.FormattingEnabled = True
        Me.cboCompanies.Items.AddRange(New Object() {"Same company(ies)", "No companies", "Let me select"})
        Me.cboCompanies.Location = New System.Drawing.Point(286, 54)
        Me.cboCompanies.Name = "cboCompanies"
        Me.cboCompanies.Size = New System.Drawing.Size(140, 23)
        Me.cboCompanies.TabIndex = 189
        '
        'cboGroup
        '
        Me.cboGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboGroup.FormattingEnabled = True
        Me.cboGroup.Items.AddRange(New Object() {"Same group(s)", "No groups", "Let me select"})
        Me.cboGroup.Location = New System.Drawing.Point(149, 54)
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.Size = New System.Drawing.Size(132, 23)
        Me.cboGroup.TabIndex = 188
        '
        'cboContacts
        '
        Me.cboContacts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContacts.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboContacts.FormattingEnabled = True
        Me.cboContacts.Items.AddRange(New Object() {"Same contact(s) ", "No contacts", "Let me select"})
        Me.cboContacts.Location = New System.Drawing.Point(17, 54)
        Me.cboContacts.Name = "cboContacts"
        Me.cboContacts.Size = New System.Drawing.Size(127, 23)
        Me.cboContacts.TabIndex = 187
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.uiBtnSelectNone)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.uiBtnSelectAll)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.GridEX1)
        Me.UsrPanelUrlGallanex3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(0, 94)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "Duplicate these fields from the selected record"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(586, 230)
        Me.UsrPanelUrlGallanex3.TabIndex = 183
        '
        'uiBtnSelectNone
        '
        Me.uiBtnSelectNone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSelectNone.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSelectNone.Location = New System.Drawing.Point(122, 195)
        Me.uiBtnSelectNone.Name = "uiBtnSelectNone"
        Me.uiBtnSelectNone.Size = New System.Drawing.Size(100, 25)
        Me.uiBtnSelectNone.TabIndex = 7
        Me.uiBtnSelectNone.Text = "Select None"
        Me.uiBtnSelectNone.UseVisualStyleBackColor = True
        '
        'uiBtnSelectAll
        '
        Me.uiBtnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSelectAll.Location = New System.Drawing.Point(16, 195)
        Me.uiBtnSelectAll.Name = "uiBtnSelectAll"
        Me.uiBtnSelectAll.Size = New System.Drawing.Size(100, 25)
        Me.uiBtnSelectAll.TabIndex = 3
        Me.uiBtnSelectAll.Text = "Select All"
        Me.uiBtnSelectAll.UseVisualStyleBackColor = True
        '
        'GridEX1
        '
        Me.GridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX1.ColumnAutoResize = True
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX1.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.Location = New System.Drawing.Point(16, 41)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.SettingsKey = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(555, 146)
        Me.GridEX1.TabIndex = 6
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.chklstCustomTable)
        Me.UsrPanelUrlGallanex1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(0, 324)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Duplicate records in these children tables"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(586, 145)
        Me.UsrPanelUrlGallanex1.TabIndex = 182
        '
        'chklstCustomTable
        '
        Me.chklstCustomTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chklstCustomTable.FormattingEnabled = True
        Me.chklstCustomTable.Location = New System.Drawing.Point(18, 43)
        Me.chklstCustomTable.Name = "chklstCustomTable"
        Me.chklstCustomTable.Size = New System.Drawing.Size(553, 84)
        Me.chklstCustomTable.TabIndex = 117
        '
        'frmDuplicate
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(586, 529)
        Me.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDuplicate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Duplicate"
        Me.Panel1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents chklstCustomTable As System.Windows.Forms.CheckedListBox
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents uiBtnSave As System.Windows.Forms.Button
    Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents uiBtnSelectNone As System.Windows.Forms.Button
    Friend WithEvents uiBtnSelectAll As System.Windows.Forms.Button
    Friend WithEvents cboContacts As System.Windows.Forms.ComboBox
    Friend WithEvents cboOpportunities As System.Windows.Forms.ComboBox
    Friend WithEvents cboCompanies As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label


End Class
