' Shows contacts flagged as users in a grid. Clicking any data cell closes the dialog with Yes,
' and the caller then reads that row's e-mail through GetEmail.
Option Explicit On
Option Strict On

Public Class frmSelectuser

    Public Function GetEmail() As String
        ' Index 1 is the E-MAIL column, following the column order of the constructor's query.
        Return DataGridView1.CurrentRow.Cells(1).Value.ToString
    End Function

    Public Sub New(connectionString As String)

        ' This call is required by the designer.
        InitializeComponent()

        DataGridView1.Columns.Clear()
        Dim s As String = "Select CONTACT.CONTACT, CONTACT.[E-MAIL], CONTACT.IS_USER " & _
                   "From CONTACT " & _
                   "Where CONTACT.IS_USER = 'true'"
        DataGridView1.DataSource = Data.GetDataTable(connectionString, s, "ACTData")
        DataGridView1.Columns(2).Visible = False
    End Sub


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If e.RowIndex < 0 Then Return
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

End Class
