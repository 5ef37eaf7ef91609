Namespace CustomControls
    Partial Class DateTimePickerGallanex

        Private Sub InitializeComponent()
            '
            'DateTimePickerGallanex
            '
            Me.SuspendLayout()
            Me.Name = "DateTimePickerGallanex"
            Me.Size = New System.Drawing.Size(247, 20)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

    End Class
End Namespace
