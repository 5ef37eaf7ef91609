<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingsTaskList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettingsTaskList))
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.uiBtnWebinars = New System.Windows.Forms.Button()
        Me.usrPnlRegistration = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.pnlusrAboutCalendar = New System.Windows.Forms.Panel()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblProductNameHeader = New System.Windows.Forms.Label()
        Me.pictBoxShot = New System.Windows.Forms.PictureBox()
        Me.lblImpactVersion = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiBtnApply = New System.Windows.Forms.Button()
        Me.usrPnlRegistration.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.pictBoxShot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(713, 18)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(162, 13)
        Me.LinkLabel1.TabIndex = 156
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Copyright Vendor Software, Inc."
        '
        'uiBtnWebinars
        '
        Me.uiBtnWebinars.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnWebinars.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnWebinars.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnWebinars.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnWebinars.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBtnWebinars.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnWebinars.ImageIndex = 1
        Me.uiBtnWebinars.Location = New System.Drawing.Point(22, 14)
        Me.uiBtnWebinars.Name = "uiBtnWebinars"
        Me.uiBtnWebinars.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnWebinars.Size = New System.Drawing.Size(116, 34)
        Me.uiBtnWebinars.TabIndex = 167
        Me.uiBtnWebinars.Text = "Webinars"
        Me.uiBtnWebinars.UseVisualStyleBackColor = False
        '
        'usrPnlRegistration
        '
        Me.usrPnlRegistration.BackColor = System.Drawing.Color.White
        Me.usrPnlRegistration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlRegistration.Controls.Add(Me.pnlusrAboutCalendar)
        Me.usrPnlRegistration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlRegistration.Location = New System.Drawing.Point(0, 74)
        Me.usrPnlRegistration.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlRegistration.Name = "usrPnlRegistration"
        Me.usrPnlRegistration.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlRegistration.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.usrPnlRegistration.PanelShowHelp = False
        Me.usrPnlRegistration.PanelShowVideo = False
        Me.usrPnlRegistration.PanelTitle = "Task List Options"
        Me.usrPnlRegistration.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlRegistration.Size = New System.Drawing.Size(894, 546)
        Me.usrPnlRegistration.TabIndex = 183
        '
        'pnlusrAboutCalendar
        '
        Me.pnlusrAboutCalendar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlusrAboutCalendar.BackColor = System.Drawing.Color.Transparent
        Me.pnlusrAboutCalendar.Location = New System.Drawing.Point(20, 38)
        Me.pnlusrAboutCalendar.Name = "pnlusrAboutCalendar"
        Me.pnlusrAboutCalendar.Size = New System.Drawing.Size(850, 487)
        Me.pnlusrAboutCalendar.TabIndex = 3
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(619, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(80, 29)
        Me.uiBtnOK.TabIndex = 164
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(791, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(80, 29)
        Me.uiBtnCancel.TabIndex = 165
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.lblProductNameHeader)
        Me.pnlTop.Controls.Add(Me.pictBoxShot)
        Me.pnlTop.Controls.Add(Me.LinkLabel1)
        Me.pnlTop.Controls.Add(Me.lblImpactVersion)
        Me.pnlTop.Controls.Add(Me.Panel5)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(894, 74)
        Me.pnlTop.TabIndex = 185
        '
        'lblProductNameHeader
        '
        Me.lblProductNameHeader.Font = New System.Drawing.Font("Verdana", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductNameHeader.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProductNameHeader.Location = New System.Drawing.Point(77, 17)
        Me.lblProductNameHeader.Name = "lblProductNameHeader"
        Me.lblProductNameHeader.Size = New System.Drawing.Size(621, 34)
        Me.lblProductNameHeader.TabIndex = 158
        Me.lblProductNameHeader.Text = "lblProductNameHeader"
        '
        'pictBoxShot
        '
        Me.pictBoxShot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pictBoxShot.Image = CType(resources.GetObject("pictBoxShot.Image"), System.Drawing.Image)
        Me.pictBoxShot.Location = New System.Drawing.Point(0, 0)
        Me.pictBoxShot.Name = "pictBoxShot"
        Me.pictBoxShot.Size = New System.Drawing.Size(64, 64)
        Me.pictBoxShot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pictBoxShot.TabIndex = 157
        Me.pictBoxShot.TabStop = False
        '
        'lblImpactVersion
        '
        Me.lblImpactVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpactVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblImpactVersion.Location = New System.Drawing.Point(713, 39)
        Me.lblImpactVersion.Name = "lblImpactVersion"
        Me.lblImpactVersion.Size = New System.Drawing.Size(167, 17)
        Me.lblImpactVersion.TabIndex = 105
        Me.lblImpactVersion.Text = "x.x.x.x"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 64)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(894, 10)
        Me.Panel5.TabIndex = 10
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnWebinars)
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uiBtnApply)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 620)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(894, 62)
        Me.Panel1.TabIndex = 184
        '
        'uiBtnApply
        '
        Me.uiBtnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnApply.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnApply.Location = New System.Drawing.Point(705, 17)
        Me.uiBtnApply.Name = "uiBtnApply"
        Me.uiBtnApply.Size = New System.Drawing.Size(80, 29)
        Me.uiBtnApply.TabIndex = 166
        Me.uiBtnApply.Text = "Apply"
        Me.uiBtnApply.UseVisualStyleBackColor = True
        '
        'frmSettingsTaskList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 682)
        Me.Controls.Add(Me.usrPnlRegistration)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettingsTaskList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Task List Plus Settings"
        Me.usrPnlRegistration.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.pictBoxShot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents uiBtnWebinars As System.Windows.Forms.Button
    Friend WithEvents usrPnlRegistration As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents pnlusrAboutCalendar As System.Windows.Forms.Panel
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblImpactVersion As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnApply As System.Windows.Forms.Button
    Friend WithEvents pictBoxShot As System.Windows.Forms.PictureBox
    Friend WithEvents lblProductNameHeader As System.Windows.Forms.Label
End Class
