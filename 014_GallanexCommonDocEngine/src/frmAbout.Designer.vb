Partial Friend Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblCopyright As System.Windows.Forms.Label

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents uiBtnClose As System.Windows.Forms.Button
    Friend WithEvents UiButton2 As System.Windows.Forms.Button

    Friend WithEvents Label3 As System.Windows.Forms.Label

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents UiBtnFeatureRequest As System.Windows.Forms.Button
    Friend WithEvents lblNetworkVersion As System.Windows.Forms.Label

    Friend WithEvents txtNetWorkPaths As System.Windows.Forms.TextBox

    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnChangeACT As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.uiBtnClose = New System.Windows.Forms.Button
        Me.UiButton2 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.UiBtnFeatureRequest = New System.Windows.Forms.Button
        Me.lblNetworkVersion = New System.Windows.Forms.Label
        Me.txtNetWorkPaths = New System.Windows.Forms.TextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.btnChangeACT = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCopyright
        '
        Me.lblCopyright.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCopyright.Location = New System.Drawing.Point(56, 32)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(408, 21)
        Me.lblCopyright.TabIndex = 103
        Me.lblCopyright.Text = "Application Copyright"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(56, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(410, 33)
        Me.lblTitle.TabIndex = 104
        Me.lblTitle.Text = "Application Title"
        '
        'uiBtnClose
        '
        Me.uiBtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnClose.Location = New System.Drawing.Point(190, 222)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(110, 30)
        Me.uiBtnClose.TabIndex = 1
        Me.uiBtnClose.Text = "&Close"
        Me.uiBtnClose.UseVisualStyleBackColor = False
        '
        'UiButton2
        '
        Me.UiButton2.BackColor = System.Drawing.SystemColors.Control
        Me.UiButton2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiButton2.Location = New System.Drawing.Point(368, 10)
        Me.UiButton2.Name = "UiButton2"
        Me.UiButton2.Size = New System.Drawing.Size(110, 30)
        Me.UiButton2.TabIndex = 2
        Me.UiButton2.Text = "Support"
        Me.UiButton2.UseVisualStyleBackColor = False
        Me.UiButton2.Visible = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(17, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(336, 56)
        Me.Label3.TabIndex = 108
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 109
        Me.PictureBox1.TabStop = False
        '
        'UiBtnFeatureRequest
        '
        Me.UiBtnFeatureRequest.BackColor = System.Drawing.SystemColors.Control
        Me.UiBtnFeatureRequest.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnFeatureRequest.Location = New System.Drawing.Point(368, 40)
        Me.UiBtnFeatureRequest.Name = "UiBtnFeatureRequest"
        Me.UiBtnFeatureRequest.Size = New System.Drawing.Size(110, 30)
        Me.UiBtnFeatureRequest.TabIndex = 110
        Me.UiBtnFeatureRequest.Text = "Feature Request"
        Me.UiBtnFeatureRequest.UseVisualStyleBackColor = False
        Me.UiBtnFeatureRequest.Visible = False
        '
        'lblNetworkVersion
        '
        Me.lblNetworkVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNetworkVersion.Location = New System.Drawing.Point(56, 108)
        Me.lblNetworkVersion.Name = "lblNetworkVersion"
        Me.lblNetworkVersion.Size = New System.Drawing.Size(334, 14)
        Me.lblNetworkVersion.TabIndex = 112
        Me.lblNetworkVersion.Text = "Network Version"
        Me.lblNetworkVersion.Visible = False
        '
        'txtNetWorkPaths
        '
        Me.txtNetWorkPaths.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNetWorkPaths.Location = New System.Drawing.Point(104, 152)
        Me.txtNetWorkPaths.Name = "txtNetWorkPaths"
        Me.txtNetWorkPaths.ReadOnly = True
        Me.txtNetWorkPaths.Size = New System.Drawing.Size(86, 20)
        Me.txtNetWorkPaths.TabIndex = 31
        Me.txtNetWorkPaths.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabel1.Location = New System.Drawing.Point(-9, 181)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(514, 33)
        Me.LinkLabel1.TabIndex = 113
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "For additional ACT! add-ons visit http://www.addons-vendor.example/"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnChangeACT
        '
        Me.btnChangeACT.BackColor = System.Drawing.SystemColors.Control
        Me.btnChangeACT.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChangeACT.Location = New System.Drawing.Point(369, 123)
        Me.btnChangeACT.Name = "btnChangeACT"
        Me.btnChangeACT.Size = New System.Drawing.Size(110, 30)
        Me.btnChangeACT.TabIndex = 114
        Me.btnChangeACT.Text = "&Templates"
        Me.btnChangeACT.UseVisualStyleBackColor = False
        Me.btnChangeACT.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(55, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(331, 23)
        Me.Label1.TabIndex = 115
        Me.Label1.Text = "Verb by Gallanex Computing"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(55, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(386, 20)
        Me.Label2.TabIndex = 116
        Me.Label2.Text = "Communication Manager for ACT!"
        '
        'frmAbout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(490, 257)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnChangeACT)
        Me.Controls.Add(Me.lblNetworkVersion)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.UiButton2)
        Me.Controls.Add(Me.uiBtnClose)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.UiBtnFeatureRequest)
        Me.Controls.Add(Me.txtNetWorkPaths)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
