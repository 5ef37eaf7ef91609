<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdSelectMathFunction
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
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.lstMathFunctions = New System.Windows.Forms.ListBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnImageRemove = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnDesign = New DevExpress.XtraEditors.DropDownButton()
        Me.btnImage = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.txtButtonText = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.ButtonCancel)
        Me.pnlBottonMaster.Controls.Add(Me.ButtonOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 321)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(294, 55)
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancel.Location = New System.Drawing.Point(182, 13)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(100, 30)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Enabled = False
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOK.Location = New System.Drawing.Point(67, 13)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(100, 30)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'lstMathFunctions
        '
        Me.lstMathFunctions.FormattingEnabled = True
        Me.lstMathFunctions.Location = New System.Drawing.Point(68, 181)
        Me.lstMathFunctions.Name = "lstMathFunctions"
        Me.lstMathFunctions.Size = New System.Drawing.Size(197, 121)
        Me.lstMathFunctions.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 126)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 257
        Me.Label9.Text = "Image:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 256
        Me.Label7.Text = "Preview:"
        '
        'btnImageRemove
        '
        Me.btnImageRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageRemove.Location = New System.Drawing.Point(184, 120)
        Me.btnImageRemove.Name = "btnImageRemove"
        Me.btnImageRemove.Size = New System.Drawing.Size(83, 26)
        Me.btnImageRemove.TabIndex = 255
        Me.btnImageRemove.Text = "Remove"
        Me.btnImageRemove.UseVisualStyleBackColor = True
        '
        'uiBtnDesign
        '
        Me.uiBtnDesign.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.uiBtnDesign.ImageOptions.ImageIndex = 2
        Me.uiBtnDesign.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnDesign.Location = New System.Drawing.Point(68, 25)
        Me.uiBtnDesign.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDesign.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnDesign.Name = "uiBtnDesign"
        Me.uiBtnDesign.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDesign.Size = New System.Drawing.Size(197, 37)
        Me.uiBtnDesign.TabIndex = 254
        '
        'btnImage
        '
        Me.btnImage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImage.Location = New System.Drawing.Point(68, 120)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Size = New System.Drawing.Size(110, 26)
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
        Me.txtButtonText.Location = New System.Drawing.Point(68, 85)
        Me.txtButtonText.MultiLine = False
        Me.txtButtonText.Name = "txtButtonText"
        Me.txtButtonText.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtButtonText.ShowLabel = False
        Me.txtButtonText.Size = New System.Drawing.Size(197, 24)
        Me.txtButtonText.SoftenUnFocus = True
        Me.txtButtonText.TabIndex = 252
        Me.txtButtonText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.Value = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 251
        Me.Label1.Text = "Text:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 181)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 258
        Me.Label2.Text = "Script:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(68, 163)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 13)
        Me.Label3.TabIndex = 259
        Me.Label3.Text = "Select exisiting script"
        '
        'wzdSelectMathFunction
        '
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(294, 376)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnImageRemove)
        Me.Controls.Add(Me.uiBtnDesign)
        Me.Controls.Add(Me.btnImage)
        Me.Controls.Add(Me.txtButtonText)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstMathFunctions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdSelectMathFunction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Math Function Property"
        Me.Controls.SetChildIndex(Me.lstMathFunctions, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtButtonText, 0)
        Me.Controls.SetChildIndex(Me.btnImage, 0)
        Me.Controls.SetChildIndex(Me.uiBtnDesign, 0)
        Me.Controls.SetChildIndex(Me.btnImageRemove, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents lstMathFunctions As System.Windows.Forms.ListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnImageRemove As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnDesign As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents txtButtonText As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
