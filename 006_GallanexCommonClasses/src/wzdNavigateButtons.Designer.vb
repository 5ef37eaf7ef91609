<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdNavigateButtons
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
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.uiBtnDesign = New DevExpress.XtraEditors.DropDownButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboViewName = New Janus.Windows.EditControls.UIComboBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.btnImageRemove = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.btnImage = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.txtButtonText = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.ButtonOK)
        Me.pnlBottonMaster.Controls.Add(Me.ButtonCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 206)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(364, 59)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(47, 150)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 259
        Me.Label9.Text = "Image:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(38, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 258
        Me.Label7.Text = "Preview:"
        '
        'uiBtnDesign
        '
        Me.uiBtnDesign.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnDesign.ImageOptions.ImageIndex = 2
        Me.uiBtnDesign.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnDesign.Location = New System.Drawing.Point(91, 28)
        Me.uiBtnDesign.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDesign.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnDesign.Name = "uiBtnDesign"
        Me.uiBtnDesign.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDesign.Size = New System.Drawing.Size(38, 37)
        Me.uiBtnDesign.TabIndex = 251
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(47, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 256
        Me.Label1.Text = "View:"
        '
        'cboViewName
        '
        Me.cboViewName.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboViewName.Location = New System.Drawing.Point(91, 109)
        Me.cboViewName.Name = "cboViewName"
        Me.cboViewName.Size = New System.Drawing.Size(157, 21)
        Me.cboViewName.TabIndex = 255
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOK.Location = New System.Drawing.Point(148, 17)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(100, 30)
        Me.ButtonOK.TabIndex = 260
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancel.Location = New System.Drawing.Point(254, 17)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(100, 30)
        Me.ButtonCancel.TabIndex = 261
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'btnImageRemove
        '
        Me.btnImageRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageRemove.Location = New System.Drawing.Point(254, 144)
        Me.btnImageRemove.Name = "btnImageRemove"
        Me.btnImageRemove.Size = New System.Drawing.Size(83, 26)
        Me.btnImageRemove.TabIndex = 254
        Me.btnImageRemove.Text = "Remove"
        Me.btnImageRemove.UseVisualStyleBackColor = True
        '
        'btnImage
        '
        Me.btnImage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImage.Location = New System.Drawing.Point(91, 144)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Size = New System.Drawing.Size(157, 26)
        Me.btnImage.TabIndex = 253
        Me.btnImage.Text = "Select Image"
        Me.btnImage.UseVisualStyleBackColor = True
        '
        'txtButtonText
        '
        Me.txtButtonText.AlignLabel = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtButtonText.AlignText = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.BackGroundColor = System.Drawing.Color.White
        Me.txtButtonText.BorderColor = System.Drawing.Color.DarkGray
        Me.txtButtonText.BorderSize = 1
        Me.txtButtonText.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtButtonText.CornerDiameter = 4
        Me.txtButtonText.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtButtonText.DateValue = New Date(CType(0, Long))
        Me.txtButtonText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.FontColor = System.Drawing.Color.Black
        Me.txtButtonText.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.hasPickList = False
        Me.txtButtonText.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtButtonText.isReadOnly = False
        Me.txtButtonText.LabelText = Nothing
        Me.txtButtonText.LabelWidth = 90
        Me.txtButtonText.LayoutFieldText = ""
        Me.txtButtonText.LayoutLabelText = ""
        Me.txtButtonText.Location = New System.Drawing.Point(91, 76)
        Me.txtButtonText.MultiLine = False
        Me.txtButtonText.Name = "txtButtonText"
        Me.txtButtonText.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtButtonText.ShowLabel = False
        Me.txtButtonText.Size = New System.Drawing.Size(157, 24)
        Me.txtButtonText.SoftenUnFocus = True
        Me.txtButtonText.TabIndex = 260
        Me.txtButtonText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.UseSystemPasswordChar = False
        Me.txtButtonText.Value = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(55, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 261
        Me.Label5.Text = "Text:"
        '
        'wzdNavigateButtons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 265)
        Me.Controls.Add(Me.txtButtonText)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnImageRemove)
        Me.Controls.Add(Me.uiBtnDesign)
        Me.Controls.Add(Me.btnImage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboViewName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdNavigateButtons"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Navigate Button"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.cboViewName, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnImage, 0)
        Me.Controls.SetChildIndex(Me.uiBtnDesign, 0)
        Me.Controls.SetChildIndex(Me.btnImageRemove, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtButtonText, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label9 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents btnImageRemove As UI.ImpactControls.iButton
    Friend WithEvents uiBtnDesign As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage As UI.ImpactControls.iButton
    Friend WithEvents Label1 As Label
    Friend WithEvents cboViewName As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents txtButtonText As CustomControls.TextBoxRounded
    Friend WithEvents Label5 As Label
End Class
