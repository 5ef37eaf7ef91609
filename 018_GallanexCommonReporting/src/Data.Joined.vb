' Data's two-argument TableExistsInDatabase, joined from 046's copy of Data: the query builder (046's
' usrQueryBuilder) asks it whether a bridge table between two tables exists.
Imports System.Data.OleDb

Partial Public Class Data

    Public Shared Function TableExistsInDatabase(ByVal CurrentConnectionString As String, ByVal TableName As String) As Boolean
        Dim strSQL As String = String.Empty
        Try
            strSQL = "SELECT  DISPLAYNAME, PROVIDER_VIEWNAME FROM      ACT_TABLES " & _
                  "WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            Dim dtDataField As DataTable = New DataTable
            dtDataField = Data.GetDataTable(CurrentConnectionString, strSQL, TableName)

            If dtDataField.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As OleDb.OleDbException
            Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, strSQL)
            If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(ex, strSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
