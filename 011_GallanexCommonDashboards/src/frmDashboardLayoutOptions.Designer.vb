<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDashboardLayoutOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDashboardLayoutOptions))
        Me.chkShowFooter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowheader = New DevExpress.XtraEditors.CheckEdit()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.cboSecurityView = New System.Windows.Forms.ComboBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.cboSecurityDesign = New System.Windows.Forms.ComboBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cboSecurityEdit = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkBorderChart = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBorderDashboard = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.radOpportunity = New System.Windows.Forms.RadioButton()
        Me.radGroup = New System.Windows.Forms.RadioButton()
        Me.radCompany = New System.Windows.Forms.RadioButton()
        Me.chkPullTopLevelEntity = New DevExpress.XtraEditors.CheckEdit()
        Me.radContact = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboFilterBarPlacement = New System.Windows.Forms.ComboBox()
        Me.pnlColorRuleName = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        CType(Me.chkShowFooter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowheader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.chkBorderChart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBorderDashboard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.chkPullTopLevelEntity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pnlColorRuleName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlColorRuleName.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkShowFooter
        '
        Me.chkShowFooter.Location = New System.Drawing.Point(31, 107)
        Me.chkShowFooter.Name = "chkShowFooter"
        Me.chkShowFooter.Properties.Caption = "Dashboard Footer"
        Me.chkShowFooter.Size = New System.Drawing.Size(125, 19)
        Me.chkShowFooter.TabIndex = 85
        '
        'chkShowheader
        '
        Me.chkShowheader.Location = New System.Drawing.Point(31, 82)
        Me.chkShowheader.Name = "chkShowheader"
        Me.chkShowheader.Properties.Caption = "Dashboard Header"
        Me.chkShowheader.Size = New System.Drawing.Size(131, 19)
        Me.chkShowheader.TabIndex = 84
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.cboSecurityView)
        Me.Panel8.Location = New System.Drawing.Point(18, 112)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(170, 25)
        Me.Panel8.TabIndex = 81
        '
        'cboSecurityView
        '
        Me.cboSecurityView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboSecurityView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecurityView.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboSecurityView.FormattingEnabled = True
        Me.cboSecurityView.Location = New System.Drawing.Point(0, 0)
        Me.cboSecurityView.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSecurityView.Name = "cboSecurityView"
        Me.cboSecurityView.Size = New System.Drawing.Size(168, 21)
        Me.cboSecurityView.TabIndex = 0
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.cboSecurityDesign)
        Me.Panel7.Location = New System.Drawing.Point(18, 161)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(170, 25)
        Me.Panel7.TabIndex = 82
        '
        'cboSecurityDesign
        '
        Me.cboSecurityDesign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboSecurityDesign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecurityDesign.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboSecurityDesign.FormattingEnabled = True
        Me.cboSecurityDesign.Location = New System.Drawing.Point(0, 0)
        Me.cboSecurityDesign.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSecurityDesign.Name = "cboSecurityDesign"
        Me.cboSecurityDesign.Size = New System.Drawing.Size(168, 21)
        Me.cboSecurityDesign.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.cboSecurityEdit)
        Me.Panel5.Location = New System.Drawing.Point(17, 44)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(170, 25)
        Me.Panel5.TabIndex = 80
        '
        'cboSecurityEdit
        '
        Me.cboSecurityEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboSecurityEdit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecurityEdit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboSecurityEdit.FormattingEnabled = True
        Me.cboSecurityEdit.Location = New System.Drawing.Point(0, 0)
        Me.cboSecurityEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSecurityEdit.Name = "cboSecurityEdit"
        Me.cboSecurityEdit.Size = New System.Drawing.Size(168, 21)
        Me.cboSecurityEdit.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(30, 68)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(123, 13)
        Me.Label8.TabIndex = 86
        Me.Label8.Text = "( Hides the filter button)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 145)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.Label5.TabIndex = 79
        Me.Label5.Text = "Security role to design:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 95)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 13)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "Security role to view:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 28)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 13)
        Me.Label4.TabIndex = 78
        Me.Label4.Text = "Security role to change filters:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 28)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 13)
        Me.Label6.TabIndex = 76
        Me.Label6.Text = "Selected table to use:"
        '
        'chkBorderChart
        '
        Me.chkBorderChart.Location = New System.Drawing.Point(31, 157)
        Me.chkBorderChart.Name = "chkBorderChart"
        Me.chkBorderChart.Properties.Caption = "Chart Border"
        Me.chkBorderChart.Size = New System.Drawing.Size(95, 19)
        Me.chkBorderChart.TabIndex = 88
        '
        'chkBorderDashboard
        '
        Me.chkBorderDashboard.Location = New System.Drawing.Point(31, 132)
        Me.chkBorderDashboard.Name = "chkBorderDashboard"
        Me.chkBorderDashboard.Properties.Caption = "Dashboard Border"
        Me.chkBorderDashboard.Size = New System.Drawing.Size(127, 19)
        Me.chkBorderDashboard.TabIndex = 87
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.White
        Me.pnlBottom.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottom.Controls.Add(Me.uiBtnOK)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 234)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(701, 44)
        Me.pnlBottom.TabIndex = 186
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(357, 6)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(247, 6)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(21, 45)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(153, 22)
        Me.TextBox1.TabIndex = 0
        '
        'radOpportunity
        '
        Me.radOpportunity.AutoSize = True
        Me.radOpportunity.Enabled = False
        Me.radOpportunity.Location = New System.Drawing.Point(44, 175)
        Me.radOpportunity.Name = "radOpportunity"
        Me.radOpportunity.Size = New System.Drawing.Size(112, 17)
        Me.radOpportunity.TabIndex = 93
        Me.radOpportunity.TabStop = True
        Me.radOpportunity.Text = "Opportunity Table"
        Me.radOpportunity.UseVisualStyleBackColor = True
        '
        'radGroup
        '
        Me.radGroup.AutoSize = True
        Me.radGroup.Enabled = False
        Me.radGroup.Location = New System.Drawing.Point(44, 152)
        Me.radGroup.Name = "radGroup"
        Me.radGroup.Size = New System.Drawing.Size(83, 17)
        Me.radGroup.TabIndex = 92
        Me.radGroup.TabStop = True
        Me.radGroup.Text = "Group Table"
        Me.radGroup.UseVisualStyleBackColor = True
        '
        'radCompany
        '
        Me.radCompany.AutoSize = True
        Me.radCompany.Enabled = False
        Me.radCompany.Location = New System.Drawing.Point(44, 129)
        Me.radCompany.Name = "radCompany"
        Me.radCompany.Size = New System.Drawing.Size(99, 17)
        Me.radCompany.TabIndex = 91
        Me.radCompany.TabStop = True
        Me.radCompany.Text = "Company Table"
        Me.radCompany.UseVisualStyleBackColor = True
        '
        'chkPullTopLevelEntity
        '
        Me.chkPullTopLevelEntity.Enabled = False
        Me.chkPullTopLevelEntity.Location = New System.Drawing.Point(21, 83)
        Me.chkPullTopLevelEntity.Name = "chkPullTopLevelEntity"
        Me.chkPullTopLevelEntity.Properties.Caption = "Pull additional fields from:"
        Me.chkPullTopLevelEntity.Size = New System.Drawing.Size(167, 19)
        Me.chkPullTopLevelEntity.TabIndex = 89
        '
        'radContact
        '
        Me.radContact.AutoSize = True
        Me.radContact.Enabled = False
        Me.radContact.Location = New System.Drawing.Point(44, 106)
        Me.radContact.Name = "radContact"
        Me.radContact.Size = New System.Drawing.Size(92, 17)
        Me.radContact.TabIndex = 2
        Me.radContact.TabStop = True
        Me.radContact.Text = "Contact Table"
        Me.radContact.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cboFilterBarPlacement)
        Me.Panel1.Location = New System.Drawing.Point(21, 43)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(170, 25)
        Me.Panel1.TabIndex = 89
        '
        'cboFilterBarPlacement
        '
        Me.cboFilterBarPlacement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboFilterBarPlacement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterBarPlacement.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboFilterBarPlacement.FormattingEnabled = True
        Me.cboFilterBarPlacement.Items.AddRange(New Object() {"Filter bar on top", "Filter bar on bottom", "Hide filter bar for all users"})
        Me.cboFilterBarPlacement.Location = New System.Drawing.Point(0, 0)
        Me.cboFilterBarPlacement.Margin = New System.Windows.Forms.Padding(4)
        Me.cboFilterBarPlacement.Name = "cboFilterBarPlacement"
        Me.cboFilterBarPlacement.Size = New System.Drawing.Size(168, 21)
        Me.cboFilterBarPlacement.TabIndex = 0
        '
        'pnlColorRuleName
        '
        Me.pnlColorRuleName.Controls.Add(Me.TextBox1)
        Me.pnlColorRuleName.Controls.Add(Me.radOpportunity)
        Me.pnlColorRuleName.Controls.Add(Me.radContact)
        Me.pnlColorRuleName.Controls.Add(Me.radGroup)
        Me.pnlColorRuleName.Controls.Add(Me.Label6)
        Me.pnlColorRuleName.Controls.Add(Me.radCompany)
        Me.pnlColorRuleName.Controls.Add(Me.chkPullTopLevelEntity)
        Me.pnlColorRuleName.Location = New System.Drawing.Point(19, 20)
        Me.pnlColorRuleName.Name = "pnlColorRuleName"
        Me.pnlColorRuleName.Size = New System.Drawing.Size(209, 197)
        Me.pnlColorRuleName.TabIndex = 190
        Me.pnlColorRuleName.Text = "Table :"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.Panel5)
        Me.GroupControl1.Controls.Add(Me.Panel8)
        Me.GroupControl1.Controls.Add(Me.Label4)
        Me.GroupControl1.Controls.Add(Me.Panel7)
        Me.GroupControl1.Controls.Add(Me.Label1)
        Me.GroupControl1.Controls.Add(Me.Label8)
        Me.GroupControl1.Controls.Add(Me.Label5)
        Me.GroupControl1.Location = New System.Drawing.Point(248, 20)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(209, 197)
        Me.GroupControl1.TabIndex = 191
        Me.GroupControl1.Text = "Security :"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.Panel1)
        Me.GroupControl2.Controls.Add(Me.chkBorderChart)
        Me.GroupControl2.Controls.Add(Me.chkBorderDashboard)
        Me.GroupControl2.Controls.Add(Me.chkShowheader)
        Me.GroupControl2.Controls.Add(Me.chkShowFooter)
        Me.GroupControl2.Location = New System.Drawing.Point(478, 20)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(209, 197)
        Me.GroupControl2.TabIndex = 191
        Me.GroupControl2.Text = "Display :"
        '
        'frmDashboardLayoutOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(701, 278)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.pnlColorRuleName)
        Me.Controls.Add(Me.pnlBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDashboardLayoutOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layout Options"
        CType(Me.chkShowFooter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowheader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.chkBorderChart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBorderDashboard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.chkPullTopLevelEntity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pnlColorRuleName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlColorRuleName.ResumeLayout(False)
        Me.pnlColorRuleName.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkShowFooter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowheader As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents cboSecurityView As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents cboSecurityDesign As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents cboSecurityEdit As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkBorderChart As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBorderDashboard As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents radOpportunity As System.Windows.Forms.RadioButton
    Friend WithEvents radGroup As System.Windows.Forms.RadioButton
    Friend WithEvents radCompany As System.Windows.Forms.RadioButton
    Friend WithEvents chkPullTopLevelEntity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents radContact As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboFilterBarPlacement As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents pnlColorRuleName As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
End Class
