Namespace CustomControls
Partial Class FormGallanex
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormGallanex))
        Me.pnlBottonMaster = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlBottonMaster.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 340)
        Me.pnlBottonMaster.Name = "pnlBottonMaster"
        Me.pnlBottonMaster.Size = New System.Drawing.Size(580, 65)
        Me.pnlBottonMaster.TabIndex = 0
        '
        'FormGallanex
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(580, 405)
        Me.Controls.Add(Me.pnlBottonMaster)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormGallanex"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents pnlBottonMaster As Panel
End Class
End Namespace
