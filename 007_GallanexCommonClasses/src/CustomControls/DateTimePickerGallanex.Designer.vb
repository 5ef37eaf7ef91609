Namespace CustomControls
Partial Class DateTimePickerGallanex

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'DateTimePickerGallanex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "DateTimePickerGallanex"
        Me.Size = New System.Drawing.Size(247, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
