Namespace CustomControls

    Partial Public Class DateTimePickerRange
        Inherits usrDateTimePickerRange

        'NOTE: The following procedure is required by the Windows.Forms Component Designer
        'It can be modified using the Windows.Forms Component Designer.  
        'Do not modify it using the code editor.
        Private Sub InitializeComponent()
            SuspendLayout()
            ' 
            ' DateTimePickerRange
            ' 
            AutoScaleDimensions = New SizeF(7.0F, 13.0F)
            Name = "DateTimePickerRange"
            ResumeLayout(False)
            PerformLayout()
        End Sub

    End Class

End Namespace
