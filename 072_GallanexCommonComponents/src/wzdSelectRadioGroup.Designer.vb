<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class wzdSelectRadioGroup
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim RadioGroupItem1 As DevExpress.XtraEditors.Controls.RadioGroupItem = New DevExpress.XtraEditors.Controls.RadioGroupItem()
        Dim RadioGroupItem2 As DevExpress.XtraEditors.Controls.RadioGroupItem = New DevExpress.XtraEditors.Controls.RadioGroupItem()
        Dim RadioGroupItem3 As DevExpress.XtraEditors.Controls.RadioGroupItem = New DevExpress.XtraEditors.Controls.RadioGroupItem()
        Dim RadioGroupItem4 As DevExpress.XtraEditors.Controls.RadioGroupItem = New DevExpress.XtraEditors.Controls.RadioGroupItem()
        Dim RadioGroupItem5 As DevExpress.XtraEditors.Controls.RadioGroupItem = New DevExpress.XtraEditors.Controls.RadioGroupItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstFields = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup()
        Me.spinColumns = New DevExpress.XtraEditors.SpinEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.txtItems = New System.Windows.Forms.TextBox()
        Me.uiBtnUpdate = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinColumns.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.Button2)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 514)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(407, 65)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(27, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 16)
        Me.Label1.TabIndex = 185
        Me.Label1.Text = "Select a field"
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.Location = New System.Drawing.Point(26, 55)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(354, 153)
        Me.lstFields.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstFields.TabIndex = 184
        '
        'RadioGroup1
        '
        Me.RadioGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioGroup1.Location = New System.Drawing.Point(107, 218)
        Me.RadioGroup1.Name = "RadioGroup1"
        Me.RadioGroup1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.RadioGroup1.Properties.Columns = 1
        RadioGroupItem1.AccessibleName = "red"
        RadioGroupItem1.Description = "red"
        RadioGroupItem1.Value = Nothing
        RadioGroupItem2.AccessibleName = "green"
        RadioGroupItem2.Description = "green"
        RadioGroupItem2.Value = Nothing
        RadioGroupItem3.AccessibleName = "blue"
        RadioGroupItem3.Description = "blue"
        RadioGroupItem3.Value = Nothing
        RadioGroupItem4.AccessibleName = "orange"
        RadioGroupItem4.Description = "orange"
        RadioGroupItem4.Value = Nothing
        RadioGroupItem5.AccessibleName = "yellow"
        RadioGroupItem5.Description = "yellow"
        RadioGroupItem5.Value = Nothing
        Me.RadioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {RadioGroupItem1, RadioGroupItem2, RadioGroupItem3, RadioGroupItem4, RadioGroupItem5})
        Me.RadioGroup1.Size = New System.Drawing.Size(273, 113)
        Me.RadioGroup1.TabIndex = 186
        '
        'spinColumns
        '
        Me.spinColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.spinColumns.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spinColumns.Location = New System.Drawing.Point(107, 484)
        Me.spinColumns.Name = "spinColumns"
        Me.spinColumns.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spinColumns.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.spinColumns.Properties.IsFloatValue = False
        Me.spinColumns.Properties.MaxValue = New Decimal(New Integer() {3, 0, 0, 0})
        Me.spinColumns.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spinColumns.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.spinColumns.Size = New System.Drawing.Size(84, 20)
        Me.spinColumns.TabIndex = 188
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(50, 487)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 200
        Me.Label7.Text = "Columns:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 346)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 203
        Me.Label3.Text = "Items:"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(35, 23)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 30)
        Me.Button2.TabIndex = 208
        Me.Button2.Text = "New"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(310, 23)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnCancel.TabIndex = 207
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(219, 23)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnOK.TabIndex = 206
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'txtItems
        '
        Me.txtItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtItems.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtItems.Location = New System.Drawing.Point(107, 344)
        Me.txtItems.Multiline = True
        Me.txtItems.Name = "txtItems"
        Me.txtItems.Size = New System.Drawing.Size(197, 127)
        Me.txtItems.TabIndex = 204
        '
        'uiBtnUpdate
        '
        Me.uiBtnUpdate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnUpdate.Location = New System.Drawing.Point(313, 451)
        Me.uiBtnUpdate.Name = "uiBtnUpdate"
        Me.uiBtnUpdate.Size = New System.Drawing.Size(82, 23)
        Me.uiBtnUpdate.TabIndex = 205
        Me.uiBtnUpdate.Text = "Update"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(50, 218)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 206
        Me.Label2.Text = "Sample:"
        '
        'wzdSelectRadioGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 579)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.uiBtnUpdate)
        Me.Controls.Add(Me.txtItems)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.spinColumns)
        Me.Controls.Add(Me.RadioGroup1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstFields)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdSelectRadioGroup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Radio Group Properties"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.lstFields, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.RadioGroup1, 0)
        Me.Controls.SetChildIndex(Me.spinColumns, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtItems, 0)
        Me.Controls.SetChildIndex(Me.uiBtnUpdate, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinColumns.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents lstFields As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents RadioGroup1 As DevExpress.XtraEditors.RadioGroup
    Private WithEvents spinColumns As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label7 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents uiBtnCancel As Button
    Friend WithEvents uiBtnOK As Button
    Friend WithEvents txtItems As TextBox
    Private WithEvents uiBtnUpdate As Button
    Friend WithEvents Label2 As Label
End Class
