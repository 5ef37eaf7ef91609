' Holds a menu-item method whose Try block reports any exception through a message box.
Imports System.Windows.Forms

Imports Act.UI

Public Class Class2
    Public Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As CommandHandler)
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

  End Class
