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
    Friend WithEvents pnlStartup As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblEntityDisplayName As System.Windows.Forms.Label
    Friend WithEvents pnlToolbar As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnOpenCriteria As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnClear As System.Windows.Forms.Button
    Friend WithEvents uibtnFind As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrTabControlGeneric))
        Me.pnlStartup = New System.Windows.Forms.Panel
        Me.uiBtnOpenCriteria = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.uiBtnClear = New System.Windows.Forms.Button
        Me.uibtnFind = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblEntityDisplayName = New System.Windows.Forms.Label
        Me.pnlToolbar = New System.Windows.Forms.Panel
        Me.pnlStartup.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlStartup
        '
        Me.pnlStartup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStartup.BackColor = System.Drawing.SystemColors.Info
        Me.pnlStartup.Controls.Add(Me.uiBtnOpenCriteria)
        Me.pnlStartup.Controls.Add(Me.TextBox1)
        Me.pnlStartup.Controls.Add(Me.uiBtnClear)
        Me.pnlStartup.Controls.Add(Me.uibtnFind)
        Me.pnlStartup.Controls.Add(Me.Label5)
        Me.pnlStartup.Controls.Add(Me.lblEntityDisplayName)
        Me.pnlStartup.Location = New System.Drawing.Point(0, 30)
        Me.pnlStartup.Name = "pnlStartup"
        Me.pnlStartup.Size = New System.Drawing.Size(937, 46)
        Me.pnlStartup.TabIndex = 7
        '
        'uiBtnOpenCriteria
        '
        Me.uiBtnOpenCriteria.Enabled = False
        Me.uiBtnOpenCriteria.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnOpenCriteria.ImageKey = "Query.bmp"
        Me.uiBtnOpenCriteria.ImageList = Me.ImageList1
        Me.uiBtnOpenCriteria.Location = New System.Drawing.Point(234, 10)
        Me.uiBtnOpenCriteria.Name = "uiBtnOpenCriteria"
        Me.uiBtnOpenCriteria.Size = New System.Drawing.Size(55, 24)
        Me.uiBtnOpenCriteria.TabIndex = 18
        Me.uiBtnOpenCriteria.Text = "More"
        Me.uiBtnOpenCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnOpenCriteria.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "Find.ico")
        Me.ImageList1.Images.SetKeyName(1, "Query.bmp")
        Me.ImageList1.Images.SetKeyName(2, "QueryClear.bmp")
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(10, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(101, 20)
        Me.TextBox1.TabIndex = 15
        '
        'uiBtnClear
        '
        Me.uiBtnClear.Enabled = False
        Me.uiBtnClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnClear.ImageKey = "QueryClear.bmp"
        Me.uiBtnClear.ImageList = Me.ImageList1
        Me.uiBtnClear.Location = New System.Drawing.Point(176, 10)
        Me.uiBtnClear.Name = "uiBtnClear"
        Me.uiBtnClear.Size = New System.Drawing.Size(55, 24)
        Me.uiBtnClear.TabIndex = 17
        Me.uiBtnClear.Text = "Clear"
        Me.uiBtnClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnClear.UseVisualStyleBackColor = True
        '
        'uibtnFind
        '
        Me.uibtnFind.Enabled = False
        Me.uibtnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uibtnFind.ImageKey = "Find.ico"
        Me.uibtnFind.ImageList = Me.ImageList1
        Me.uibtnFind.Location = New System.Drawing.Point(119, 10)
        Me.uibtnFind.Name = "uibtnFind"
        Me.uibtnFind.Size = New System.Drawing.Size(55, 24)
        Me.uibtnFind.TabIndex = 16
        Me.uibtnFind.Text = "Find"
        Me.uibtnFind.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uibtnFind.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(297, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 19)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Loading..."
        Me.Label5.Visible = False
        '
        'lblEntityDisplayName
        '
        Me.lblEntityDisplayName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEntityDisplayName.BackColor = System.Drawing.Color.Transparent
        Me.lblEntityDisplayName.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntityDisplayName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEntityDisplayName.Location = New System.Drawing.Point(584, 11)
        Me.lblEntityDisplayName.Name = "lblEntityDisplayName"
        Me.lblEntityDisplayName.Size = New System.Drawing.Size(341, 25)
        Me.lblEntityDisplayName.TabIndex = 14
        Me.lblEntityDisplayName.Text = "EntityName"
        Me.lblEntityDisplayName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlToolbar
        '
        Me.pnlToolbar.BackgroundImage = CType(resources.GetObject("pnlToolbar.BackgroundImage"), System.Drawing.Image)
        Me.pnlToolbar.Enabled = False
        Me.pnlToolbar.Location = New System.Drawing.Point(0, 0)
        Me.pnlToolbar.Name = "pnlToolbar"
        Me.pnlToolbar.Size = New System.Drawing.Size(1110, 30)
        Me.pnlToolbar.TabIndex = 8
        '
        'usrTabControlGeneric
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.Add(Me.pnlToolbar)
        Me.Controls.Add(Me.pnlStartup)
        Me.Name = "usrTabControlGeneric"
        Me.Size = New System.Drawing.Size(939, 287)
        Me.pnlStartup.ResumeLayout(False)
        Me.pnlStartup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
