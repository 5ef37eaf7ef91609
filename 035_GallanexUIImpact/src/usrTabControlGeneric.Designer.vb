<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrTabControlGeneric
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrTabControlGeneric))
        Me.pnlStartup = New System.Windows.Forms.Panel()
        Me.lblEntityDisplayName = New System.Windows.Forms.Label()
        Me.pnlToolbar = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlStartup.SuspendLayout()
        Me.pnlToolbar.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlStartup
        '
        Me.pnlStartup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStartup.BackColor = System.Drawing.SystemColors.Info
        Me.pnlStartup.Controls.Add(Me.lblEntityDisplayName)
        Me.pnlStartup.Location = New System.Drawing.Point(0, 30)
        Me.pnlStartup.Name = "pnlStartup"
        Me.pnlStartup.Size = New System.Drawing.Size(1350, 35)
        Me.pnlStartup.TabIndex = 7
        '
        'lblEntityDisplayName
        '
        Me.lblEntityDisplayName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEntityDisplayName.BackColor = System.Drawing.Color.Transparent
        Me.lblEntityDisplayName.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntityDisplayName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEntityDisplayName.Location = New System.Drawing.Point(997, 8)
        Me.lblEntityDisplayName.Name = "lblEntityDisplayName"
        Me.lblEntityDisplayName.Size = New System.Drawing.Size(341, 24)
        Me.lblEntityDisplayName.TabIndex = 14
        Me.lblEntityDisplayName.Text = "Loading..."
        Me.lblEntityDisplayName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlToolbar
        '
        Me.pnlToolbar.BackgroundImage = CType(resources.GetObject("pnlToolbar.BackgroundImage"), System.Drawing.Image)
        Me.pnlToolbar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlToolbar.Controls.Add(Me.Panel1)
        Me.pnlToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlToolbar.Enabled = False
        Me.pnlToolbar.Location = New System.Drawing.Point(0, 0)
        Me.pnlToolbar.Name = "pnlToolbar"
        Me.pnlToolbar.Size = New System.Drawing.Size(1352, 29)
        Me.pnlToolbar.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(943, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(409, 29)
        Me.Panel1.TabIndex = 9
        '
        'usrTabControlGeneric
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlToolbar)
        Me.Controls.Add(Me.pnlStartup)
        Me.Name = "usrTabControlGeneric"
        Me.Size = New System.Drawing.Size(1352, 288)
        Me.pnlStartup.ResumeLayout(False)
        Me.pnlToolbar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlStartup As System.Windows.Forms.Panel
    Friend WithEvents lblEntityDisplayName As System.Windows.Forms.Label
    Friend WithEvents pnlToolbar As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
