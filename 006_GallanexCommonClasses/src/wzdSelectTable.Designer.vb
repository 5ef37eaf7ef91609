<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdSelectTable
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
        Me.lstCustomTables = New System.Windows.Forms.ListBox()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.chkEdit = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnImageRemove = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnDesign = New DevExpress.XtraEditors.DropDownButton()
        Me.btnImage = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.txtButtonText = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 332)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(327, 55)
        '
        'lstCustomTables
        '
        Me.lstCustomTables.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCustomTables.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCustomTables.ItemHeight = 16
        Me.lstCustomTables.Location = New System.Drawing.Point(64, 219)
        Me.lstCustomTables.Name = "lstCustomTables"
        Me.lstCustomTables.Size = New System.Drawing.Size(246, 84)
        Me.lstCustomTables.Sorted = True
        Me.lstCustomTables.TabIndex = 1
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(109, 13)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 3
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(215, 13)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 4
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'chkEdit
        '
        Me.chkEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkEdit.AutoSize = True
        Me.chkEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEdit.Location = New System.Drawing.Point(64, 176)
        Me.chkEdit.Name = "chkEdit"
        Me.chkEdit.Size = New System.Drawing.Size(160, 17)
        Me.chkEdit.TabIndex = 2
        Me.chkEdit.Text = "Edit the record after creating"
        Me.chkEdit.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(19, 123)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 257
        Me.Label9.Text = "Image:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 256
        Me.Label7.Text = "Preview:"
        '
        'btnImageRemove
        '
        Me.btnImageRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageRemove.Location = New System.Drawing.Point(227, 117)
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
        Me.uiBtnDesign.Location = New System.Drawing.Point(64, 22)
        Me.uiBtnDesign.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDesign.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnDesign.Name = "uiBtnDesign"
        Me.uiBtnDesign.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDesign.Size = New System.Drawing.Size(157, 37)
        Me.uiBtnDesign.TabIndex = 254
        '
        'btnImage
        '
        Me.btnImage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImage.Location = New System.Drawing.Point(64, 117)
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
        Me.txtButtonText.Location = New System.Drawing.Point(64, 82)
        Me.txtButtonText.MultiLine = False
        Me.txtButtonText.Name = "txtButtonText"
        Me.txtButtonText.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtButtonText.ShowLabel = False
        Me.txtButtonText.Size = New System.Drawing.Size(157, 24)
        Me.txtButtonText.SoftenUnFocus = True
        Me.txtButtonText.TabIndex = 252
        Me.txtButtonText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.Value = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(27, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 251
        Me.Label5.Text = "Text:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 258
        Me.Label1.Text = "Actions:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 223)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 259
        Me.Label2.Text = "Table:"
        '
        'wzdSelectTable
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(327, 387)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnImageRemove)
        Me.Controls.Add(Me.uiBtnDesign)
        Me.Controls.Add(Me.btnImage)
        Me.Controls.Add(Me.txtButtonText)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkEdit)
        Me.Controls.Add(Me.lstCustomTables)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdSelectTable"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Table Property"
        Me.Controls.SetChildIndex(Me.lstCustomTables, 0)
        Me.Controls.SetChildIndex(Me.chkEdit, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtButtonText, 0)
        Me.Controls.SetChildIndex(Me.btnImage, 0)
        Me.Controls.SetChildIndex(Me.uiBtnDesign, 0)
        Me.Controls.SetChildIndex(Me.btnImageRemove, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lstCustomTables As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnOK As UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As UI.ImpactControls.iButton
    Friend WithEvents chkEdit As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnImageRemove As UI.ImpactControls.iButton
    Friend WithEvents uiBtnDesign As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage As UI.ImpactControls.iButton
    Friend WithEvents txtButtonText As CustomControls.TextBoxRounded
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
