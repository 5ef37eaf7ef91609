<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdSelectWebBrowser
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
        Me.txtWebAddress = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.btnInsertField = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.SuspendLayout()
        '
        'txtWebAddress
        '
        Me.txtWebAddress.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtWebAddress.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWebAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWebAddress.BackGroundColor = System.Drawing.Color.White
        Me.txtWebAddress.BorderColor = System.Drawing.Color.DarkGray
        Me.txtWebAddress.BorderSize = 1
        Me.txtWebAddress.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWebAddress.CornerDiameter = 4
        Me.txtWebAddress.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtWebAddress.DateValue = New Date(CType(0, Long))
        Me.txtWebAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebAddress.FontColor = System.Drawing.Color.Black
        Me.txtWebAddress.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebAddress.hasPickList = False
        Me.txtWebAddress.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtWebAddress.isReadOnly = False
        Me.txtWebAddress.LabelText = Nothing
        Me.txtWebAddress.LabelWidth = 90
        Me.txtWebAddress.LayoutFieldText = ""
        Me.txtWebAddress.LayoutLabelText = ""
        Me.txtWebAddress.Location = New System.Drawing.Point(23, 21)
        Me.txtWebAddress.MultiLine = False
        Me.txtWebAddress.Name = "txtWebAddress"
        Me.txtWebAddress.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtWebAddress.ShowLabel = False
        Me.txtWebAddress.Size = New System.Drawing.Size(543, 22)
        Me.txtWebAddress.SoftenUnFocus = True
        Me.txtWebAddress.TabIndex = 242
        Me.txtWebAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWebAddress.UseSystemPasswordChar = False
        Me.txtWebAddress.Value = ""
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(594, 70)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnCancel.TabIndex = 244
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(503, 70)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnOK.TabIndex = 243
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'btnInsertField
        '
        Me.btnInsertField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInsertField.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnInsertField.Location = New System.Drawing.Point(572, 20)
        Me.btnInsertField.Name = "btnInsertField"
        Me.btnInsertField.Size = New System.Drawing.Size(107, 24)
        Me.btnInsertField.TabIndex = 245
        Me.btnInsertField.Text = "Insert Field"
        Me.btnInsertField.UseVisualStyleBackColor = True
        '
        'wzdSelectWebBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(691, 112)
        Me.Controls.Add(Me.btnInsertField)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.txtWebAddress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "wzdSelectWebBrowser"
        Me.Text = "Navigation"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtWebAddress As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnInsertField As Gallanex.Common.UI.ImpactControls.iButton
End Class
