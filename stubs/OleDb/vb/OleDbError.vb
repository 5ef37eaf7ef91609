' Stands in for System.Data.OleDb.OleDbError (Mono's System.Data.OleDb is empty): source linked into each project that
' names it; one error the OLE DB providers' stand-in (stubs/OleDb) reported.
Namespace Global.System.Data.OleDb

    <Serializable>
    Public NotInheritable Class OleDbError

        Friend Sub New(e As Global.OleDbProviders.ProviderException)
            Message = e.Message
            NativeError = e.NativeError
            Source = e.Source
            SQLState = e.SQLState
        End Sub

        Public ReadOnly Property Message As String
        Public ReadOnly Property NativeError As Integer
        Public ReadOnly Property Source As String
        Public ReadOnly Property SQLState As String

        Public Overrides Function ToString() As String
            Return Message
        End Function

    End Class

End Namespace
