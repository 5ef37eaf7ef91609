Imports Gallanex.Common.Classes.CustomControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoginSimple
    Inherits FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoginSimple))
        Me.UsernameLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.UsernameTextBox = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.PasswordTextBox = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.OK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Cancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.Cancel)
        Me.pnlBottonMaster.Controls.Add(Me.OK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 162)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(372, 56)
        Me.pnlBottonMaster.TabIndex = 2
        '
        'UsernameLabel
        '
        Me.UsernameLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsernameLabel.Location = New System.Drawing.Point(61, 72)
        Me.UsernameLabel.Name = "UsernameLabel"
        Me.UsernameLabel.Size = New System.Drawing.Size(76, 23)
        Me.UsernameLabel.TabIndex = 0
        Me.UsernameLabel.Text = "User name:"
        Me.UsernameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordLabel.Location = New System.Drawing.Point(63, 110)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(74, 23)
        Me.PasswordLabel.TabIndex = 2
        Me.PasswordLabel.Text = "Password:"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UsernameTextBox
        '
        Me.UsernameTextBox.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.UsernameTextBox.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.UsernameTextBox.BackGroundColor = System.Drawing.Color.White
        Me.UsernameTextBox.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.UsernameTextBox.BorderSize = 1
        Me.UsernameTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.UsernameTextBox.CornerDiameter = 4
        Me.UsernameTextBox.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.UsernameTextBox.DateValue = New Date(CType(0, Long))
        Me.UsernameTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsernameTextBox.FontColor = System.Drawing.Color.Black
        Me.UsernameTextBox.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsernameTextBox.hasPickList = False
        Me.UsernameTextBox.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.UsernameTextBox.isReadOnly = False
        Me.UsernameTextBox.LabelText = Nothing
        Me.UsernameTextBox.LabelWidth = 90
        Me.UsernameTextBox.LayoutFieldText = ""
        Me.UsernameTextBox.LayoutLabelText = ""
        Me.UsernameTextBox.Location = New System.Drawing.Point(143, 71)
        Me.UsernameTextBox.MultiLine = False
        Me.UsernameTextBox.Name = "UsernameTextBox"
        Me.UsernameTextBox.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.UsernameTextBox.ShowLabel = False
        Me.UsernameTextBox.Size = New System.Drawing.Size(194, 25)
        Me.UsernameTextBox.SoftenUnFocus = True
        Me.UsernameTextBox.TabIndex = 0
        Me.UsernameTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.UsernameTextBox.Value = ""
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.PasswordTextBox.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.PasswordTextBox.BackGroundColor = System.Drawing.Color.White
        Me.PasswordTextBox.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.PasswordTextBox.BorderSize = 1
        Me.PasswordTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.PasswordTextBox.CornerDiameter = 4
        Me.PasswordTextBox.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.PasswordTextBox.DateValue = New Date(CType(0, Long))
        Me.PasswordTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordTextBox.FontColor = System.Drawing.Color.Black
        Me.PasswordTextBox.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordTextBox.hasPickList = False
        Me.PasswordTextBox.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.PasswordTextBox.isReadOnly = False
        Me.PasswordTextBox.LabelText = Nothing
        Me.PasswordTextBox.LabelWidth = 90
        Me.PasswordTextBox.LayoutFieldText = ""
        Me.PasswordTextBox.LayoutLabelText = ""
        Me.PasswordTextBox.Location = New System.Drawing.Point(143, 108)
        Me.PasswordTextBox.MultiLine = False
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.PasswordTextBox.ShowLabel = False
        Me.PasswordTextBox.Size = New System.Drawing.Size(194, 25)
        Me.PasswordTextBox.SoftenUnFocus = True
        Me.PasswordTextBox.TabIndex = 1
        Me.PasswordTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.PasswordTextBox.Value = ""
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK.Location = New System.Drawing.Point(146, 14)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(92, 30)
        Me.OK.TabIndex = 0
        Me.OK.Text = "&OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Cancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.Location = New System.Drawing.Point(260, 14)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(92, 30)
        Me.Cancel.TabIndex = 1
        Me.Cancel.Text = "&Cancel"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(7, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(47, 45)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 124
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(63, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(307, 39)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please enter your user name and password to access the ACT! database."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmLoginSimple
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(372, 218)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.UsernameTextBox)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.UsernameLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmLoginSimple"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACT! Login"
        Me.TopMost = True
        Me.Controls.SetChildIndex(Me.UsernameLabel, 0)
        Me.Controls.SetChildIndex(Me.PasswordLabel, 0)
        Me.Controls.SetChildIndex(Me.UsernameTextBox, 0)
        Me.Controls.SetChildIndex(Me.PasswordTextBox, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents UsernameLabel As System.Windows.Forms.Label
    Public WithEvents PasswordLabel As System.Windows.Forms.Label
    Public WithEvents UsernameTextBox As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Public WithEvents PasswordTextBox As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Public WithEvents OK As Gallanex.Common.UI.ImpactControls.iButton
    Public WithEvents Cancel As Gallanex.Common.UI.ImpactControls.iButton
    Public WithEvents Label1 As System.Windows.Forms.Label

End Class
