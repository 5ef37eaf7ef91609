<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdSelectMultiSelectField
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
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.lstFields = New DevExpress.XtraEditors.ListBoxControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkMultiColumn = New System.Windows.Forms.CheckBox()
        Me.lblFontColor = New System.Windows.Forms.Label()
        Me.edtBackColor = New DevExpress.XtraEditors.ColorPickEdit()
        Me.cboCheckStyle = New Janus.Windows.EditControls.UIComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiBtnNew = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtBackColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnNew)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 434)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(327, 55)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(230, 13)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnCancel.TabIndex = 4
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(139, 13)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnOK.TabIndex = 3
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lstFields.Appearance.Options.UseForeColor = True
        Me.lstFields.Location = New System.Drawing.Point(12, 26)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(303, 222)
        Me.lstFields.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(315, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Select field in the database"
        '
        'chkMultiColumn
        '
        Me.chkMultiColumn.AutoSize = True
        Me.chkMultiColumn.Location = New System.Drawing.Point(14, 341)
        Me.chkMultiColumn.Name = "chkMultiColumn"
        Me.chkMultiColumn.Size = New System.Drawing.Size(142, 17)
        Me.chkMultiColumn.TabIndex = 6
        Me.chkMultiColumn.Text = "Display Multiple Columns"
        Me.chkMultiColumn.UseVisualStyleBackColor = True
        '
        'lblFontColor
        '
        Me.lblFontColor.AutoSize = True
        Me.lblFontColor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontColor.Location = New System.Drawing.Point(14, 372)
        Me.lblFontColor.Name = "lblFontColor"
        Me.lblFontColor.Size = New System.Drawing.Size(76, 13)
        Me.lblFontColor.TabIndex = 183
        Me.lblFontColor.Text = "Selected Color"
        Me.lblFontColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'edtBackColor
        '
        Me.edtBackColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtBackColor.EditValue = System.Drawing.Color.Empty
        Me.edtBackColor.Location = New System.Drawing.Point(96, 369)
        Me.edtBackColor.Name = "edtBackColor"
        Me.edtBackColor.Properties.AutoHeight = False
        Me.edtBackColor.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtBackColor.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.edtBackColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtBackColor.Size = New System.Drawing.Size(219, 23)
        Me.edtBackColor.TabIndex = 182
        '
        'cboCheckStyle
        '
        Me.cboCheckStyle.ComboStyle = Janus.Windows.EditControls.ComboStyle.ReadOnlyList
        Me.cboCheckStyle.Location = New System.Drawing.Point(162, 339)
        Me.cboCheckStyle.Name = "cboCheckStyle"
        Me.cboCheckStyle.Size = New System.Drawing.Size(73, 21)
        Me.cboCheckStyle.TabIndex = 184
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(14, 261)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(301, 55)
        Me.Label2.TabIndex = 185
        Me.Label2.Text = "NOTE - Only fields with multi-select drop down boxes are available for this contr" & _
            "ol."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uiBtnNew
        '
        Me.uiBtnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNew.Location = New System.Drawing.Point(12, 13)
        Me.uiBtnNew.Name = "uiBtnNew"
        Me.uiBtnNew.Size = New System.Drawing.Size(87, 30)
        Me.uiBtnNew.TabIndex = 5
        Me.uiBtnNew.Text = "New Field"
        Me.uiBtnNew.UseVisualStyleBackColor = True
        '
        'wzdSelectMultiSelectField
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 489)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboCheckStyle)
        Me.Controls.Add(Me.lblFontColor)
        Me.Controls.Add(Me.edtBackColor)
        Me.Controls.Add(Me.chkMultiColumn)
        Me.Controls.Add(Me.lstFields)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdSelectMultiSelectField"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Field"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.lstFields, 0)
        Me.Controls.SetChildIndex(Me.chkMultiColumn, 0)
        Me.Controls.SetChildIndex(Me.edtBackColor, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.lblFontColor, 0)
        Me.Controls.SetChildIndex(Me.cboCheckStyle, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtBackColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents lstFields As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents chkMultiColumn As System.Windows.Forms.CheckBox
    Private WithEvents lblFontColor As System.Windows.Forms.Label
    Private WithEvents edtBackColor As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents cboCheckStyle As Janus.Windows.EditControls.UIComboBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uiBtnNew As Gallanex.Common.UI.ImpactControls.iButton
End Class
