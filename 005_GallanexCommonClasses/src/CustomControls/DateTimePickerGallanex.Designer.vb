Namespace CustomControls
    Partial Class DateTimePickerGallanex
        Inherits DateTimePickerNullable

        Private Sub InitializeComponent()
            Me.SuspendLayout()
            '
            'DateTimePickerGallanex
            '
            Me.Name = "DateTimePickerGallanex"
            Me.Size = New System.Drawing.Size(247, 20)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
    End Class
End Namespace
