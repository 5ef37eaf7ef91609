Namespace CustomControls
Partial Class FormGallanex
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

#Region " Windows Form Designer generated code "
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormGallanex))
        Me.SuspendLayout()
        '
        'FormGallanex
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormGallanex"
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
End Namespace
