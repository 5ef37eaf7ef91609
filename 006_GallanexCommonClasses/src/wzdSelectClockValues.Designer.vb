<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdSelectClockValues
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
        Dim UiComboBoxItem43 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem44 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem45 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Me.lstFields = New DevExpress.XtraEditors.ListBoxControl
        Me.lblFontColor = New System.Windows.Forms.Label
        Me.edtBackColor = New DevExpress.XtraEditors.ColorPickEdit
        Me.cboClockStyle = New Janus.Windows.EditControls.UIComboBox
        Me.uiBtnNew = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiRadLocal = New Janus.Windows.EditControls.UIRadioButton
        Me.uiRadField = New Janus.Windows.EditControls.UIRadioButton
        Me.uiRadWorld = New Janus.Windows.EditControls.UIRadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkShowSeconds = New DevExpress.XtraEditors.CheckEdit
        Me.lblGeoCodeheader = New DevExpress.XtraEditors.LabelControl
        Me.lblGeoCodeheader2 = New DevExpress.XtraEditors.LabelControl
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtBackColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowSeconds.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnNew)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 132)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(331, 55)
        '
        'lstFields
        '
        Me.lstFields.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lstFields.Appearance.Options.UseForeColor = True
        Me.lstFields.Location = New System.Drawing.Point(378, 123)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(104, 40)
        Me.lstFields.TabIndex = 4
        Me.lstFields.Visible = False
        '
        'lblFontColor
        '
        Me.lblFontColor.AutoSize = True
        Me.lblFontColor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontColor.Location = New System.Drawing.Point(327, 172)
        Me.lblFontColor.Name = "lblFontColor"
        Me.lblFontColor.Size = New System.Drawing.Size(32, 13)
        Me.lblFontColor.TabIndex = 183
        Me.lblFontColor.Text = "Color"
        Me.lblFontColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFontColor.Visible = False
        '
        'edtBackColor
        '
        Me.edtBackColor.EditValue = System.Drawing.Color.Empty
        Me.edtBackColor.Location = New System.Drawing.Point(378, 169)
        Me.edtBackColor.Name = "edtBackColor"
        Me.edtBackColor.Properties.AutoHeight = False
        Me.edtBackColor.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtBackColor.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.edtBackColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtBackColor.Size = New System.Drawing.Size(237, 23)
        Me.edtBackColor.TabIndex = 182
        Me.edtBackColor.Visible = False
        '
        'cboClockStyle
        '
        Me.cboClockStyle.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem43.FormatStyle.Alpha = 0
        UiComboBoxItem43.IsSeparator = False
        UiComboBoxItem43.Text = "Analog"
        UiComboBoxItem43.Value = "Analog"
        UiComboBoxItem44.FormatStyle.Alpha = 0
        UiComboBoxItem44.IsSeparator = False
        UiComboBoxItem44.Text = "Digital"
        UiComboBoxItem44.Value = "Digital"
        UiComboBoxItem45.FormatStyle.Alpha = 0
        UiComboBoxItem45.IsSeparator = False
        UiComboBoxItem45.Text = "Both"
        UiComboBoxItem45.Value = "Both"
        Me.cboClockStyle.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem43, UiComboBoxItem44, UiComboBoxItem45})
        Me.cboClockStyle.Location = New System.Drawing.Point(62, 23)
        Me.cboClockStyle.Name = "cboClockStyle"
        Me.cboClockStyle.Size = New System.Drawing.Size(237, 21)
        Me.cboClockStyle.TabIndex = 184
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
        Me.uiBtnNew.Visible = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(234, 13)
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
        Me.uiBtnOK.Location = New System.Drawing.Point(143, 13)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnOK.TabIndex = 3
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiRadLocal
        '
        Me.uiRadLocal.Location = New System.Drawing.Point(378, 24)
        Me.uiRadLocal.Name = "uiRadLocal"
        Me.uiRadLocal.Size = New System.Drawing.Size(154, 23)
        Me.uiRadLocal.TabIndex = 186
        Me.uiRadLocal.Text = "Contact Local Time"
        Me.uiRadLocal.Visible = False
        '
        'uiRadField
        '
        Me.uiRadField.Location = New System.Drawing.Point(378, 82)
        Me.uiRadField.Name = "uiRadField"
        Me.uiRadField.Size = New System.Drawing.Size(104, 23)
        Me.uiRadField.TabIndex = 187
        Me.uiRadField.Text = "From a Field"
        Me.uiRadField.Visible = False
        '
        'uiRadWorld
        '
        Me.uiRadWorld.Location = New System.Drawing.Point(378, 53)
        Me.uiRadWorld.Name = "uiRadWorld"
        Me.uiRadWorld.Size = New System.Drawing.Size(104, 23)
        Me.uiRadWorld.TabIndex = 188
        Me.uiRadWorld.Text = "World Time"
        Me.uiRadWorld.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 189
        Me.Label1.Text = "Style"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(327, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 190
        Me.Label2.Text = "Display"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Visible = False
        '
        'chkShowSeconds
        '
        Me.chkShowSeconds.Location = New System.Drawing.Point(62, 55)
        Me.chkShowSeconds.Name = "chkShowSeconds"
        Me.chkShowSeconds.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSeconds.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowSeconds.Properties.Caption = "Show Seconds"
        Me.chkShowSeconds.Size = New System.Drawing.Size(159, 20)
        Me.chkShowSeconds.TabIndex = 191
        '
        'lblGeoCodeheader
        '
        Me.lblGeoCodeheader.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblGeoCodeheader.Appearance.Options.UseForeColor = True
        Me.lblGeoCodeheader.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblGeoCodeheader.Location = New System.Drawing.Point(15, 82)
        Me.lblGeoCodeheader.Name = "lblGeoCodeheader"
        Me.lblGeoCodeheader.Size = New System.Drawing.Size(297, 17)
        Me.lblGeoCodeheader.TabIndex = 223
        Me.lblGeoCodeheader.Text = "Fields Longitude and Latitude must be installed for the clock."
        '
        'lblGeoCodeheader2
        '
        Me.lblGeoCodeheader2.Location = New System.Drawing.Point(15, 102)
        Me.lblGeoCodeheader2.Name = "lblGeoCodeheader2"
        Me.lblGeoCodeheader2.Size = New System.Drawing.Size(273, 13)
        Me.lblGeoCodeheader2.TabIndex = 224
        Me.lblGeoCodeheader2.Text = "Open the Impact Setting and click on the 'Radius' button."
        '
        'wzdSelectClockValues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(331, 187)
        Me.Controls.Add(Me.lblGeoCodeheader)
        Me.Controls.Add(Me.lblGeoCodeheader2)
        Me.Controls.Add(Me.chkShowSeconds)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uiRadWorld)
        Me.Controls.Add(Me.uiRadField)
        Me.Controls.Add(Me.uiRadLocal)
        Me.Controls.Add(Me.cboClockStyle)
        Me.Controls.Add(Me.lblFontColor)
        Me.Controls.Add(Me.edtBackColor)
        Me.Controls.Add(Me.lstFields)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdSelectClockValues"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Field"
        Me.Controls.SetChildIndex(Me.lstFields, 0)
        Me.Controls.SetChildIndex(Me.edtBackColor, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.lblFontColor, 0)
        Me.Controls.SetChildIndex(Me.cboClockStyle, 0)
        Me.Controls.SetChildIndex(Me.uiRadLocal, 0)
        Me.Controls.SetChildIndex(Me.uiRadField, 0)
        Me.Controls.SetChildIndex(Me.uiRadWorld, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.chkShowSeconds, 0)
        Me.Controls.SetChildIndex(Me.lblGeoCodeheader2, 0)
        Me.Controls.SetChildIndex(Me.lblGeoCodeheader, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtBackColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowSeconds.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents lstFields As DevExpress.XtraEditors.ListBoxControl
    Private WithEvents lblFontColor As System.Windows.Forms.Label
    Private WithEvents edtBackColor As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents cboClockStyle As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents uiBtnNew As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiRadLocal As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadField As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadWorld As Janus.Windows.EditControls.UIRadioButton
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkShowSeconds As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblGeoCodeheader As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblGeoCodeheader2 As DevExpress.XtraEditors.LabelControl
End Class
