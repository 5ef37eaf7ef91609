<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpactEditModule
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
    Private Sub InitializeComponent()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.IButton1 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.btnChangeImage = New DevExpress.XtraEditors.DropDownButton()
        Me.txtNameDisplay = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.txtNameOriginal = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 175)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(354, 55)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(265, 13)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(77, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(182, 13)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(77, 30)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 197
        Me.Label2.Text = "Display Name:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 199
        Me.Label3.Text = "View Name:"
        '
        'IButton1
        '
        Me.IButton1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.IButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IButton1.Location = New System.Drawing.Point(235, 114)
        Me.IButton1.Name = "IButton1"
        Me.IButton1.Size = New System.Drawing.Size(60, 42)
        Me.IButton1.TabIndex = 201
        Me.IButton1.Text = "Reset"
        Me.IButton1.UseVisualStyleBackColor = True
        '
        'btnChangeImage
        '
        Me.btnChangeImage.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnChangeImage.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnChangeImage.Location = New System.Drawing.Point(122, 114)
        Me.btnChangeImage.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnChangeImage.LookAndFeel.UseWindowsXPTheme = True
        Me.btnChangeImage.Name = "btnChangeImage"
        Me.btnChangeImage.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnChangeImage.Size = New System.Drawing.Size(107, 42)
        Me.btnChangeImage.TabIndex = 280
        Me.btnChangeImage.Text = "Select"
        '
        'txtNameDisplay
        '
        Me.txtNameDisplay.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNameDisplay.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNameDisplay.BackGroundColor = System.Drawing.Color.White
        Me.txtNameDisplay.BorderColor = System.Drawing.Color.DarkGray
        Me.txtNameDisplay.BorderSize = 1
        Me.txtNameDisplay.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNameDisplay.CornerDiameter = 4
        Me.txtNameDisplay.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Text
        Me.txtNameDisplay.DateValue = New Date(CType(0, Long))
        Me.txtNameDisplay.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNameDisplay.FontColor = System.Drawing.Color.Black
        Me.txtNameDisplay.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNameDisplay.hasPickList = False
        Me.txtNameDisplay.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.SoftenFocus
        Me.txtNameDisplay.isReadOnly = False
        Me.txtNameDisplay.LabelText = Nothing
        Me.txtNameDisplay.LabelWidth = 90
        Me.txtNameDisplay.LayoutFieldText = ""
        Me.txtNameDisplay.LayoutLabelText = ""
        Me.txtNameDisplay.Location = New System.Drawing.Point(122, 71)
        Me.txtNameDisplay.MultiLine = False
        Me.txtNameDisplay.Name = "txtNameDisplay"
        Me.txtNameDisplay.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtNameDisplay.ShowLabel = False
        Me.txtNameDisplay.Size = New System.Drawing.Size(173, 22)
        Me.txtNameDisplay.SoftenUnFocus = True
        Me.txtNameDisplay.TabIndex = 281
        Me.txtNameDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNameDisplay.Value = ""
        '
        'txtNameOriginal
        '
        Me.txtNameOriginal.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNameOriginal.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNameOriginal.BackGroundColor = System.Drawing.Color.WhiteSmoke
        Me.txtNameOriginal.BorderColor = System.Drawing.Color.DarkGray
        Me.txtNameOriginal.BorderSize = 1
        Me.txtNameOriginal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNameOriginal.CornerDiameter = 4
        Me.txtNameOriginal.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Text
        Me.txtNameOriginal.DateValue = New Date(CType(0, Long))
        Me.txtNameOriginal.Enabled = False
        Me.txtNameOriginal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNameOriginal.FontColor = System.Drawing.Color.Black
        Me.txtNameOriginal.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNameOriginal.hasPickList = False
        Me.txtNameOriginal.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.SoftenFocus
        Me.txtNameOriginal.isReadOnly = False
        Me.txtNameOriginal.LabelText = Nothing
        Me.txtNameOriginal.LabelWidth = 90
        Me.txtNameOriginal.LayoutFieldText = ""
        Me.txtNameOriginal.LayoutLabelText = ""
        Me.txtNameOriginal.Location = New System.Drawing.Point(122, 29)
        Me.txtNameOriginal.MultiLine = False
        Me.txtNameOriginal.Name = "txtNameOriginal"
        Me.txtNameOriginal.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtNameOriginal.ShowLabel = False
        Me.txtNameOriginal.Size = New System.Drawing.Size(173, 22)
        Me.txtNameOriginal.SoftenUnFocus = True
        Me.txtNameOriginal.TabIndex = 282
        Me.txtNameOriginal.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNameOriginal.Value = ""
        '
        'frmAboutImpactEditModule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(354, 230)
        Me.Controls.Add(Me.txtNameOriginal)
        Me.Controls.Add(Me.txtNameDisplay)
        Me.Controls.Add(Me.btnChangeImage)
        Me.Controls.Add(Me.IButton1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmAboutImpactEditModule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.IButton1, 0)
        Me.Controls.SetChildIndex(Me.btnChangeImage, 0)
        Me.Controls.SetChildIndex(Me.txtNameDisplay, 0)
        Me.Controls.SetChildIndex(Me.txtNameOriginal, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents IButton1 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnChangeImage As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents txtNameDisplay As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents txtNameOriginal As Gallanex.Common.Classes.CustomControls.TextBoxRounded
End Class
