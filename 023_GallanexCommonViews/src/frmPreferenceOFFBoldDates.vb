Imports System.Windows.Forms
Imports Gallanex.Common.Classes.CustomControls
''' <summary>
''' Yes returns Yes, No returns Cancel, and Show Me returns OK.
''' </summary>
Public Class frmPreferenceOFFBoldDates
    Inherits FormGallanex

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
