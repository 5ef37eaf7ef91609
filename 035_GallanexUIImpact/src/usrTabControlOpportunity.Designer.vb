<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrTabControlOpportunity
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrTabControlOpportunity))
        Me.pnlStartup = New System.Windows.Forms.Panel
        Me.lblEntityName = New System.Windows.Forms.Label
        Me.pnlToolbar = New System.Windows.Forms.Panel
        Me.pnlStartup.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlStartup
        '
        Me.pnlStartup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStartup.BackColor = System.Drawing.SystemColors.Info
        Me.pnlStartup.Controls.Add(Me.lblEntityName)
        Me.pnlStartup.Location = New System.Drawing.Point(0, 30)
        Me.pnlStartup.Name = "pnlStartup"
        Me.pnlStartup.Size = New System.Drawing.Size(1183, 46)
        Me.pnlStartup.TabIndex = 13
        '
        'lblEntityName
        '
        Me.lblEntityName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEntityName.BackColor = System.Drawing.Color.Transparent
        Me.lblEntityName.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntityName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEntityName.Location = New System.Drawing.Point(811, 11)
        Me.lblEntityName.Name = "lblEntityName"
        Me.lblEntityName.Size = New System.Drawing.Size(341, 25)
        Me.lblEntityName.TabIndex = 14
        Me.lblEntityName.Text = "Opportunities"
        Me.lblEntityName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlToolbar
        '
        Me.pnlToolbar.BackgroundImage = CType(resources.GetObject("pnlToolbar.BackgroundImage"), System.Drawing.Image)
        Me.pnlToolbar.Enabled = False
        Me.pnlToolbar.Location = New System.Drawing.Point(0, 0)
        Me.pnlToolbar.Name = "pnlToolbar"
        Me.pnlToolbar.Size = New System.Drawing.Size(1466, 30)
        Me.pnlToolbar.TabIndex = 14
        '
        'usrTabControlOpportunity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlStartup)
        Me.Controls.Add(Me.pnlToolbar)
        Me.Name = "usrTabControlOpportunity"
        Me.Size = New System.Drawing.Size(1186, 387)
        Me.pnlStartup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlStartup As System.Windows.Forms.Panel
    Friend WithEvents lblEntityName As System.Windows.Forms.Label
    Friend WithEvents pnlToolbar As System.Windows.Forms.Panel

End Class
