Namespace CustomControls
Partial Class CalendarComboGallanex
    '''<summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    '''</summary>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'CalendarComboGallanex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "CalendarComboGallanex"
        Me.Size = New System.Drawing.Size(89, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
