Namespace CustomControls
    Partial Class ButtonGallanex
        Inherits System.Windows.Forms.Button

    End Class
End Namespace
