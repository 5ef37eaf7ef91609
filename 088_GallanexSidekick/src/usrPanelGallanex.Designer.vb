<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrPanelGallanex
    Inherits System.Windows.Forms.Panel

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrPanelGallanex))
        Me.pnlTitlebar = New System.Windows.Forms.Panel
        Me.llHelp = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.llPlayVideo = New System.Windows.Forms.Label
        Me.llblPanelTitle = New System.Windows.Forms.LinkLabel
        Me.JanusSuperTip1 = New Janus.Windows.Common.JanusSuperTip(Me.components)
        Me.pnlTitlebar.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTitlebar
        '
        Me.pnlTitlebar.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.pnlTitlebar.Controls.Add(Me.llHelp)
        Me.pnlTitlebar.Controls.Add(Me.llPlayVideo)
        Me.pnlTitlebar.Controls.Add(Me.llblPanelTitle)
        Me.pnlTitlebar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitlebar.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitlebar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnlTitlebar.Name = "pnlTitlebar"
        Me.pnlTitlebar.Size = New System.Drawing.Size(732, 26)
        Me.pnlTitlebar.TabIndex = 1
        '
        'llHelp
        '
        Me.llHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llHelp.ImageKey = "Help.bmp"
        Me.llHelp.ImageList = Me.ImageList1
        Me.llHelp.Location = New System.Drawing.Point(703, 2)
        Me.llHelp.Name = "llHelp"
        Me.llHelp.Size = New System.Drawing.Size(24, 22)
        Me.llHelp.TabIndex = 5
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Help.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Video.jpg")
        '
        'llPlayVideo
        '
        Me.llPlayVideo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llPlayVideo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llPlayVideo.ImageKey = "Video.jpg"
        Me.llPlayVideo.ImageList = Me.ImageList1
        Me.llPlayVideo.Location = New System.Drawing.Point(679, 2)
        Me.llPlayVideo.Name = "llPlayVideo"
        Me.llPlayVideo.Size = New System.Drawing.Size(24, 22)
        Me.llPlayVideo.TabIndex = 4
        '
        'llblPanelTitle
        '
        Me.llblPanelTitle.AutoSize = True
        Me.llblPanelTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llblPanelTitle.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.llblPanelTitle.LinkColor = System.Drawing.Color.Navy
        Me.llblPanelTitle.Location = New System.Drawing.Point(4, 6)
        Me.llblPanelTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.llblPanelTitle.Name = "llblPanelTitle"
        Me.llblPanelTitle.Size = New System.Drawing.Size(72, 16)
        Me.llblPanelTitle.TabIndex = 1
        Me.llblPanelTitle.TabStop = True
        Me.llblPanelTitle.Text = "Panel Title"
        '
        'JanusSuperTip1
        '
        Me.JanusSuperTip1.AutoPopDelay = 2000
        Me.JanusSuperTip1.ImageList = Me.ImageList1
        Me.JanusSuperTip1.Office2007ColorScheme = Janus.Windows.Common.Office2007ColorScheme.Custom
        Me.JanusSuperTip1.Office2007CustomColor = System.Drawing.Color.White
        '
        'usrPanelGallanex
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlTitlebar)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Size = New System.Drawing.Size(732, 239)
        Me.pnlTitlebar.ResumeLayout(False)
        Me.pnlTitlebar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTitlebar As System.Windows.Forms.Panel
    Friend WithEvents llblPanelTitle As System.Windows.Forms.LinkLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents llPlayVideo As System.Windows.Forms.Label
    Friend WithEvents llHelp As System.Windows.Forms.Label
    Friend WithEvents JanusSuperTip1 As Janus.Windows.Common.JanusSuperTip

End Class
