Imports System
Imports System.Data
Imports System.Windows.Forms

Public Class DataManager


    Public Sub New(ByVal strFilePath As String, ByVal HostApplication As Act.UI.ActApplication, ByVal strTableName As String)


        Dim ds As DataSet
        ds = getDataFromXLS(strFilePath)

        If ds IsNot Nothing Then
        Else
        End If

    End Sub

    ''' <summary>
    ''' Any failure shows an error box and returns Nothing, so callers must test the result before
    ''' use.
    ''' </summary>
    Public Shared Function getDataFromXLS(ByVal strFilePath As String) As DataSet

        Try

            ' HDR=Yes takes the first row as column names. IMEX=1 reads mixed-type columns as
            ' text.
            Dim ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";" & "Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1"""
            Dim myConn As New System.Data.OleDb.OleDbConnection(ConnectionString)
            myConn.Open()
            Dim myCmd As New System.Data.OleDb.OleDbCommand("SELECT * FROM [Exportation_Excel]", myConn)
            Dim da As New System.Data.OleDb.OleDbDataAdapter
            da.SelectCommand = myCmd
            Dim ds As New DataSet
            da.Fill(ds)
            myConn.Close()
            da = Nothing

            Return ds
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Same as the fixed-sheet overload, but reads the named sheet.
    ''' </summary>
    Public Shared Function getDataFromXLS(ByVal strFilePath As String, ByVal strSheetName As String) As DataSet

        Try

            Dim ConnectionString As String = String.Format( _
            "Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Extended" & _
            " Properties=""Excel 8.0;HDR=Yes;IMEX=1""", strFilePath)

            Dim myConn As New System.Data.OleDb.OleDbConnection(ConnectionString)
            myConn.Open()
            ' The brackets quote the sheet name, and a "]" inside would end the identifier early.
            ' A Nothing name gives "[]", which fails and is reported.
            If strSheetName IsNot Nothing Then strSheetName = strSheetName.Replace("]", "")
            Dim myCmd As New System.Data.OleDb.OleDbCommand(String.Format("SELECT * " & _
            "FROM [{0}]", strSheetName), myConn)
            Dim da As New System.Data.OleDb.OleDbDataAdapter
            da.SelectCommand = myCmd
            Dim ds As New DataSet
            da.Fill(ds)
            myConn.Close()
            da = Nothing

            Return ds
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally

        End Try

    End Function
End Class
