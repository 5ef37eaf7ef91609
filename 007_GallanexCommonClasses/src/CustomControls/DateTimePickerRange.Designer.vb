Namespace CustomControls

    Partial Class DateTimePickerRange
        Inherits usrDateTimePickerRange

        Private Sub InitializeComponent()
            Me.SuspendLayout()
            '
            'DateTimePickerRange
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
            Me.Name = "DateTimePickerRange"
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Sub

    End Class

End Namespace
