<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UsernameLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.UsernameLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtUser = New Global.Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.txtPassword = New Global.Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDBName = New Global.Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.SuspendLayout()
        '
        'UsernameLabel
        '
        Me.UsernameLabel.BackColor = System.Drawing.Color.Transparent
        Me.UsernameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UsernameLabel.Location = New System.Drawing.Point(12, 65)
        Me.UsernameLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.UsernameLabel.Name = "UsernameLabel"
        Me.UsernameLabel.Size = New System.Drawing.Size(69, 21)
        Me.UsernameLabel.TabIndex = 6
        Me.UsernameLabel.Text = "User:"
        Me.UsernameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PasswordLabel
        '
        Me.PasswordLabel.BackColor = System.Drawing.Color.Transparent
        Me.PasswordLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PasswordLabel.Location = New System.Drawing.Point(12, 102)
        Me.PasswordLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(69, 21)
        Me.PasswordLabel.TabIndex = 7
        Me.PasswordLabel.Text = "Password:"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.Location = New System.Drawing.Point(109, 142)
        Me.uiBtnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(116, 37)
        Me.uiBtnOK.TabIndex = 2
        Me.uiBtnOK.Text = "&OK"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(232, 142)
        Me.uiBtnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(116, 37)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Calendar_Next.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Calendar_Previous.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Navigation_Delete.bmp")
        Me.ImageList1.Images.SetKeyName(3, "checkMarkGreen.bmp")
        '
        'txtUser
        '
        Me.txtUser.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUser.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUser.BackGroundColor = System.Drawing.Color.White
        Me.txtUser.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtUser.BorderSize = 1
        Me.txtUser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUser.CornerDiameter = 4
        Me.txtUser.DataType = Global.Gallanex.Common.Classes.CustomControls.DataTypes.Text
        Me.txtUser.DateValue = New Date(0L)
        Me.txtUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUser.FontColor = System.Drawing.Color.Black
        Me.txtUser.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUser.hasPickList = False
        Me.txtUser.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Border_ActiveFocus
        Me.txtUser.isReadOnly = False
        Me.txtUser.LabelText = Nothing
        Me.txtUser.LabelWidth = 90
        Me.txtUser.LayoutFieldText = ""
        Me.txtUser.LayoutLabelText = ""
        Me.txtUser.Location = New System.Drawing.Point(85, 60)
        Me.txtUser.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUser.MultiLine = False
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Padding = New System.Windows.Forms.Padding(4, 3, 6, 3)
        Me.txtUser.ShowLabel = False
        Me.txtUser.Size = New System.Drawing.Size(262, 27)
        Me.txtUser.SoftenUnFocus = True
        Me.txtUser.TabIndex = 0
        Me.txtUser.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUser.UseSystemPasswordChar = False
        Me.txtUser.Value = ""
        '
        'txtPassword
        '
        Me.txtPassword.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPassword.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.BackGroundColor = System.Drawing.Color.White
        Me.txtPassword.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtPassword.BorderSize = 1
        Me.txtPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPassword.CornerDiameter = 4
        Me.txtPassword.DataType = Global.Gallanex.Common.Classes.CustomControls.DataTypes.Text
        Me.txtPassword.DateValue = New Date(0L)
        Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.FontColor = System.Drawing.Color.Black
        Me.txtPassword.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.hasPickList = False
        Me.txtPassword.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Border_ActiveFocus
        Me.txtPassword.isReadOnly = False
        Me.txtPassword.LabelText = Nothing
        Me.txtPassword.LabelWidth = 90
        Me.txtPassword.LayoutFieldText = ""
        Me.txtPassword.LayoutLabelText = ""
        Me.txtPassword.Location = New System.Drawing.Point(85, 97)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPassword.MultiLine = False
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Padding = New System.Windows.Forms.Padding(4, 3, 6, 3)
        Me.txtPassword.ShowLabel = False
        Me.txtPassword.Size = New System.Drawing.Size(262, 27)
        Me.txtPassword.SoftenUnFocus = True
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.UseSystemPasswordChar = True
        Me.txtPassword.Value = ""
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 21)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Database:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDBName
        '
        Me.txtDBName.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDBName.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDBName.BackGroundColor = System.Drawing.Color.White
        Me.txtDBName.BorderColor = System.Drawing.Color.Gray
        Me.txtDBName.BorderSize = 1
        Me.txtDBName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDBName.CornerDiameter = 4
        Me.txtDBName.DataType = Global.Gallanex.Common.Classes.CustomControls.DataTypes.Text
        Me.txtDBName.DateValue = New Date(0L)
        Me.txtDBName.Enabled = False
        Me.txtDBName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDBName.FontColor = System.Drawing.Color.Black
        Me.txtDBName.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDBName.hasPickList = False
        Me.txtDBName.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Border_ActiveFocus
        Me.txtDBName.isReadOnly = False
        Me.txtDBName.LabelText = Nothing
        Me.txtDBName.LabelWidth = 90
        Me.txtDBName.LayoutFieldText = ""
        Me.txtDBName.LayoutLabelText = ""
        Me.txtDBName.Location = New System.Drawing.Point(85, 13)
        Me.txtDBName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDBName.MultiLine = False
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Padding = New System.Windows.Forms.Padding(4, 3, 6, 3)
        Me.txtDBName.ShowLabel = False
        Me.txtDBName.Size = New System.Drawing.Size(262, 27)
        Me.txtDBName.SoftenUnFocus = True
        Me.txtDBName.TabIndex = 18
        Me.txtDBName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDBName.UseSystemPasswordChar = False
        Me.txtDBName.Value = ""
        '
        'frmLogin
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(361, 192)
        Me.Controls.Add(Me.txtDBName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.UsernameLabel)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Act Database Logon"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDBName As Global.Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Public WithEvents txtUser As Global.Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Public WithEvents txtPassword As Global.Gallanex.Common.Classes.CustomControls.TextBoxRounded
End Class
