' Declares the Product class, whose constructor sets up no state, and its Mode enumeration of
' registration states.
Imports System.Web.HttpUtility
Imports System.Security.AccessControl
Imports System.Data.OleDb
Imports Gallanex.Utilities.IO
Imports Gallanex.Utilities.Web

Public Class Product

    Public Sub New()
        Dim sActivationCodeFromKey As String = ""
    End Sub

    Public Enum Mode
        DemoMode = 0
        Registered = 1
        Expired = -1
        Unregistered = -2
    End Enum

End Class
