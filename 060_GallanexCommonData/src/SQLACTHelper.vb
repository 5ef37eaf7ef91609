Imports System.Data.SqlClient

''' <summary>
''' Runs commands on a SQL Server connection for the SQL helpers (SQLClass), in the manner of the
''' Data Access Application Block's SqlHelper that its callers are written against.
''' </summary>
Public NotInheritable Class SQLACTHelper

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Executes the command on the connection and returns its reader. A connection that was closed is
    ''' opened here and closes again with the reader.
    ''' </summary>
    Public Shared Function ExecuteReader(ByVal connection As SqlConnection, ByVal commandType As CommandType, ByVal commandText As String) As SqlDataReader
        If connection Is Nothing Then Throw New ArgumentNullException("connection")
        Dim openedHere As Boolean = False
        If connection.State <> ConnectionState.Open Then
            connection.Open()
            openedHere = True
        End If
        Using command As New SqlCommand(commandText, connection)
            command.CommandType = commandType
            Try
                If openedHere Then Return command.ExecuteReader(CommandBehavior.CloseConnection)
                Return command.ExecuteReader()
            Catch
                If openedHere Then connection.Close()
                Throw
            End Try
        End Using
    End Function

End Class
