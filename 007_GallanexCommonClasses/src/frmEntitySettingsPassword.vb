''' <summary>
''' Exposes the current text of txtPassword1 through a read-only property.
''' </summary>
Public Class frmEntitySettingsPassword
    Public ReadOnly Property getPassword() As String
        Get
            Return Me.txtPassword1.Text
        End Get
    End Property
End Class
