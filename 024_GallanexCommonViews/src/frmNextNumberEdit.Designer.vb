<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNextNumberEdit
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
    Me.txtNumber = New Gallanex.Common.Classes.CustomControls.TextBoxGallanex
    Me.uiBtnSave = New Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Me.uiBtnCancel = New Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Me.RadNumber = New Gallanex.Common.Classes.CustomControls.RadioButtonGallanex
    Me.radRandom = New Gallanex.Common.Classes.CustomControls.RadioButtonGallanex
    Me.numRandom = New Gallanex.Common.Classes.CustomControls.NumericUpDownGallanex
    Me.LabelGallanex1 = New Gallanex.Common.Classes.CustomControls.LabelGallanex
    Me.txtNumberStatic = New Gallanex.Common.Classes.CustomControls.TextBoxGallanex
    Me.RadStatic = New Gallanex.Common.Classes.CustomControls.RadioButtonGallanex
    Me.cboACTfields = New System.Windows.Forms.ComboBox
    Me.radACTField = New Gallanex.Common.Classes.CustomControls.RadioButtonGallanex
    Me.txtDescription = New Gallanex.Common.Classes.CustomControls.TextBoxGallanex
    Me.LabelGallanex2 = New Gallanex.Common.Classes.CustomControls.LabelGallanex
    Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
    Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
    Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex
    Me.Panel1 = New System.Windows.Forms.Panel
    CType(Me.numRandom, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.UsrPanelUrlGallanex2.SuspendLayout()
    Me.UsrPanelUrlGallanex1.SuspendLayout()
    Me.UsrPanelUrlGallanex3.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'txtNumber
    '
    Me.txtNumber.ACTBindable = True
    Me.txtNumber.ACTField = Nothing
    Me.txtNumber.ACTFieldDescriptor = Nothing
    Me.txtNumber.ACTFieldType = Act.Framework.Database.FieldDataType.sqlString
    Me.txtNumber.ACTisRemovable = "True"
    Me.txtNumber.ACTSecurity = ""
    Me.txtNumber.BackColor = System.Drawing.Color.White
    Me.txtNumber.EntityBindingSource = Nothing
    Me.txtNumber.EntityBitMap = Nothing
    Me.txtNumber.EntityDescriptor = Nothing
    Me.txtNumber.EntityIcon = Nothing
    Me.txtNumber.EntityList = Nothing
    Me.txtNumber.EntityManager = Nothing
    Me.txtNumber.EntityName = ""
    Me.txtNumber.FieldDescriptor = Nothing
    Me.txtNumber.HostFramework = Nothing
    Me.txtNumber.isEnabled = True
    Me.txtNumber.isVisible = True
    Me.txtNumber.Location = New System.Drawing.Point(161, 52)
    Me.txtNumber.Name = "txtNumber"
    Me.txtNumber.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.txtNumber.SelectFieldOnEntry = False
    Me.txtNumber.Size = New System.Drawing.Size(143, 21)
    Me.txtNumber.TabIndex = 0
    Me.txtNumber.Tooltip = ""
    Me.txtNumber.Value = Nothing
    Me.txtNumber.ValueType = Gallanex.Common.Classes.CustomControls.TextBoxGallanex.ValueTypes.eString
    '
    'uiBtnSave
    '
    Me.uiBtnSave.ACTisRemovable = "True"
    Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uiBtnSave.BorderColor = System.Drawing.Color.Black
    Me.uiBtnSave.BorderWidth = 1
    Me.uiBtnSave.ButtonText = "&Save"
    Me.uiBtnSave.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.uiBtnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.uiBtnSave.Location = New System.Drawing.Point(134, 9)
    Me.uiBtnSave.Name = "uiBtnSave"
    Me.uiBtnSave.Size = New System.Drawing.Size(100, 30)
    Me.uiBtnSave.TabIndex = 0
    Me.uiBtnSave.Text = "&Save"
    Me.uiBtnSave.Tooltip = ""
    Me.uiBtnSave.UseVisualStyleBackColor = True
    '
    'uiBtnCancel
    '
    Me.uiBtnCancel.ACTisRemovable = "True"
    Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uiBtnCancel.BorderColor = System.Drawing.Color.Black
    Me.uiBtnCancel.BorderWidth = 1
    Me.uiBtnCancel.ButtonText = "&Cancel"
    Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.uiBtnCancel.Location = New System.Drawing.Point(253, 9)
    Me.uiBtnCancel.Name = "uiBtnCancel"
    Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
    Me.uiBtnCancel.TabIndex = 1
    Me.uiBtnCancel.Text = "&Cancel"
    Me.uiBtnCancel.Tooltip = ""
    Me.uiBtnCancel.UseVisualStyleBackColor = True
    '
    'RadNumber
    '
    Me.RadNumber.ACTBindable = True
    Me.RadNumber.ACTField = Nothing
    Me.RadNumber.ACTisRemovable = "True"
    Me.RadNumber.ACTSecurity = ""
    Me.RadNumber.AutoSize = True
    Me.RadNumber.BackColor = System.Drawing.Color.White
    Me.RadNumber.Checked = True
    Me.RadNumber.isEnabled = True
    Me.RadNumber.isVisible = True
    Me.RadNumber.Location = New System.Drawing.Point(22, 52)
    Me.RadNumber.Name = "RadNumber"
    Me.RadNumber.Size = New System.Drawing.Size(122, 19)
    Me.RadNumber.TabIndex = 3
    Me.RadNumber.TabStop = True
    Me.RadNumber.Text = "Auto-Incremented"
    Me.RadNumber.Tooltip = ""
    Me.RadNumber.UseVisualStyleBackColor = False
    '
    'radRandom
    '
    Me.radRandom.ACTBindable = True
    Me.radRandom.ACTField = Nothing
    Me.radRandom.ACTisRemovable = "True"
    Me.radRandom.ACTSecurity = ""
    Me.radRandom.AutoSize = True
    Me.radRandom.BackColor = System.Drawing.Color.White
    Me.radRandom.isEnabled = True
    Me.radRandom.isVisible = True
    Me.radRandom.Location = New System.Drawing.Point(22, 77)
    Me.radRandom.Name = "radRandom"
    Me.radRandom.Size = New System.Drawing.Size(73, 19)
    Me.radRandom.TabIndex = 4
    Me.radRandom.Text = "Random"
    Me.radRandom.Tooltip = ""
    Me.radRandom.UseVisualStyleBackColor = False
    '
    'numRandom
    '
    Me.numRandom.ACTBindable = True
    Me.numRandom.ACTField = Nothing
    Me.numRandom.ACTFieldDescriptor = Nothing
    Me.numRandom.ACTFieldType = Act.Framework.Database.FieldDataType.sqlInteger
    Me.numRandom.ACTisRemovable = "True"
    Me.numRandom.ACTSecurity = ""
    Me.numRandom.BackColor = System.Drawing.Color.White
    Me.numRandom.EntityBindingSource = Nothing
    Me.numRandom.EntityBitMap = Nothing
    Me.numRandom.EntityDescriptor = Nothing
    Me.numRandom.EntityIcon = Nothing
    Me.numRandom.EntityList = Nothing
    Me.numRandom.EntityManager = Nothing
    Me.numRandom.EntityName = ""
    Me.numRandom.FieldDescriptor = Nothing
    Me.numRandom.HostFramework = Nothing
    Me.numRandom.isEnabled = True
    Me.numRandom.isVisible = True
    Me.numRandom.Location = New System.Drawing.Point(162, 77)
    Me.numRandom.Maximum = New Decimal(New Integer() {0, 1, 0, 0})
    Me.numRandom.Name = "numRandom"
    Me.numRandom.Size = New System.Drawing.Size(36, 21)
    Me.numRandom.TabIndex = 1
    Me.numRandom.Tooltip = ""
    Me.numRandom.ValueInteger = 0
    '
    'LabelGallanex1
    '
    Me.LabelGallanex1.ACTField = Nothing
    Me.LabelGallanex1.ACTisRemovable = "True"
    Me.LabelGallanex1.ACTSecurity = ""
    Me.LabelGallanex1.AutoSize = True
    Me.LabelGallanex1.BackColor = System.Drawing.Color.Transparent
    Me.LabelGallanex1.Location = New System.Drawing.Point(204, 82)
    Me.LabelGallanex1.Name = "LabelGallanex1"
    Me.LabelGallanex1.Size = New System.Drawing.Size(91, 15)
    Me.LabelGallanex1.TabIndex = 6
    Me.LabelGallanex1.Text = "characters long"
    Me.LabelGallanex1.Tooltip = ""
    '
    'txtNumberStatic
    '
    Me.txtNumberStatic.ACTBindable = True
    Me.txtNumberStatic.ACTField = Nothing
    Me.txtNumberStatic.ACTFieldDescriptor = Nothing
    Me.txtNumberStatic.ACTFieldType = Act.Framework.Database.FieldDataType.sqlString
    Me.txtNumberStatic.ACTisRemovable = "True"
    Me.txtNumberStatic.ACTSecurity = ""
    Me.txtNumberStatic.BackColor = System.Drawing.Color.White
    Me.txtNumberStatic.EntityBindingSource = Nothing
    Me.txtNumberStatic.EntityBitMap = Nothing
    Me.txtNumberStatic.EntityDescriptor = Nothing
    Me.txtNumberStatic.EntityIcon = Nothing
    Me.txtNumberStatic.EntityList = Nothing
    Me.txtNumberStatic.EntityManager = Nothing
    Me.txtNumberStatic.EntityName = ""
    Me.txtNumberStatic.FieldDescriptor = Nothing
    Me.txtNumberStatic.HostFramework = Nothing
    Me.txtNumberStatic.isEnabled = True
    Me.txtNumberStatic.isVisible = True
    Me.txtNumberStatic.Location = New System.Drawing.Point(161, 129)
    Me.txtNumberStatic.Name = "txtNumberStatic"
    Me.txtNumberStatic.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.txtNumberStatic.SelectFieldOnEntry = False
    Me.txtNumberStatic.Size = New System.Drawing.Size(143, 21)
    Me.txtNumberStatic.TabIndex = 10
    Me.txtNumberStatic.Tooltip = ""
    Me.txtNumberStatic.Value = Nothing
    Me.txtNumberStatic.ValueType = Gallanex.Common.Classes.CustomControls.TextBoxGallanex.ValueTypes.eString
    '
    'RadStatic
    '
    Me.RadStatic.ACTBindable = True
    Me.RadStatic.ACTField = Nothing
    Me.RadStatic.ACTisRemovable = "True"
    Me.RadStatic.ACTSecurity = ""
    Me.RadStatic.AutoSize = True
    Me.RadStatic.BackColor = System.Drawing.Color.White
    Me.RadStatic.isEnabled = True
    Me.RadStatic.isVisible = True
    Me.RadStatic.Location = New System.Drawing.Point(22, 126)
    Me.RadStatic.Name = "RadStatic"
    Me.RadStatic.Size = New System.Drawing.Size(125, 19)
    Me.RadStatic.TabIndex = 9
    Me.RadStatic.Text = "Static - No change"
    Me.RadStatic.Tooltip = ""
    Me.RadStatic.UseVisualStyleBackColor = False
    '
    'cboACTfields
    '
    Me.cboACTfields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboACTfields.Location = New System.Drawing.Point(161, 103)
    Me.cboACTfields.Name = "cboACTfields"
    Me.cboACTfields.Size = New System.Drawing.Size(143, 23)
    Me.cboACTfields.TabIndex = 8
    '
    'radACTField
    '
    Me.radACTField.ACTBindable = True
    Me.radACTField.ACTField = Nothing
    Me.radACTField.ACTisRemovable = "True"
    Me.radACTField.ACTSecurity = ""
    Me.radACTField.AutoSize = True
    Me.radACTField.BackColor = System.Drawing.Color.White
    Me.radACTField.isEnabled = True
    Me.radACTField.isVisible = True
    Me.radACTField.Location = New System.Drawing.Point(22, 101)
    Me.radACTField.Name = "radACTField"
    Me.radACTField.Size = New System.Drawing.Size(77, 19)
    Me.radACTField.TabIndex = 7
    Me.radACTField.Text = "ACT Field"
    Me.radACTField.Tooltip = ""
    Me.radACTField.UseVisualStyleBackColor = False
    '
    'txtDescription
    '
    Me.txtDescription.ACTBindable = True
    Me.txtDescription.ACTField = Nothing
    Me.txtDescription.ACTFieldDescriptor = Nothing
    Me.txtDescription.ACTFieldType = Act.Framework.Database.FieldDataType.sqlString
    Me.txtDescription.ACTisRemovable = "True"
    Me.txtDescription.ACTSecurity = ""
    Me.txtDescription.BackColor = System.Drawing.Color.White
    Me.txtDescription.EntityBindingSource = Nothing
    Me.txtDescription.EntityBitMap = Nothing
    Me.txtDescription.EntityDescriptor = Nothing
    Me.txtDescription.EntityIcon = Nothing
    Me.txtDescription.EntityList = Nothing
    Me.txtDescription.EntityManager = Nothing
    Me.txtDescription.EntityName = ""
    Me.txtDescription.FieldDescriptor = Nothing
    Me.txtDescription.HostFramework = Nothing
    Me.txtDescription.isEnabled = True
    Me.txtDescription.isVisible = True
    Me.txtDescription.Location = New System.Drawing.Point(18, 64)
    Me.txtDescription.Name = "txtDescription"
    Me.txtDescription.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.txtDescription.SelectFieldOnEntry = False
    Me.txtDescription.Size = New System.Drawing.Size(286, 21)
    Me.txtDescription.TabIndex = 0
    Me.txtDescription.Tooltip = ""
    Me.txtDescription.Value = Nothing
    Me.txtDescription.ValueType = Gallanex.Common.Classes.CustomControls.TextBoxGallanex.ValueTypes.eString
    '
    'LabelGallanex2
    '
    Me.LabelGallanex2.ACTField = Nothing
    Me.LabelGallanex2.ACTisRemovable = "True"
    Me.LabelGallanex2.ACTSecurity = ""
    Me.LabelGallanex2.AutoSize = True
    Me.LabelGallanex2.BackColor = System.Drawing.Color.Transparent
    Me.LabelGallanex2.Location = New System.Drawing.Point(19, 46)
    Me.LabelGallanex2.Name = "LabelGallanex2"
    Me.LabelGallanex2.Size = New System.Drawing.Size(256, 15)
    Me.LabelGallanex2.TabIndex = 11
    Me.LabelGallanex2.Text = "Enter a description for this next number series"
    Me.LabelGallanex2.Tooltip = ""
    '
    'UsrPanelUrlGallanex2
    '
    Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
    Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.UsrPanelUrlGallanex2.Controls.Add(Me.UsrPanelUrlGallanex1)
    Me.UsrPanelUrlGallanex2.Controls.Add(Me.UsrPanelUrlGallanex3)
    Me.UsrPanelUrlGallanex2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(0, 0)
    Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
    Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
    Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://help.example/help.aspx"
    Me.UsrPanelUrlGallanex2.PanelShowHelp = False
    Me.UsrPanelUrlGallanex2.PanelShowVideo = False
    Me.UsrPanelUrlGallanex2.PanelTitle = "Edit Next Number Series"
    Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
    Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(377, 373)
    Me.UsrPanelUrlGallanex2.TabIndex = 188
    '
    'UsrPanelUrlGallanex1
    '
    Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
    Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.UsrPanelUrlGallanex1.Controls.Add(Me.txtDescription)
    Me.UsrPanelUrlGallanex1.Controls.Add(Me.LabelGallanex2)
    Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(20, 48)
    Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
    Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
    Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://help.example/help.aspx"
    Me.UsrPanelUrlGallanex1.PanelShowHelp = False
    Me.UsrPanelUrlGallanex1.PanelShowVideo = False
    Me.UsrPanelUrlGallanex1.PanelTitle = "Description"
    Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
    Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(332, 113)
    Me.UsrPanelUrlGallanex1.TabIndex = 189
    '
    'UsrPanelUrlGallanex3
    '
    Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
    Me.UsrPanelUrlGallanex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.txtNumberStatic)
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.RadNumber)
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.RadStatic)
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.radRandom)
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.numRandom)
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.txtNumber)
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.cboACTfields)
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.radACTField)
    Me.UsrPanelUrlGallanex3.Controls.Add(Me.LabelGallanex1)
    Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(20, 179)
    Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
    Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
    Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://help.example/help.aspx"
    Me.UsrPanelUrlGallanex3.PanelShowHelp = False
    Me.UsrPanelUrlGallanex3.PanelShowVideo = False
    Me.UsrPanelUrlGallanex3.PanelTitle = "Type"
    Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
    Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(332, 166)
    Me.UsrPanelUrlGallanex3.TabIndex = 189
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.uiBtnCancel)
    Me.Panel1.Controls.Add(Me.uiBtnSave)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel1.Location = New System.Drawing.Point(0, 373)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(377, 50)
    Me.Panel1.TabIndex = 190
    '
    'frmNextNumberEdit
    '
    Me.AcceptButton = Me.uiBtnSave
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.uiBtnCancel
    Me.ClientSize = New System.Drawing.Size(377, 423)
    Me.Controls.Add(Me.UsrPanelUrlGallanex2)
    Me.Controls.Add(Me.Panel1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmNextNumberEdit"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Edit Series"
    CType(Me.numRandom, System.ComponentModel.ISupportInitialize).EndInit()
    Me.UsrPanelUrlGallanex2.ResumeLayout(False)
    Me.UsrPanelUrlGallanex1.ResumeLayout(False)
    Me.UsrPanelUrlGallanex1.PerformLayout()
    Me.UsrPanelUrlGallanex3.ResumeLayout(False)
    Me.UsrPanelUrlGallanex3.PerformLayout()
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

End Sub
    Friend WithEvents txtNumber As Gallanex.Common.Classes.CustomControls.TextBoxGallanex
    Friend WithEvents uiBtnSave As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents uiBtnCancel As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents RadNumber As Gallanex.Common.Classes.CustomControls.RadioButtonGallanex
    Friend WithEvents radRandom As Gallanex.Common.Classes.CustomControls.RadioButtonGallanex
    Friend WithEvents numRandom As Gallanex.Common.Classes.CustomControls.NumericUpDownGallanex
    Friend WithEvents LabelGallanex1 As Gallanex.Common.Classes.CustomControls.LabelGallanex
    Friend WithEvents txtDescription As Gallanex.Common.Classes.CustomControls.TextBoxGallanex
    Friend WithEvents radACTField As Gallanex.Common.Classes.CustomControls.RadioButtonGallanex
    Friend WithEvents cboACTfields As System.Windows.Forms.ComboBox
    Friend WithEvents txtNumberStatic As Gallanex.Common.Classes.CustomControls.TextBoxGallanex
    Friend WithEvents RadStatic As Gallanex.Common.Classes.CustomControls.RadioButtonGallanex
    Friend WithEvents LabelGallanex2 As Gallanex.Common.Classes.CustomControls.LabelGallanex
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
