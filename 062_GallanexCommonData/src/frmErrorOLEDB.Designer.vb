<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrorOLEDB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmErrorOLEDB))
        Me.uiBtnExit = New System.Windows.Forms.Button()
        Me.uiBtnCopy = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.txtType = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTarget = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiBtnRebuild = New System.Windows.Forms.Button()
        Me.ImageDiagnostics = New System.Windows.Forms.ImageList()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uiBtnFixActivity = New System.Windows.Forms.Button()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.pnlError = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2.SuspendLayout()
        Me.pnlDetails.SuspendLayout()
        Me.pnlError.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnExit
        '
        Me.uiBtnExit.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnExit.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnExit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnExit.Location = New System.Drawing.Point(200, 391)
        Me.uiBtnExit.Name = "uiBtnExit"
        Me.uiBtnExit.Size = New System.Drawing.Size(140, 33)
        Me.uiBtnExit.TabIndex = 50
        Me.uiBtnExit.Text = "Exit Application"
        Me.uiBtnExit.UseVisualStyleBackColor = True
        '
        'uiBtnCopy
        '
        Me.uiBtnCopy.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCopy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCopy.Location = New System.Drawing.Point(19, 391)
        Me.uiBtnCopy.Name = "uiBtnCopy"
        Me.uiBtnCopy.Size = New System.Drawing.Size(140, 33)
        Me.uiBtnCopy.TabIndex = 51
        Me.uiBtnCopy.Text = "Copy to clipboard"
        Me.uiBtnCopy.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.pnlDetails)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(594, 326)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Error Details"
        Me.TabPage2.UseVisualStyleBackColor = True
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
        Me.pnlDetails.Size = New System.Drawing.Size(588, 320)
        Me.pnlDetails.TabIndex = 30
        '
        'txtType
        '
        Me.txtType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtType.BackColor = System.Drawing.Color.White
        Me.txtType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtType.Location = New System.Drawing.Point(62, 95)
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
        Me.TextBox1.Location = New System.Drawing.Point(10, 161)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(568, 149)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.Text = "TextBox1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(29, 100)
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
        Me.txtSource.Location = New System.Drawing.Point(62, 138)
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
        Me.Label2.Location = New System.Drawing.Point(19, 141)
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
        Me.txtMessage.Size = New System.Drawing.Size(568, 81)
        Me.txtMessage.TabIndex = 23
        Me.txtMessage.Text = "txtMessage"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 121)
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
        Me.txtTarget.Location = New System.Drawing.Point(62, 116)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.ReadOnly = True
        Me.txtTarget.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTarget.Size = New System.Drawing.Size(516, 21)
        Me.txtTarget.TabIndex = 22
        Me.txtTarget.Text = "txtTarget"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(38, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(516, 19)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "SOLUTION 1 : Reinstall Act."
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(38, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(536, 31)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "The Act threw an error connecting to the SQL server."
        '
        'uiBtnRebuild
        '
        Me.uiBtnRebuild.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnRebuild.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnRebuild.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnRebuild.ImageKey = "database_gear.png"
        Me.uiBtnRebuild.ImageList = Me.ImageDiagnostics
        Me.uiBtnRebuild.Location = New System.Drawing.Point(41, 235)
        Me.uiBtnRebuild.Name = "uiBtnRebuild"
        Me.uiBtnRebuild.Size = New System.Drawing.Size(268, 48)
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
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Maroon
        Me.Label10.Location = New System.Drawing.Point(38, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(536, 26)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "ERROR: "
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(38, 183)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(516, 19)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "SOLUTION 2 : Use the button below to repair/reindex."
        '
        'uiBtnFixActivity
        '
        Me.uiBtnFixActivity.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnFixActivity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnFixActivity.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnFixActivity.ImageKey = "database_refresh.png"
        Me.uiBtnFixActivity.ImageList = Me.ImageDiagnostics
        Me.uiBtnFixActivity.Location = New System.Drawing.Point(326, 235)
        Me.uiBtnFixActivity.Name = "uiBtnFixActivity"
        Me.uiBtnFixActivity.Size = New System.Drawing.Size(228, 47)
        Me.uiBtnFixActivity.TabIndex = 51
        Me.uiBtnFixActivity.Text = "Fix/Update the Activity Table"
        Me.uiBtnFixActivity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnFixActivity.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(467, 391)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(140, 33)
        Me.uiBtnOK.TabIndex = 49
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'pnlError
        '
        Me.pnlError.BackColor = System.Drawing.Color.White
        Me.pnlError.Controls.Add(Me.Label4)
        Me.pnlError.Controls.Add(Me.uiBtnFixActivity)
        Me.pnlError.Controls.Add(Me.Label3)
        Me.pnlError.Controls.Add(Me.Label1)
        Me.pnlError.Controls.Add(Me.uiBtnRebuild)
        Me.pnlError.Controls.Add(Me.Label10)
        Me.pnlError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlError.Location = New System.Drawing.Point(3, 3)
        Me.pnlError.Name = "pnlError"
        Me.pnlError.Size = New System.Drawing.Size(588, 320)
        Me.pnlError.TabIndex = 29
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 25)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(602, 352)
        Me.TabControl1.TabIndex = 48
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlError)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(594, 326)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Error Message"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'frmErrorOLEDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(627, 450)
        Me.Controls.Add(Me.uiBtnExit)
        Me.Controls.Add(Me.uiBtnCopy)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmErrorOLEDB"
        Me.Text = "frmErrorOLEDB"
        Me.TabPage2.ResumeLayout(False)
        Me.pnlDetails.ResumeLayout(False)
        Me.pnlDetails.PerformLayout()
        Me.pnlError.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents uiBtnExit As System.Windows.Forms.Button
    Friend WithEvents uiBtnCopy As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents txtType As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiBtnRebuild As System.Windows.Forms.Button
    Friend WithEvents ImageDiagnostics As System.Windows.Forms.ImageList
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uiBtnFixActivity As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents pnlError As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
End Class
