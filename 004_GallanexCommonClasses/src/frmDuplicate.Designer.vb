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
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDuplicate))
        Me.Label5 = New System.Windows.Forms.Label()
        Me.numDuplicateCounter = New System.Windows.Forms.NumericUpDown()
        Me.uiBtnSave = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboOpportunities = New System.Windows.Forms.ComboBox()
        Me.cboCompanies = New System.Windows.Forms.ComboBox()
        Me.cboGroup = New System.Windows.Forms.ComboBox()
        Me.cboContacts = New System.Windows.Forms.ComboBox()
        Me.uiBtnSelectNone = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnSelectAll = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.chklstCustomTable = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.numDuplicateCounter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.Label5)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.numDuplicateCounter)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnSave)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 508)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(635, 61)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(216, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 192
        Me.Label5.Text = "Copies"
        '
        'numDuplicateCounter
        '
        Me.numDuplicateCounter.Location = New System.Drawing.Point(153, 21)
        Me.numDuplicateCounter.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numDuplicateCounter.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numDuplicateCounter.Name = "numDuplicateCounter"
        Me.numDuplicateCounter.Size = New System.Drawing.Size(57, 21)
        Me.numDuplicateCounter.TabIndex = 3
        Me.numDuplicateCounter.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'uiBtnSave
        '
        Me.uiBtnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSave.Location = New System.Drawing.Point(23, 14)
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
        Me.uiBtnOK.Location = New System.Drawing.Point(407, 14)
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
        Me.uiBtnCancel.Location = New System.Drawing.Point(513, 14)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 0
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(439, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 194
        Me.Label4.Text = "Opportunities"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(293, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 193
        Me.Label3.Text = "Companies"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(156, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 192
        Me.Label2.Text = "Groups"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 191
        Me.Label1.Text = "Contacts"
        '
        'cboOpportunities
        '
        Me.cboOpportunities.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOpportunities.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboOpportunities.FormattingEnabled = True
        Me.cboOpportunities.Items.AddRange(New Object() {"Same opportunity(ies)", "No opportunities", "Let me select"})
        Me.cboOpportunities.Location = New System.Drawing.Point(438, 49)
        Me.cboOpportunities.Name = "cboOpportunities"
        Me.cboOpportunities.Size = New System.Drawing.Size(138, 21)
        Me.cboOpportunities.TabIndex = 190
        '
        'cboCompanies
        '
        Me.cboCompanies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompanies.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboCompanies.FormattingEnabled = True
        Me.cboCompanies.Items.AddRange(New Object() {"Same company(ies)", "No companies", "Let me select"})
        Me.cboCompanies.Location = New System.Drawing.Point(292, 49)
        Me.cboCompanies.Name = "cboCompanies"
        Me.cboCompanies.Size = New System.Drawing.Size(140, 21)
        Me.cboCompanies.TabIndex = 189
        '
        'cboGroup
        '
        Me.cboGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboGroup.FormattingEnabled = True
        Me.cboGroup.Items.AddRange(New Object() {"Same group(s)", "No groups", "Let me select"})
        Me.cboGroup.Location = New System.Drawing.Point(155, 49)
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.Size = New System.Drawing.Size(132, 21)
        Me.cboGroup.TabIndex = 188
        '
        'cboContacts
        '
        Me.cboContacts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContacts.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboContacts.FormattingEnabled = True
        Me.cboContacts.Items.AddRange(New Object() {"Same contact(s) ", "No contacts", "Let me select"})
        Me.cboContacts.Location = New System.Drawing.Point(23, 49)
        Me.cboContacts.Name = "cboContacts"
        Me.cboContacts.Size = New System.Drawing.Size(127, 21)
        Me.cboContacts.TabIndex = 187
        '
        'uiBtnSelectNone
        '
        Me.uiBtnSelectNone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSelectNone.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSelectNone.Location = New System.Drawing.Point(127, 188)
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
        Me.uiBtnSelectAll.Location = New System.Drawing.Point(21, 188)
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
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.Location = New System.Drawing.Point(21, 27)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.SettingsKey = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(572, 155)
        Me.GridEX1.TabIndex = 6
        '
        'chklstCustomTable
        '
        Me.chklstCustomTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chklstCustomTable.FormattingEnabled = True
        Me.chklstCustomTable.Location = New System.Drawing.Point(15, 25)
        Me.chklstCustomTable.Name = "chklstCustomTable"
        Me.chklstCustomTable.Size = New System.Drawing.Size(578, 84)
        Me.chklstCustomTable.TabIndex = 117
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboContacts)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboGroup)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboCompanies)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboOpportunities)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(593, 87)
        Me.GroupBox1.TabIndex = 184
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Attach parent records options"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.uiBtnSelectNone)
        Me.GroupBox2.Controls.Add(Me.uiBtnSelectAll)
        Me.GroupBox2.Controls.Add(Me.GridEX1)
        Me.GroupBox2.Location = New System.Drawing.Point(20, 127)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(605, 223)
        Me.GroupBox2.TabIndex = 185
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Duplicate these fields from the selected record"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.chklstCustomTable)
        Me.GroupBox3.Location = New System.Drawing.Point(20, 373)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(605, 119)
        Me.GroupBox3.TabIndex = 186
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Duplicate records in these children tables"
        '
        'frmDuplicate
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(635, 569)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDuplicate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Duplicate"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlBottonMaster.PerformLayout()
        CType(Me.numDuplicateCounter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents chklstCustomTable As System.Windows.Forms.CheckedListBox
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnSave As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnSelectNone As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnSelectAll As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents cboContacts As System.Windows.Forms.ComboBox
    Friend WithEvents cboOpportunities As System.Windows.Forms.ComboBox
    Friend WithEvents cboCompanies As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents numDuplicateCounter As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
End Class
