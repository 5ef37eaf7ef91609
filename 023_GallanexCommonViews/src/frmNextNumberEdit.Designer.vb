<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNextNumberEdit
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
        Me.txtNumber = New System.Windows.Forms.TextBox
        Me.RadNumber = New System.Windows.Forms.RadioButton
        Me.radRandom = New System.Windows.Forms.RadioButton
        Me.numRandom = New System.Windows.Forms.NumericUpDown
        Me.LabelGallanex1 = New System.Windows.Forms.Label
        Me.txtNumberStatic = New System.Windows.Forms.TextBox
        Me.RadStatic = New System.Windows.Forms.RadioButton
        Me.cboACTfields = New System.Windows.Forms.ComboBox
        Me.radACTField = New System.Windows.Forms.RadioButton
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.LabelGallanex2 = New System.Windows.Forms.Label
        Me.pnlOpportunityOptions = New DevExpress.XtraEditors.GroupControl
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.uiBtnSave = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.numRandom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlOpportunityOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOpportunityOptions.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnSave)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 286)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(369, 65)
        '
        'txtNumber
        '
        Me.txtNumber.BackColor = System.Drawing.Color.White
        Me.txtNumber.Location = New System.Drawing.Point(159, 36)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(143, 21)
        Me.txtNumber.TabIndex = 0
        '
        'RadNumber
        '
        Me.RadNumber.AutoSize = True
        Me.RadNumber.BackColor = System.Drawing.Color.Transparent
        Me.RadNumber.Checked = True
        Me.RadNumber.Location = New System.Drawing.Point(20, 36)
        Me.RadNumber.Name = "RadNumber"
        Me.RadNumber.Size = New System.Drawing.Size(113, 17)
        Me.RadNumber.TabIndex = 3
        Me.RadNumber.TabStop = True
        Me.RadNumber.Text = "Auto-Incremented"
        Me.RadNumber.UseVisualStyleBackColor = False
        '
        'radRandom
        '
        Me.radRandom.AutoSize = True
        Me.radRandom.BackColor = System.Drawing.Color.Transparent
        Me.radRandom.Location = New System.Drawing.Point(20, 61)
        Me.radRandom.Name = "radRandom"
        Me.radRandom.Size = New System.Drawing.Size(64, 17)
        Me.radRandom.TabIndex = 4
        Me.radRandom.Text = "Random"
        Me.radRandom.UseVisualStyleBackColor = False
        '
        'numRandom
        '
        Me.numRandom.Location = New System.Drawing.Point(160, 61)
        Me.numRandom.Maximum = New Decimal(New Integer() {0, 1, 0, 0})
        Me.numRandom.Name = "numRandom"
        Me.numRandom.Size = New System.Drawing.Size(36, 21)
        Me.numRandom.TabIndex = 1
        '
        'LabelGallanex1
        '
        Me.LabelGallanex1.AutoSize = True
        Me.LabelGallanex1.BackColor = System.Drawing.Color.Transparent
        Me.LabelGallanex1.Location = New System.Drawing.Point(202, 66)
        Me.LabelGallanex1.Name = "LabelGallanex1"
        Me.LabelGallanex1.Size = New System.Drawing.Size(81, 13)
        Me.LabelGallanex1.TabIndex = 6
        Me.LabelGallanex1.Text = "characters long"
        '
        'txtNumberStatic
        '
        Me.txtNumberStatic.BackColor = System.Drawing.Color.White
        Me.txtNumberStatic.Location = New System.Drawing.Point(159, 113)
        Me.txtNumberStatic.Name = "txtNumberStatic"
        Me.txtNumberStatic.Size = New System.Drawing.Size(143, 21)
        Me.txtNumberStatic.TabIndex = 10
        '
        'RadStatic
        '
        Me.RadStatic.AutoSize = True
        Me.RadStatic.BackColor = System.Drawing.Color.Transparent
        Me.RadStatic.Location = New System.Drawing.Point(20, 110)
        Me.RadStatic.Name = "RadStatic"
        Me.RadStatic.Size = New System.Drawing.Size(113, 17)
        Me.RadStatic.TabIndex = 9
        Me.RadStatic.Text = "Static - No change"
        Me.RadStatic.UseVisualStyleBackColor = False
        '
        'cboACTfields
        '
        Me.cboACTfields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboACTfields.Location = New System.Drawing.Point(159, 87)
        Me.cboACTfields.Name = "cboACTfields"
        Me.cboACTfields.Size = New System.Drawing.Size(143, 21)
        Me.cboACTfields.TabIndex = 8
        '
        'radACTField
        '
        Me.radACTField.AutoSize = True
        Me.radACTField.BackColor = System.Drawing.Color.Transparent
        Me.radACTField.Location = New System.Drawing.Point(20, 85)
        Me.radACTField.Name = "radACTField"
        Me.radACTField.Size = New System.Drawing.Size(70, 17)
        Me.radACTField.TabIndex = 7
        Me.radACTField.Text = "ACT Field"
        Me.radACTField.UseVisualStyleBackColor = False
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.White
        Me.txtDescription.Location = New System.Drawing.Point(16, 53)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(286, 21)
        Me.txtDescription.TabIndex = 0
        '
        'LabelGallanex2
        '
        Me.LabelGallanex2.AutoSize = True
        Me.LabelGallanex2.BackColor = System.Drawing.Color.Transparent
        Me.LabelGallanex2.Location = New System.Drawing.Point(17, 35)
        Me.LabelGallanex2.Name = "LabelGallanex2"
        Me.LabelGallanex2.Size = New System.Drawing.Size(229, 13)
        Me.LabelGallanex2.TabIndex = 11
        Me.LabelGallanex2.Text = "Enter a description for this next number series"
        '
        'pnlOpportunityOptions
        '
        Me.pnlOpportunityOptions.Controls.Add(Me.txtDescription)
        Me.pnlOpportunityOptions.Controls.Add(Me.LabelGallanex2)
        Me.pnlOpportunityOptions.Location = New System.Drawing.Point(9, 12)
        Me.pnlOpportunityOptions.Name = "pnlOpportunityOptions"
        Me.pnlOpportunityOptions.Size = New System.Drawing.Size(346, 102)
        Me.pnlOpportunityOptions.TabIndex = 191
        Me.pnlOpportunityOptions.Text = "Series Description"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.txtNumberStatic)
        Me.GroupControl1.Controls.Add(Me.RadNumber)
        Me.GroupControl1.Controls.Add(Me.LabelGallanex1)
        Me.GroupControl1.Controls.Add(Me.RadStatic)
        Me.GroupControl1.Controls.Add(Me.radACTField)
        Me.GroupControl1.Controls.Add(Me.radRandom)
        Me.GroupControl1.Controls.Add(Me.cboACTfields)
        Me.GroupControl1.Controls.Add(Me.numRandom)
        Me.GroupControl1.Controls.Add(Me.txtNumber)
        Me.GroupControl1.Location = New System.Drawing.Point(9, 132)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(346, 144)
        Me.GroupControl1.TabIndex = 192
        Me.GroupControl1.Text = "Series Type"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSave.Location = New System.Drawing.Point(91, 17)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnSave.TabIndex = 0
        Me.uiBtnSave.Text = "&Save"
        Me.uiBtnSave.UseVisualStyleBackColor = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(227, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "&Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'frmNextNumberEdit
        '
        Me.AcceptButton = Me.uiBtnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(369, 351)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.pnlOpportunityOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmNextNumberEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Series"
        Me.Controls.SetChildIndex(Me.pnlOpportunityOptions, 0)
        Me.Controls.SetChildIndex(Me.GroupControl1, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.numRandom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlOpportunityOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOpportunityOptions.ResumeLayout(False)
        Me.pnlOpportunityOptions.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents RadNumber As System.Windows.Forms.RadioButton
    Friend WithEvents radRandom As System.Windows.Forms.RadioButton
    Friend WithEvents numRandom As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelGallanex1 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents radACTField As System.Windows.Forms.RadioButton
    Friend WithEvents cboACTfields As System.Windows.Forms.ComboBox
    Friend WithEvents txtNumberStatic As System.Windows.Forms.TextBox
    Friend WithEvents RadStatic As System.Windows.Forms.RadioButton
    Friend WithEvents LabelGallanex2 As System.Windows.Forms.Label
    Friend WithEvents pnlOpportunityOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnSave As Gallanex.Common.UI.ImpactControls.iButton
End Class
