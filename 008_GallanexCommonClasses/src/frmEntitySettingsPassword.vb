Public Class frmEntitySettingsPassword

    ''' <summary>
    ''' Gets the password text
    ''' </summary>
    Public ReadOnly Property getPassword() As String
        Get
            ' Returns the text whichever button closed the dialog, so check DialogResult first.
            Return txtPassword1.Text
        End Get
    End Property

End Class
