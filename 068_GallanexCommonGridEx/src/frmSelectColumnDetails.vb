Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes

Public Class frmSelectColumnDetails

    ''' <summary>
    ''' Must follow InitializeComponent, which points the sheet at the OK button.
    ''' </summary>
    Public Sub New(SelectedObject As Object)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.propertyGrid1.SelectedObject = SelectedObject
    End Sub

#Region " Functions "

    Public Sub SetPropertyGrid(ByVal cColumn As GridEXColumn)
        Me.propertyGrid1.SelectedObject = cColumn
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Escape also lands here, since this button is the CancelButton too.
    ''' </summary>
    Private Sub uiBtnOK_Click(sender As Object, e As EventArgs) Handles uiBtnOK.Click
        Me.Close()
    End Sub

#End Region


End Class
