' Data's two-argument TableExistsInDatabase, joined from 046's copy of Data: the query builder (046's
' usrQueryBuilder) asks it whether a bridge table between two tables exists. The two-argument
' GetACTDataFields, from the same copy: the report wizard (054's frmWizard) lists a table's fields by it.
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

    Public Shared Function GetACTDataFields(ByVal CurrentConnectionString As String, ByVal TableName As String) As DataTable
        Dim strSQL As String = String.Empty
        Try
            Dim dtDataFields As DataTable
            strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME FROM      ACT_COLUMNS " & _
                  "WHERE     (PROVIDER_VIEWNAME = '" & TableName.ToUpper.Replace("'", "''") & "') ORDER BY DISPLAYNAME "
            dtDataFields = Data.GetDataTable(CurrentConnectionString, strSQL, "ACT_COLUMNS")

            Return dtDataFields
        Catch ex As OleDb.OleDbException
            Dim frmError As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, strSQL)
            If frmError.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(ex, strSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing


    End Function

End Class
