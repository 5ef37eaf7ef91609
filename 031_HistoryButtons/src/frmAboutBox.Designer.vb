<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class frmAboutBox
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutBox))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtBtn4 = New System.Windows.Forms.TextBox()
        Me.txtBtn3 = New System.Windows.Forms.TextBox()
        Me.txtBtn2 = New System.Windows.Forms.TextBox()
        Me.txtBtn1 = New System.Windows.Forms.TextBox()
        Me.cboResults4 = New System.Windows.Forms.ComboBox()
        Me.cboResults3 = New System.Windows.Forms.ComboBox()
        Me.cboResults2 = New System.Windows.Forms.ComboBox()
        Me.cboResults1 = New System.Windows.Forms.ComboBox()
        Me.cboTypes4 = New System.Windows.Forms.ComboBox()
        Me.cboTypes3 = New System.Windows.Forms.ComboBox()
        Me.cboTypes2 = New System.Windows.Forms.ComboBox()
        Me.cboTypes1 = New System.Windows.Forms.ComboBox()
        Me.chkOpen4 = New System.Windows.Forms.CheckBox()
        Me.chkOpen3 = New System.Windows.Forms.CheckBox()
        Me.chkOpen2 = New System.Windows.Forms.CheckBox()
        Me.chkOpen1 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OKButton.Location = New System.Drawing.Point(408, 501)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(104, 32)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "&OK"
        '
        'lblVersion
        '
        Me.lblVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersion.Location = New System.Drawing.Point(12, 135)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(262, 15)
        Me.lblVersion.TabIndex = 2
        Me.lblVersion.Text = "Version"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(12, 109)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(270, 22)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Application Title"
        '
        'lblCopyright
        '
        Me.lblCopyright.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCopyright.Location = New System.Drawing.Point(12, 151)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(262, 15)
        Me.lblCopyright.TabIndex = 3
        Me.lblCopyright.Text = "Copyright"
        '
        'lblCompany
        '
        Me.lblCompany.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompany.Location = New System.Drawing.Point(12, 169)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(262, 15)
        Me.lblCompany.TabIndex = 4
        Me.lblCompany.Text = "CompanyName"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.White
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 511)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(138, 13)
        Me.LinkLabel1.TabIndex = 7
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.vendor.example"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ComboBox4)
        Me.GroupBox1.Controls.Add(Me.txtBtn4)
        Me.GroupBox1.Controls.Add(Me.ComboBox3)
        Me.GroupBox1.Controls.Add(Me.txtBtn3)
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Controls.Add(Me.txtBtn2)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.txtBtn1)
        Me.GroupBox1.Controls.Add(Me.cboResults4)
        Me.GroupBox1.Controls.Add(Me.cboResults3)
        Me.GroupBox1.Controls.Add(Me.cboResults2)
        Me.GroupBox1.Controls.Add(Me.cboResults1)
        Me.GroupBox1.Controls.Add(Me.cboTypes4)
        Me.GroupBox1.Controls.Add(Me.cboTypes3)
        Me.GroupBox1.Controls.Add(Me.cboTypes2)
        Me.GroupBox1.Controls.Add(Me.cboTypes1)
        Me.GroupBox1.Controls.Add(Me.chkOpen4)
        Me.GroupBox1.Controls.Add(Me.chkOpen3)
        Me.GroupBox1.Controls.Add(Me.chkOpen2)
        Me.GroupBox1.Controls.Add(Me.chkOpen1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 255)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(497, 180)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "History Button Settings"
        '
        'txtBtn4
        '
        Me.txtBtn4.Location = New System.Drawing.Point(67, 143)
        Me.txtBtn4.Name = "txtBtn4"
        Me.txtBtn4.Size = New System.Drawing.Size(46, 20)
        Me.txtBtn4.TabIndex = 16
        '
        'txtBtn3
        '
        Me.txtBtn3.Location = New System.Drawing.Point(67, 112)
        Me.txtBtn3.Name = "txtBtn3"
        Me.txtBtn3.Size = New System.Drawing.Size(46, 20)
        Me.txtBtn3.TabIndex = 11
        '
        'txtBtn2
        '
        Me.txtBtn2.Location = New System.Drawing.Point(67, 81)
        Me.txtBtn2.Name = "txtBtn2"
        Me.txtBtn2.Size = New System.Drawing.Size(46, 20)
        Me.txtBtn2.TabIndex = 6
        '
        'txtBtn1
        '
        Me.txtBtn1.Location = New System.Drawing.Point(67, 50)
        Me.txtBtn1.Name = "txtBtn1"
        Me.txtBtn1.Size = New System.Drawing.Size(46, 20)
        Me.txtBtn1.TabIndex = 1
        '
        'cboResults4
        '
        Me.cboResults4.Location = New System.Drawing.Point(260, 142)
        Me.cboResults4.Name = "cboResults4"
        Me.cboResults4.Size = New System.Drawing.Size(146, 21)
        Me.cboResults4.TabIndex = 18
        '
        'cboResults3
        '
        Me.cboResults3.Location = New System.Drawing.Point(260, 111)
        Me.cboResults3.Name = "cboResults3"
        Me.cboResults3.Size = New System.Drawing.Size(146, 21)
        Me.cboResults3.TabIndex = 13
        '
        'cboResults2
        '
        Me.cboResults2.Location = New System.Drawing.Point(260, 80)
        Me.cboResults2.Name = "cboResults2"
        Me.cboResults2.Size = New System.Drawing.Size(146, 21)
        Me.cboResults2.TabIndex = 8
        '
        'cboResults1
        '
        Me.cboResults1.Location = New System.Drawing.Point(260, 49)
        Me.cboResults1.Name = "cboResults1"
        Me.cboResults1.Size = New System.Drawing.Size(146, 21)
        Me.cboResults1.TabIndex = 3
        '
        'cboTypes4
        '
        Me.cboTypes4.Location = New System.Drawing.Point(123, 142)
        Me.cboTypes4.Name = "cboTypes4"
        Me.cboTypes4.Size = New System.Drawing.Size(130, 21)
        Me.cboTypes4.TabIndex = 17
        '
        'cboTypes3
        '
        Me.cboTypes3.Location = New System.Drawing.Point(123, 111)
        Me.cboTypes3.Name = "cboTypes3"
        Me.cboTypes3.Size = New System.Drawing.Size(130, 21)
        Me.cboTypes3.TabIndex = 12
        '
        'cboTypes2
        '
        Me.cboTypes2.Location = New System.Drawing.Point(123, 80)
        Me.cboTypes2.Name = "cboTypes2"
        Me.cboTypes2.Size = New System.Drawing.Size(130, 21)
        Me.cboTypes2.TabIndex = 7
        '
        'cboTypes1
        '
        Me.cboTypes1.Location = New System.Drawing.Point(123, 49)
        Me.cboTypes1.Name = "cboTypes1"
        Me.cboTypes1.Size = New System.Drawing.Size(130, 21)
        Me.cboTypes1.TabIndex = 2
        '
        'chkOpen4
        '
        Me.chkOpen4.AutoSize = True
        Me.chkOpen4.Location = New System.Drawing.Point(414, 142)
        Me.chkOpen4.Name = "chkOpen4"
        Me.chkOpen4.Size = New System.Drawing.Size(52, 17)
        Me.chkOpen4.TabIndex = 19
        Me.chkOpen4.Text = "Open"
        Me.chkOpen4.UseVisualStyleBackColor = True
        '
        'chkOpen3
        '
        Me.chkOpen3.AutoSize = True
        Me.chkOpen3.Location = New System.Drawing.Point(414, 112)
        Me.chkOpen3.Name = "chkOpen3"
        Me.chkOpen3.Size = New System.Drawing.Size(52, 17)
        Me.chkOpen3.TabIndex = 14
        Me.chkOpen3.Text = "Open"
        Me.chkOpen3.UseVisualStyleBackColor = True
        '
        'chkOpen2
        '
        Me.chkOpen2.AutoSize = True
        Me.chkOpen2.Location = New System.Drawing.Point(414, 81)
        Me.chkOpen2.Name = "chkOpen2"
        Me.chkOpen2.Size = New System.Drawing.Size(52, 17)
        Me.chkOpen2.TabIndex = 9
        Me.chkOpen2.Text = "Open"
        Me.chkOpen2.UseVisualStyleBackColor = True
        '
        'chkOpen1
        '
        Me.chkOpen1.AutoSize = True
        Me.chkOpen1.Location = New System.Drawing.Point(414, 50)
        Me.chkOpen1.Name = "chkOpen1"
        Me.chkOpen1.Size = New System.Drawing.Size(52, 17)
        Me.chkOpen1.TabIndex = 4
        Me.chkOpen1.Text = "Open"
        Me.chkOpen1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(69, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 15)
        Me.Label4.TabIndex = 155
        Me.Label4.Text = "Text"
        '
        'Label3
        '
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(410, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 15)
        Me.Label3.TabIndex = 137
        Me.Label3.Text = "Open on click"
        '
        'Label2
        '
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(257, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 15)
        Me.Label2.TabIndex = 136
        Me.Label2.Text = "Results"
        '
        'Label1
        '
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(122, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 15)
        Me.Label1.TabIndex = 135
        Me.Label1.Text = "Activity Name"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(510, 87)
        Me.PictureBox1.TabIndex = 112
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(22, 214)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(490, 27)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Adds additional 'Record History' buttons on the history tab."
        '
        'Label6
        '
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(23, 453)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(474, 33)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "If open is OFF then a history will be recorded but the history window will not op" & _
            "en. This is ideal when you want to record a history in one mouse click such a 'Le" & _
            "ft Message'"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "CircleRed.bmp")
        Me.ImageList2.Images.SetKeyName(1, "CircleYellow.bmp")
        Me.ImageList2.Images.SetKeyName(2, "CircleGreen.bmp")
        Me.ImageList2.Images.SetKeyName(3, "CircleBlue.bmp")
        Me.ImageList2.Images.SetKeyName(4, "CircleGrey.bmp")
        Me.ImageList2.Images.SetKeyName(5, "CircleWhite.bmp")
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(20, 50)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(41, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(20, 81)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(41, 21)
        Me.ComboBox2.TabIndex = 5
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(20, 112)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(41, 21)
        Me.ComboBox3.TabIndex = 10
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(20, 142)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(41, 21)
        Me.ComboBox4.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(17, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 15)
        Me.Label7.TabIndex = 161
        Me.Label7.Text = "Color"
        '
        'frmAboutBox
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(524, 548)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.OKButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutBox"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmAboutBox"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkOpen4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpen3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpen2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkOpen1 As System.Windows.Forms.CheckBox
    Friend WithEvents cboTypes1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboTypes4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboTypes3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboTypes2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboResults1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboResults4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboResults3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboResults2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtBtn4 As System.Windows.Forms.TextBox
    Friend WithEvents txtBtn3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBtn2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBtn1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

End Class
