''' <summary>
''' Exposes the current text of txtPassword1 as a read-only password value for callers.
''' </summary>
Public Class frmEntitySettingsPassword

    Public ReadOnly Property getPassword As String
        Get
            getPassword = txtPassword1.Text
        End Get
    End Property

End Class
