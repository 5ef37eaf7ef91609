<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMathWizard
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMathWizard))
        Me.lblTop = New System.Windows.Forms.Label()
        Me.cboContactFields = New System.Windows.Forms.ComboBox()
        Me.cboContactFieldsLeft = New System.Windows.Forms.ComboBox()
        Me.cboContactFieldsRight = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.UiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.lblFormula = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlFormula = New System.Windows.Forms.Panel()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.cboContactFieldsAnother = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkParentTable = New System.Windows.Forms.CheckBox()
        Me.pnlBottonMaster.SuspendLayout()
        Me.pnlFormula.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.UiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnSave)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 303)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(611, 65)
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Location = New System.Drawing.Point(25, 22)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(69, 13)
        Me.lblTop.TabIndex = 6
        Me.lblTop.Text = "Field to GET:"
        Me.lblTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboContactFields
        '
        Me.cboContactFields.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboContactFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContactFields.FormattingEnabled = True
        Me.cboContactFields.Location = New System.Drawing.Point(27, 41)
        Me.cboContactFields.Name = "cboContactFields"
        Me.cboContactFields.Size = New System.Drawing.Size(199, 21)
        Me.cboContactFields.TabIndex = 5
        '
        'cboContactFieldsLeft
        '
        Me.cboContactFieldsLeft.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboContactFieldsLeft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContactFieldsLeft.FormattingEnabled = True
        Me.cboContactFieldsLeft.Location = New System.Drawing.Point(17, 28)
        Me.cboContactFieldsLeft.Name = "cboContactFieldsLeft"
        Me.cboContactFieldsLeft.Size = New System.Drawing.Size(199, 21)
        Me.cboContactFieldsLeft.TabIndex = 7
        '
        'cboContactFieldsRight
        '
        Me.cboContactFieldsRight.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboContactFieldsRight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContactFieldsRight.FormattingEnabled = True
        Me.cboContactFieldsRight.Location = New System.Drawing.Point(20, 87)
        Me.cboContactFieldsRight.Name = "cboContactFieldsRight"
        Me.cboContactFieldsRight.Size = New System.Drawing.Size(199, 21)
        Me.cboContactFieldsRight.TabIndex = 8
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"Plus", "Minus", "Divided By", "Multiplied By"})
        Me.ComboBox3.Location = New System.Drawing.Point(95, 55)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox3.TabIndex = 9
        '
        'UiBtnCancel
        '
        Me.UiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiBtnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnCancel.Location = New System.Drawing.Point(469, 17)
        Me.UiBtnCancel.Name = "UiBtnCancel"
        Me.UiBtnCancel.Size = New System.Drawing.Size(129, 36)
        Me.UiBtnCancel.TabIndex = 15
        Me.UiBtnCancel.Text = "&Cancel"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSave.Location = New System.Drawing.Point(334, 17)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(129, 36)
        Me.uiBtnSave.TabIndex = 14
        Me.uiBtnSave.Text = "&OK"
        '
        'lblFormula
        '
        Me.lblFormula.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFormula.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblFormula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormula.Location = New System.Drawing.Point(12, 265)
        Me.lblFormula.Name = "lblFormula"
        Me.lblFormula.Size = New System.Drawing.Size(421, 29)
        Me.lblFormula.TabIndex = 10
        Me.lblFormula.Text = "[formula]"
        Me.lblFormula.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(17, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Formula:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlFormula
        '
        Me.pnlFormula.Controls.Add(Me.cboContactFieldsLeft)
        Me.pnlFormula.Controls.Add(Me.Label2)
        Me.pnlFormula.Controls.Add(Me.cboContactFieldsRight)
        Me.pnlFormula.Controls.Add(Me.ComboBox3)
        Me.pnlFormula.Enabled = False
        Me.pnlFormula.Location = New System.Drawing.Point(106, 74)
        Me.pnlFormula.Name = "pnlFormula"
        Me.pnlFormula.Size = New System.Drawing.Size(234, 124)
        Me.pnlFormula.TabIndex = 12
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(21, 9)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(75, 17)
        Me.RadioButton1.TabIndex = 13
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "This Value"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(21, 45)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(84, 17)
        Me.RadioButton2.TabIndex = 14
        Me.RadioButton2.Text = "Another field"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(21, 81)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(84, 17)
        Me.RadioButton3.TabIndex = 15
        Me.RadioButton3.Text = "Use Formula"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(118, 7)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(202, 20)
        Me.txtValue.TabIndex = 16
        '
        'cboContactFieldsAnother
        '
        Me.cboContactFieldsAnother.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboContactFieldsAnother.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContactFieldsAnother.Enabled = False
        Me.cboContactFieldsAnother.FormattingEnabled = True
        Me.cboContactFieldsAnother.Location = New System.Drawing.Point(118, 42)
        Me.cboContactFieldsAnother.Name = "cboContactFieldsAnother"
        Me.cboContactFieldsAnother.Size = New System.Drawing.Size(199, 21)
        Me.cboContactFieldsAnother.TabIndex = 17
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioButton1)
        Me.Panel1.Controls.Add(Me.cboContactFieldsAnother)
        Me.Panel1.Controls.Add(Me.pnlFormula)
        Me.Panel1.Controls.Add(Me.txtValue)
        Me.Panel1.Controls.Add(Me.RadioButton2)
        Me.Panel1.Controls.Add(Me.RadioButton3)
        Me.Panel1.Location = New System.Drawing.Point(231, 29)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(357, 214)
        Me.Panel1.TabIndex = 18
        '
        'chkParentTable
        '
        Me.chkParentTable.AutoSize = True
        Me.chkParentTable.Location = New System.Drawing.Point(452, 272)
        Me.chkParentTable.Name = "chkParentTable"
        Me.chkParentTable.Size = New System.Drawing.Size(141, 17)
        Me.chkParentTable.TabIndex = 19
        Me.chkParentTable.Text = "Use parent custom table"
        Me.chkParentTable.UseVisualStyleBackColor = True
        '
        'frmMathWizard
        '
        Me.AcceptButton = Me.uiBtnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.UiBtnCancel
        Me.ClientSize = New System.Drawing.Size(611, 368)
        Me.Controls.Add(Me.chkParentTable)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblFormula)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.cboContactFields)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMathWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Formula"
        Me.Controls.SetChildIndex(Me.cboContactFields, 0)
        Me.Controls.SetChildIndex(Me.lblTop, 0)
        Me.Controls.SetChildIndex(Me.lblFormula, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.chkParentTable, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlFormula.ResumeLayout(False)
        Me.pnlFormula.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTop As Label
    Friend WithEvents cboContactFields As ComboBox
    Friend WithEvents cboContactFieldsLeft As ComboBox
    Friend WithEvents cboContactFieldsRight As ComboBox
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents UiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblFormula As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents pnlFormula As Panel
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents txtValue As TextBox
    Friend WithEvents cboContactFieldsAnother As ComboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents chkParentTable As CheckBox
End Class
