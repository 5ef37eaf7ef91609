Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrorACTOLEDB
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmErrorACTOLEDB))
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.txtType = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTarget = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnlError = New System.Windows.Forms.Panel()
        Me.uiBtnRebuild = New System.Windows.Forms.Button()
        Me.components = New System.ComponentModel.Container()
        Me.ImageDiagnostics = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnCopy = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.uiBtnOption2 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiBtnOption1 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.uiBtnExit = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDetails.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlError.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(34, 24)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(36, 38)
        Me.PictureBox2.TabIndex = 25
        Me.PictureBox2.TabStop = False
        '
        'pnlDetails
        '
        Me.pnlDetails.BackColor = System.Drawing.Color.White
        Me.pnlDetails.Controls.Add(Me.txtType)
        Me.pnlDetails.Controls.Add(Me.TextBox1)
        Me.pnlDetails.Controls.Add(Me.Label6)
        Me.pnlDetails.Controls.Add(Me.txtSource)
        Me.pnlDetails.Controls.Add(Me.Label2)
        Me.pnlDetails.Controls.Add(Me.txtMessage)
        Me.pnlDetails.Controls.Add(Me.Label5)
        Me.pnlDetails.Controls.Add(Me.txtTarget)
        Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetails.Location = New System.Drawing.Point(3, 3)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Size = New System.Drawing.Size(588, 435)
        Me.pnlDetails.TabIndex = 30
        '
        'txtType
        '
        Me.txtType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtType.BackColor = System.Drawing.Color.White
        Me.txtType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtType.Location = New System.Drawing.Point(62, 170)
        Me.txtType.Name = "txtType"
        Me.txtType.ReadOnly = True
        Me.txtType.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtType.Size = New System.Drawing.Size(516, 21)
        Me.txtType.TabIndex = 26
        Me.txtType.Text = "txtType"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(10, 236)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(568, 190)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.Text = "TextBox1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(29, 175)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Type:"
        '
        'txtSource
        '
        Me.txtSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSource.BackColor = System.Drawing.Color.White
        Me.txtSource.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSource.Location = New System.Drawing.Point(62, 213)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.ReadOnly = True
        Me.txtSource.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSource.Size = New System.Drawing.Size(516, 21)
        Me.txtSource.TabIndex = 24
        Me.txtSource.Text = "txtSource"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Source:"
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.BackColor = System.Drawing.Color.White
        Me.txtMessage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.Location = New System.Drawing.Point(10, 13)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(568, 153)
        Me.txtMessage.TabIndex = 23
        Me.txtMessage.Text = "txtMessage"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 196)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Target:"
        '
        'txtTarget
        '
        Me.txtTarget.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTarget.BackColor = System.Drawing.Color.White
        Me.txtTarget.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarget.Location = New System.Drawing.Point(62, 191)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.ReadOnly = True
        Me.txtTarget.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTarget.Size = New System.Drawing.Size(516, 21)
        Me.txtTarget.TabIndex = 22
        Me.txtTarget.Text = "txtTarget"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(7, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(602, 467)
        Me.TabControl1.TabIndex = 37
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlError)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(594, 441)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Error Message"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'pnlError
        '
        Me.pnlError.BackColor = System.Drawing.Color.White
        Me.pnlError.Controls.Add(Me.uiBtnRebuild)
        Me.pnlError.Controls.Add(Me.uiBtnCopy)
        Me.pnlError.Controls.Add(Me.Label1)
        Me.pnlError.Controls.Add(Me.LinkLabel3)
        Me.pnlError.Controls.Add(Me.LinkLabel2)
        Me.pnlError.Controls.Add(Me.Label7)
        Me.pnlError.Controls.Add(Me.LinkLabel1)
        Me.pnlError.Controls.Add(Me.uiBtnOption2)
        Me.pnlError.Controls.Add(Me.Label3)
        Me.pnlError.Controls.Add(Me.uiBtnOption1)
        Me.pnlError.Controls.Add(Me.Label11)
        Me.pnlError.Controls.Add(Me.Label10)
        Me.pnlError.Controls.Add(Me.Label4)
        Me.pnlError.Controls.Add(Me.PictureBox2)
        Me.pnlError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlError.Location = New System.Drawing.Point(3, 3)
        Me.pnlError.Name = "pnlError"
        Me.pnlError.Size = New System.Drawing.Size(588, 435)
        Me.pnlError.TabIndex = 29
        '
        'uiBtnRebuild
        '
        Me.uiBtnRebuild.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnRebuild.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnRebuild.ImageKey = "database_gear.png"
        Me.uiBtnRebuild.ImageList = Me.ImageDiagnostics
        Me.uiBtnRebuild.Location = New System.Drawing.Point(129, 363)
        Me.uiBtnRebuild.Name = "uiBtnRebuild"
        Me.uiBtnRebuild.Size = New System.Drawing.Size(243, 48)
        Me.uiBtnRebuild.TabIndex = 48
        Me.uiBtnRebuild.Text = "Rebuild v2.0 Reporting Objects          "
        Me.uiBtnRebuild.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnRebuild.UseVisualStyleBackColor = True
        '
        'ImageDiagnostics
        '
        Me.ImageDiagnostics.ImageStream = CType(resources.GetObject("ImageDiagnostics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageDiagnostics.TransparentColor = System.Drawing.Color.White
        Me.ImageDiagnostics.Images.SetKeyName(0, "InterfaceToolKit.bmp")
        Me.ImageDiagnostics.Images.SetKeyName(1, "database_refresh.png")
        Me.ImageDiagnostics.Images.SetKeyName(2, "group_key.png")
        Me.ImageDiagnostics.Images.SetKeyName(3, "database_gear.png")
        '
        'uiBtnCopy
        '
        Me.uiBtnCopy.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCopy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCopy.Location = New System.Drawing.Point(336, 195)
        Me.uiBtnCopy.Name = "uiBtnCopy"
        Me.uiBtnCopy.Size = New System.Drawing.Size(114, 31)
        Me.uiBtnCopy.TabIndex = 47
        Me.uiBtnCopy.Text = "Copy to clipboard"
        Me.uiBtnCopy.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(44, 199)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(283, 39)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Copy the error details to clipboard"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel3.Location = New System.Drawing.Point(88, 77)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(111, 16)
        Me.LinkLabel3.TabIndex = 45
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "View error details"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(89, 323)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(264, 16)
        Me.LinkLabel2.TabIndex = 44
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "http://patches.example/Download.aspx"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(44, 256)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(420, 22)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "Use this link below to access the latest patches"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(89, 296)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(356, 16)
        Me.LinkLabel1.TabIndex = 42
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://www.act.com/Support-and-Training/Download-Center"
        '
        'uiBtnOption2
        '
        Me.uiBtnOption2.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnOption2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOption2.Location = New System.Drawing.Point(335, 155)
        Me.uiBtnOption2.Name = "uiBtnOption2"
        Me.uiBtnOption2.Size = New System.Drawing.Size(114, 31)
        Me.uiBtnOption2.TabIndex = 39
        Me.uiBtnOption2.Text = "Run ACT! Diagostics"
        Me.uiBtnOption2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(44, 238)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(420, 22)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Make sure you have the latest patches and hotfixes installed."
        '
        'uiBtnOption1
        '
        Me.uiBtnOption1.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnOption1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOption1.Location = New System.Drawing.Point(335, 109)
        Me.uiBtnOption1.Name = "uiBtnOption1"
        Me.uiBtnOption1.Size = New System.Drawing.Size(114, 31)
        Me.uiBtnOption1.TabIndex = 38
        Me.uiBtnOption1.Text = "Email Support"
        Me.uiBtnOption1.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(43, 155)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(283, 39)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Run ACTDIAG.exe and ""Rebuild OLEDB v2.0 Report Objects"" to correct the error."
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Maroon
        Me.Label10.Location = New System.Drawing.Point(88, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(389, 43)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "The ACTOLEDB.2 reader threw an error when Impact requested the list from the ACT! " & _
            "SQL server."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(43, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(287, 39)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Contact the ACT! development team to get an fix for the ACT! OLEDB reader error."
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.pnlDetails)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(594, 441)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Error Details"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(472, 495)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(114, 31)
        Me.uiBtnOK.TabIndex = 42
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnExit
        '
        Me.uiBtnExit.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnExit.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnExit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnExit.Location = New System.Drawing.Point(102, 498)
        Me.uiBtnExit.Name = "uiBtnExit"
        Me.uiBtnExit.Size = New System.Drawing.Size(102, 31)
        Me.uiBtnExit.TabIndex = 43
        Me.uiBtnExit.Text = "Exit Application"
        Me.uiBtnExit.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(210, 498)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 31)
        Me.Button1.TabIndex = 44
        Me.Button1.Text = "SQL Diagnostics"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmErrorACTOLEDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(622, 541)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.uiBtnExit)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmErrorACTOLEDB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACT! Error in the ACTOLEDB.2 reader"
        Me.TopMost = True
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDetails.ResumeLayout(False)
        Me.pnlDetails.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.pnlError.ResumeLayout(False)
        Me.pnlError.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents txtType As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents pnlError As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents uiBtnOption2 As System.Windows.Forms.Button
    Friend WithEvents uiBtnOption1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents uiBtnCopy As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiBtnExit As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents uiBtnRebuild As System.Windows.Forms.Button
    Friend WithEvents ImageDiagnostics As System.Windows.Forms.ImageList
End Class
