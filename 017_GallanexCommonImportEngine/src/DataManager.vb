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

    ''' <summary>
    ''' Runs the given query on a workbook (an .xlsx through the ACE provider): the sheet is named
    ''' in the query as [Sheet$]; hasHeaders takes the first row as column names. Any failure shows
    ''' an error box and returns Nothing.
    ''' </summary>
    Public Shared Function getDataFromXLSXSQL(ByVal strFilePath As String, ByVal strSheetName As String, ByVal hasHeaders As Boolean, ByVal strSQL As String) As DataTable

        Try

            Using myConn As New System.Data.OleDb.OleDbConnection(AceConnectionString(strFilePath, hasHeaders))
                myConn.Open()
                Dim da As New System.Data.OleDb.OleDbDataAdapter(New System.Data.OleDb.OleDbCommand(strSQL, myConn))
                Dim dt As New DataTable(strSheetName)
                da.Fill(dt)
                Return dt
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reads the first sheet of a workbook (an .xlsx through the ACE provider); hasHeaders takes the
    ''' first row as column names. Written from its caller (Classes' wzdDropdownCascade): no folder holds
    ''' it. Any failure shows an error box and returns Nothing.
    ''' </summary>
    Public Shared Function getDataFromXLSX(ByVal strFilePath As String, ByVal hasHeaders As Boolean) As DataSet

        Dim strSheetName As String = GetSheetName(strFilePath, 1)
        If strSheetName Is Nothing Then Return Nothing
        Dim dt As DataTable = getDataFromXLSXSQL(strFilePath, strSheetName, hasHeaders, String.Format("SELECT * FROM [{0}$]", strSheetName.Replace("]", "")))
        If dt Is Nothing Then Return Nothing
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        Return ds

    End Function

    ''' <summary>
    ''' The name ("Sheet1": the provider's "$" left off, as its readers add it) of the workbook's sheet at that position,
    ''' counted from 1. Written from its caller (Classes' wzdDropdownCascade): no folder holds it. Nothing
    ''' when the workbook has no such sheet or cannot be read (an error box says why).
    ''' </summary>
    Public Shared Function GetSheetName(ByVal strFilePath As String, ByVal intSheetNumber As Integer) As String

        Try
            Using myConn As New System.Data.OleDb.OleDbConnection(AceConnectionString(strFilePath, True))
                myConn.Open()
                Dim sheets As DataTable = myConn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing)
                If sheets Is Nothing OrElse intSheetNumber < 1 OrElse intSheetNumber > sheets.Rows.Count Then Return Nothing
                Return sheets.Rows(intSheetNumber - 1)("TABLE_NAME").ToString.TrimEnd("$"c)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function

    ' The ACE provider's connection to an .xlsx workbook; hasHeaders takes the first row as column names.
    Private Shared Function AceConnectionString(ByVal strFilePath As String, ByVal hasHeaders As Boolean) As String
        Return String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Extended" & _
            " Properties=""Excel 12.0 Xml;HDR={1};IMEX=1""", strFilePath, If(hasHeaders, "Yes", "No"))
    End Function
End Class
