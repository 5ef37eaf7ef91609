<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdSelectCompanyType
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
        Me.radOptionStatic = New System.Windows.Forms.RadioButton()
        Me.radOptionDynamic = New System.Windows.Forms.RadioButton()
        Me.radOptionBoth = New System.Windows.Forms.RadioButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.lstFields = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkEmail = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCompany = New DevExpress.XtraEditors.CheckEdit()
        Me.chkContact = New DevExpress.XtraEditors.CheckEdit()
        Me.cboField3 = New Janus.Windows.EditControls.UIComboBox()
        Me.cboField2 = New Janus.Windows.EditControls.UIComboBox()
        Me.cboField1 = New Janus.Windows.EditControls.UIComboBox()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkContact.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 401)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(480, 55)
        '
        'radOptionStatic
        '
        Me.radOptionStatic.AutoSize = True
        Me.radOptionStatic.Location = New System.Drawing.Point(34, 194)
        Me.radOptionStatic.Name = "radOptionStatic"
        Me.radOptionStatic.Size = New System.Drawing.Size(392, 17)
        Me.radOptionStatic.TabIndex = 1
        Me.radOptionStatic.TabStop = True
        Me.radOptionStatic.Text = "Companies by Dynamic membership ( All Companies the contact is attached )"
        Me.radOptionStatic.UseVisualStyleBackColor = True
        '
        'radOptionDynamic
        '
        Me.radOptionDynamic.AutoSize = True
        Me.radOptionDynamic.Location = New System.Drawing.Point(34, 230)
        Me.radOptionDynamic.Name = "radOptionDynamic"
        Me.radOptionDynamic.Size = New System.Drawing.Size(441, 17)
        Me.radOptionDynamic.TabIndex = 2
        Me.radOptionDynamic.TabStop = True
        Me.radOptionDynamic.Text = "Companies by Static membership ( Only the company attached to the current contact" & _
    " )"
        Me.radOptionDynamic.UseVisualStyleBackColor = True
        '
        'radOptionBoth
        '
        Me.radOptionBoth.AutoSize = True
        Me.radOptionBoth.Location = New System.Drawing.Point(34, 266)
        Me.radOptionBoth.Name = "radOptionBoth"
        Me.radOptionBoth.Size = New System.Drawing.Size(196, 17)
        Me.radOptionBoth.TabIndex = 3
        Me.radOptionBoth.TabStop = True
        Me.radOptionBoth.Text = "Both Static and Dynamic Companies"
        Me.radOptionBoth.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(368, 13)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 6
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(262, 13)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 5
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstFields.Location = New System.Drawing.Point(194, 301)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(232, 76)
        Me.lstFields.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstFields.TabIndex = 179
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(34, 304)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(139, 13)
        Me.Label1.TabIndex = 180
        Me.Label1.Text = "Select email field to display:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(31, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 16)
        Me.Label2.TabIndex = 195
        Me.Label2.Text = "Colums:"
        '
        'chkEmail
        '
        Me.chkEmail.Location = New System.Drawing.Point(123, 67)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEmail.Properties.Appearance.Options.UseBackColor = True
        Me.chkEmail.Properties.Caption = "Display Email"
        Me.chkEmail.Size = New System.Drawing.Size(179, 20)
        Me.chkEmail.TabIndex = 194
        '
        'chkCompany
        '
        Me.chkCompany.Location = New System.Drawing.Point(123, 44)
        Me.chkCompany.Name = "chkCompany"
        Me.chkCompany.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCompany.Properties.Appearance.Options.UseBackColor = True
        Me.chkCompany.Properties.Caption = "Display Company"
        Me.chkCompany.Size = New System.Drawing.Size(179, 20)
        Me.chkCompany.TabIndex = 193
        '
        'chkContact
        '
        Me.chkContact.Location = New System.Drawing.Point(123, 20)
        Me.chkContact.Name = "chkContact"
        Me.chkContact.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkContact.Properties.Appearance.Options.UseBackColor = True
        Me.chkContact.Properties.Caption = "Display Contact Name"
        Me.chkContact.Size = New System.Drawing.Size(179, 20)
        Me.chkContact.TabIndex = 192
        '
        'cboField3
        '
        Me.cboField3.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboField3.Location = New System.Drawing.Point(123, 149)
        Me.cboField3.Name = "cboField3"
        Me.cboField3.Size = New System.Drawing.Size(234, 21)
        Me.cboField3.TabIndex = 191
        '
        'cboField2
        '
        Me.cboField2.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboField2.Location = New System.Drawing.Point(123, 122)
        Me.cboField2.Name = "cboField2"
        Me.cboField2.Size = New System.Drawing.Size(234, 21)
        Me.cboField2.TabIndex = 190
        '
        'cboField1
        '
        Me.cboField1.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboField1.Location = New System.Drawing.Point(123, 95)
        Me.cboField1.Name = "cboField1"
        Me.cboField1.Size = New System.Drawing.Size(234, 21)
        Me.cboField1.TabIndex = 189
        '
        'wzdSelectCompanyType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 456)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkEmail)
        Me.Controls.Add(Me.chkCompany)
        Me.Controls.Add(Me.chkContact)
        Me.Controls.Add(Me.cboField3)
        Me.Controls.Add(Me.cboField2)
        Me.Controls.Add(Me.cboField1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstFields)
        Me.Controls.Add(Me.radOptionBoth)
        Me.Controls.Add(Me.radOptionDynamic)
        Me.Controls.Add(Me.radOptionStatic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdSelectCompanyType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Company Type"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.radOptionStatic, 0)
        Me.Controls.SetChildIndex(Me.radOptionDynamic, 0)
        Me.Controls.SetChildIndex(Me.radOptionBoth, 0)
        Me.Controls.SetChildIndex(Me.lstFields, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.cboField1, 0)
        Me.Controls.SetChildIndex(Me.cboField2, 0)
        Me.Controls.SetChildIndex(Me.cboField3, 0)
        Me.Controls.SetChildIndex(Me.chkContact, 0)
        Me.Controls.SetChildIndex(Me.chkCompany, 0)
        Me.Controls.SetChildIndex(Me.chkEmail, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkContact.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents radOptionStatic As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionDynamic As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionBoth As System.Windows.Forms.RadioButton
    Friend WithEvents lstFields As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkEmail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCompany As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkContact As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboField3 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboField2 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboField1 As Janus.Windows.EditControls.UIComboBox
End Class
