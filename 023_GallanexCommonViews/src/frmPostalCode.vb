Imports System.Windows.Forms

Public Class frmPostalCode
    ''' <summary>
    ''' InitializeComponent must run before any further setup added here.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
