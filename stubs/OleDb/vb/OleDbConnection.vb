' Stands in for System.Data.OleDb.OleDbConnection (Mono's System.Data.OleDb is empty): source linked into each project
' that names it (UseOleDbStandIn, Directory.Build.targets); the OLE DB providers' stand-in (stubs/OleDb) does the work.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbConnection
        Inherits Global.OleDbProviders.ProviderConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            MyBase.New(connectionString)
        End Sub

        Protected Overrides Function ProviderError(e As Global.OleDbProviders.ProviderException) As Exception
            Return New OleDbException(e)
        End Function

        Protected Overrides Function CreateDbCommand() As Global.System.Data.Common.DbCommand
            Return CreateCommand()
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(String.Empty, Me)
        End Function

        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            Return GetSchemaRowset(schema, restrictions)
        End Function

        ''' <summary>The providers' stand-in keeps no pool of sessions.</summary>
        Public Shared Sub ReleaseObjectPool()
        End Sub

    End Class

End Namespace
