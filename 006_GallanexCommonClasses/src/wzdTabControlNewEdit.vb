''' <summary>
''' Builds a form whose grid gets two 200-pixel columns at construction, a text column for names and
''' a drop-down column for types.
''' </summary>
Public Class wzdTabControlNewEdit
    Inherits CustomControls.FormGallanex

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This must follow InitializeComponent, which creates DataGridView1.
        PopulateColumns()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub PopulateColumns()
        ' Any exception is discarded, so the form still opens with whichever columns were added
        ' before the failure.
        Try
            Dim Name As New DataGridViewColumn
            Name.CellTemplate = New DataGridViewTextBoxCell()
            Name.Name = "Name"
            Name.Width = 200
            DataGridView1.Columns.Add(Name)

            Dim Type As New DataGridViewColumn
            ' No items are given to this combo cell here, so the Type drop-down starts empty.
            Type.CellTemplate = New DataGridViewComboBoxCell()
            Type.Name = "Type"
            Type.Width = 200
            DataGridView1.Columns.Add(Type)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub wzdTabControlNewEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
