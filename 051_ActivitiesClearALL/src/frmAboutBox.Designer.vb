<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutBox))
        Me.OKButton = New System.Windows.Forms.Button
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblCompany = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.uiBtnClearAllActivities = New System.Windows.Forms.Button
        Me.dtStartClear = New System.Windows.Forms.DateTimePicker
        Me.dtEndClear = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblStatusClear = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblStatusDelete = New System.Windows.Forms.Label
        Me.dtStartDelete = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.uiBtnDeleteAllActivities = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtEndDelete = New System.Windows.Forms.DateTimePicker
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OKButton.Location = New System.Drawing.Point(426, 541)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(104, 32)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "&OK"
        '
        'lblVersion
        '
        Me.lblVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersion.Location = New System.Drawing.Point(12, 135)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(262, 15)
        Me.lblVersion.TabIndex = 105
        Me.lblVersion.Text = "Version"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(12, 109)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(270, 22)
        Me.lblTitle.TabIndex = 106
        Me.lblTitle.Text = "Application Title"
        '
        'lblCopyright
        '
        Me.lblCopyright.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCopyright.Location = New System.Drawing.Point(12, 151)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(262, 15)
        Me.lblCopyright.TabIndex = 107
        Me.lblCopyright.Text = "Copyright"
        '
        'lblCompany
        '
        Me.lblCompany.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompany.Location = New System.Drawing.Point(12, 169)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(262, 15)
        Me.lblCompany.TabIndex = 108
        Me.lblCompany.Text = "CompanyName"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(9, 551)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(138, 13)
        Me.LinkLabel1.TabIndex = 110
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.ZennoZa.com"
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
        'uiBtnClearAllActivities
        '
        Me.uiBtnClearAllActivities.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnClearAllActivities.Location = New System.Drawing.Point(301, 26)
        Me.uiBtnClearAllActivities.Name = "uiBtnClearAllActivities"
        Me.uiBtnClearAllActivities.Size = New System.Drawing.Size(144, 32)
        Me.uiBtnClearAllActivities.TabIndex = 113
        Me.uiBtnClearAllActivities.Text = "Clear activities"
        '
        'dtStartClear
        '
        Me.dtStartClear.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtStartClear.Location = New System.Drawing.Point(82, 30)
        Me.dtStartClear.Name = "dtStartClear"
        Me.dtStartClear.Size = New System.Drawing.Size(139, 20)
        Me.dtStartClear.TabIndex = 114
        '
        'dtEndClear
        '
        Me.dtEndClear.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtEndClear.Location = New System.Drawing.Point(82, 61)
        Me.dtEndClear.Name = "dtEndClear"
        Me.dtEndClear.Size = New System.Drawing.Size(139, 20)
        Me.dtEndClear.TabIndex = 115
        '
        'Label1
        '
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(31, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 15)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "From:"
        '
        'Label2
        '
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(31, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 15)
        Me.Label2.TabIndex = 117
        Me.Label2.Text = "To:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblStatusClear)
        Me.GroupBox1.Controls.Add(Me.dtStartClear)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.uiBtnClearAllActivities)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.dtEndClear)
        Me.GroupBox1.Location = New System.Drawing.Point(48, 216)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(463, 106)
        Me.GroupBox1.TabIndex = 118
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CLEAR Activities"
        '
        'lblStatusClear
        '
        Me.lblStatusClear.ForeColor = System.Drawing.Color.DarkRed
        Me.lblStatusClear.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblStatusClear.Location = New System.Drawing.Point(302, 66)
        Me.lblStatusClear.Name = "lblStatusClear"
        Me.lblStatusClear.Size = New System.Drawing.Size(124, 32)
        Me.lblStatusClear.TabIndex = 119
        Me.lblStatusClear.Text = "Collecting Activities Please Wait..."
        Me.lblStatusClear.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblStatusDelete)
        Me.GroupBox2.Controls.Add(Me.dtStartDelete)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.uiBtnDeleteAllActivities)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.dtEndDelete)
        Me.GroupBox2.Location = New System.Drawing.Point(48, 352)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(463, 106)
        Me.GroupBox2.TabIndex = 120
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "DELETE Activities"
        '
        'lblStatusDelete
        '
        Me.lblStatusDelete.ForeColor = System.Drawing.Color.DarkRed
        Me.lblStatusDelete.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblStatusDelete.Location = New System.Drawing.Point(302, 66)
        Me.lblStatusDelete.Name = "lblStatusDelete"
        Me.lblStatusDelete.Size = New System.Drawing.Size(124, 32)
        Me.lblStatusDelete.TabIndex = 119
        Me.lblStatusDelete.Text = "Collecting Activities Please Wait..."
        Me.lblStatusDelete.Visible = False
        '
        'dtStartDelete
        '
        Me.dtStartDelete.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtStartDelete.Location = New System.Drawing.Point(82, 30)
        Me.dtStartDelete.Name = "dtStartDelete"
        Me.dtStartDelete.Size = New System.Drawing.Size(139, 20)
        Me.dtStartDelete.TabIndex = 114
        '
        'Label4
        '
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(31, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 15)
        Me.Label4.TabIndex = 117
        Me.Label4.Text = "To:"
        '
        'uiBtnDeleteAllActivities
        '
        Me.uiBtnDeleteAllActivities.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnDeleteAllActivities.Location = New System.Drawing.Point(301, 26)
        Me.uiBtnDeleteAllActivities.Name = "uiBtnDeleteAllActivities"
        Me.uiBtnDeleteAllActivities.Size = New System.Drawing.Size(144, 32)
        Me.uiBtnDeleteAllActivities.TabIndex = 113
        Me.uiBtnDeleteAllActivities.Text = "Delete activities"
        '
        'Label5
        '
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(31, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 15)
        Me.Label5.TabIndex = 116
        Me.Label5.Text = "From:"
        '
        'dtEndDelete
        '
        Me.dtEndDelete.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtEndDelete.Location = New System.Drawing.Point(82, 61)
        Me.dtEndDelete.Name = "dtEndDelete"
        Me.dtEndDelete.Size = New System.Drawing.Size(139, 20)
        Me.dtEndDelete.TabIndex = 115
        '
        'frmAboutBox
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(540, 583)
        Me.Controls.Add(Me.GroupBox2)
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
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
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
    Friend WithEvents uiBtnClearAllActivities As System.Windows.Forms.Button
    Friend WithEvents dtStartClear As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtEndClear As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatusClear As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatusDelete As System.Windows.Forms.Label
    Friend WithEvents dtStartDelete As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uiBtnDeleteAllActivities As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtEndDelete As System.Windows.Forms.DateTimePicker

End Class
