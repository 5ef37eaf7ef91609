' Stands in for System.Data.OleDb.OleDbCommand (Mono's System.Data.OleDb is empty): source linked into each project
' that names it; the OLE DB providers' stand-in (stubs/OleDb) runs the command.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbCommand
        Inherits Global.OleDbProviders.ProviderCommand

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Shadows Property Connection As OleDbConnection
            Get
                Return CType(MyBase.Connection, OleDbConnection)
            End Get
            Set(value As OleDbConnection)
                MyBase.Connection = value
            End Set
        End Property

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return CType(MyBase.ExecuteReader(), OleDbDataReader)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Return CType(MyBase.ExecuteReader(behavior), OleDbDataReader)
        End Function

        Protected Overrides Function CreateReader(rows As Global.System.Data.Common.DbDataReader, closeWithReader As Global.OleDbProviders.ProviderConnection) As Global.OleDbProviders.ProviderDataReader
            Return New OleDbDataReader(rows, closeWithReader)
        End Function

    End Class

End Namespace
