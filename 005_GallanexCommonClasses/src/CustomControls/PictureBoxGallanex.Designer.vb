Namespace CustomControls
Partial Class PictureBoxGallanex
    Inherits System.Windows.Forms.PictureBox

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PictureBoxGallanex))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Cut.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Copy.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Paste.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Aquire.bmp")
        Me.ImageList1.Images.SetKeyName(4, "OpenParent.bmp")
        '
        'PictureBoxGallanex
        '
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
