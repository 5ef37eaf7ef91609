Imports System.Windows.Forms
Imports System.ComponentModel
Namespace CustomControls


''' <summary>
''' Be sure to set the properity Text Rendering Default
''' </summary>
''' <remarks></remarks>
Partial Public Class FormGallanex : Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Designer controls exist only after InitializeComponent, so localization has to follow it.
    ''' </summary>
    Public Sub New()


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LocalizeUI()


    End Sub

    Private Sub LocalizeUI()
        Try

        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
