' A form that exposes the text typed into txtPassword1 through a read-only property.
Imports Gallanex.Common.Classes.CustomControls
Public Class frmEntitySettingsPassword
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub


    Public ReadOnly Property getPassword As String
        Get
            ' Read live on each access, returned as typed with no trimming.
            Return txtPassword1.Text
        End Get
    End Property

End Class
