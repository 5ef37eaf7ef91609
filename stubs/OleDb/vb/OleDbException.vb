' Stands in for System.Data.OleDb.OleDbException (Mono's System.Data.OleDb is empty): source linked into each project
' that names it; carries the error the OLE DB providers' stand-in (stubs/OleDb) reports.
Namespace Global.System.Data.OleDb

    <Serializable>
    Public NotInheritable Class OleDbException
        Inherits Global.System.Runtime.InteropServices.ExternalException

        Private ReadOnly _errors As OleDbErrorCollection

        Friend Sub New(e As Global.OleDbProviders.ProviderException)
            MyBase.New(e.Message, e.HResult)
            Source = e.Source
            _errors = New OleDbErrorCollection(New OleDbError(e))
        End Sub

        Public ReadOnly Property Errors As OleDbErrorCollection
            Get
                Return _errors
            End Get
        End Property

    End Class

End Namespace
