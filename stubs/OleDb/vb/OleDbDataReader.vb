' Stands in for System.Data.OleDb.OleDbDataReader (Mono's System.Data.OleDb is empty): source linked into each project
' that names it; the rows come from the OLE DB providers' stand-in (stubs/OleDb).
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbDataReader
        Inherits Global.OleDbProviders.ProviderDataReader

        Friend Sub New(rows As Global.System.Data.Common.DbDataReader, closeWithReader As Global.OleDbProviders.ProviderConnection)
            MyBase.New(rows, closeWithReader)
        End Sub

    End Class

End Namespace
