<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOppToCustomTable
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOppToCustomTable))
        Me.uiBtnSave = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.cbxGroups = New System.Windows.Forms.CheckBox()
        Me.cbxCompanies = New System.Windows.Forms.CheckBox()
        Me.cbxContacts = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboOppTable = New System.Windows.Forms.ComboBox()
        Me.dgvOppToCust = New System.Windows.Forms.DataGridView()
        Me.cbxProductCopy = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboProTable = New System.Windows.Forms.ComboBox()
        Me.dgvProToCust = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.dgvOppToCust, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvProToCust, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnSave)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 532)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(465, 65)
        '
        'uiBtnSave
        '
        Me.uiBtnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSave.Location = New System.Drawing.Point(12, 17)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnSave.TabIndex = 2
        Me.uiBtnSave.Text = "Save Pattern"
        Me.uiBtnSave.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(187, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 1
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(323, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 0
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'cbxGroups
        '
        Me.cbxGroups.AutoSize = True
        Me.cbxGroups.Location = New System.Drawing.Point(214, 26)
        Me.cbxGroups.Name = "cbxGroups"
        Me.cbxGroups.Size = New System.Drawing.Size(60, 17)
        Me.cbxGroups.TabIndex = 197
        Me.cbxGroups.Text = "Groups"
        Me.cbxGroups.UseVisualStyleBackColor = True
        '
        'cbxCompanies
        '
        Me.cbxCompanies.AutoSize = True
        Me.cbxCompanies.Location = New System.Drawing.Point(99, 26)
        Me.cbxCompanies.Name = "cbxCompanies"
        Me.cbxCompanies.Size = New System.Drawing.Size(78, 17)
        Me.cbxCompanies.TabIndex = 196
        Me.cbxCompanies.Text = "Companies"
        Me.cbxCompanies.UseVisualStyleBackColor = True
        '
        'cbxContacts
        '
        Me.cbxContacts.AutoSize = True
        Me.cbxContacts.Location = New System.Drawing.Point(14, 26)
        Me.cbxContacts.Name = "cbxContacts"
        Me.cbxContacts.Size = New System.Drawing.Size(69, 17)
        Me.cbxContacts.TabIndex = 195
        Me.cbxContacts.Text = "Contacts"
        Me.cbxContacts.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Custom Table"
        '
        'cboOppTable
        '
        Me.cboOppTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOppTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOppTable.FormattingEnabled = True
        Me.cboOppTable.Location = New System.Drawing.Point(116, 25)
        Me.cboOppTable.Name = "cboOppTable"
        Me.cboOppTable.Size = New System.Drawing.Size(316, 21)
        Me.cboOppTable.TabIndex = 3
        '
        'dgvOppToCust
        '
        Me.dgvOppToCust.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvOppToCust.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOppToCust.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOppToCust.Location = New System.Drawing.Point(11, 57)
        Me.dgvOppToCust.Name = "dgvOppToCust"
        Me.dgvOppToCust.RowHeadersVisible = False
        Me.dgvOppToCust.Size = New System.Drawing.Size(421, 175)
        Me.dgvOppToCust.TabIndex = 2
        '
        'cbxProductCopy
        '
        Me.cbxProductCopy.AutoSize = True
        Me.cbxProductCopy.Location = New System.Drawing.Point(14, 26)
        Me.cbxProductCopy.Name = "cbxProductCopy"
        Me.cbxProductCopy.Size = New System.Drawing.Size(15, 14)
        Me.cbxProductCopy.TabIndex = 5
        Me.cbxProductCopy.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Custom Table"
        '
        'cboProTable
        '
        Me.cboProTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboProTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProTable.Enabled = False
        Me.cboProTable.FormattingEnabled = True
        Me.cboProTable.Location = New System.Drawing.Point(136, 24)
        Me.cboProTable.Name = "cboProTable"
        Me.cboProTable.Size = New System.Drawing.Size(291, 21)
        Me.cboProTable.TabIndex = 3
        '
        'dgvProToCust
        '
        Me.dgvProToCust.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvProToCust.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvProToCust.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProToCust.Enabled = False
        Me.dgvProToCust.Location = New System.Drawing.Point(11, 59)
        Me.dgvProToCust.Name = "dgvProToCust"
        Me.dgvProToCust.RowHeadersVisible = False
        Me.dgvProToCust.Size = New System.Drawing.Size(421, 131)
        Me.dgvProToCust.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.cbxGroups)
        Me.GroupBox1.Controls.Add(Me.cbxContacts)
        Me.GroupBox1.Controls.Add(Me.cbxCompanies)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 53)
        Me.GroupBox1.TabIndex = 201
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Attach new record to the current opportunity's"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(311, 26)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(84, 17)
        Me.CheckBox1.TabIndex = 198
        Me.CheckBox1.Text = "Opportunity"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.dgvOppToCust)
        Me.GroupBox2.Controls.Add(Me.cboOppTable)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(440, 245)
        Me.GroupBox2.TabIndex = 202
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Copy these fields from the selected opportunity"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.cbxProductCopy)
        Me.GroupBox3.Controls.Add(Me.dgvProToCust)
        Me.GroupBox3.Controls.Add(Me.cboProTable)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 323)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(440, 203)
        Me.GroupBox3.TabIndex = 203
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Copy products into this child table"
        '
        'frmOppToCustomTable
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(465, 597)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOppToCustomTable"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Convert Opportunity to Project"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.dgvOppToCust, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvProToCust, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnSave As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents cbxGroups As System.Windows.Forms.CheckBox
    Friend WithEvents cbxCompanies As System.Windows.Forms.CheckBox
    Friend WithEvents cbxContacts As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboOppTable As System.Windows.Forms.ComboBox
    Friend WithEvents dgvOppToCust As System.Windows.Forms.DataGridView
    Friend WithEvents cbxProductCopy As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvProToCust As System.Windows.Forms.DataGridView
    Friend WithEvents cboProTable As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
