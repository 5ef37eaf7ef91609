''' <summary>
''' Shows any passed object, such as a grid column, in a property grid so its properties can be
''' edited; OK only closes the form.
''' </summary>
Public Class frmSelectColumnDetails
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    Public Sub New(ByVal SelectedObject As Object)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This must follow InitializeComponent, which creates propertyGrid1.
        propertyGrid1.SelectedObject = SelectedObject
    End Sub

    Public Sub SetPropertyGrid(ByVal cColumn As Janus.Windows.GridEX.GridEXColumn)
        propertyGrid1.SelectedObject = cColumn

    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.Close()
    End Sub
End Class
