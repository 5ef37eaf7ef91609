' Stands in for System.Data.OleDb.OleDbErrorCollection (Mono's System.Data.OleDb is empty): source linked into each
' project that names it; the errors of an OleDbException.
Namespace Global.System.Data.OleDb

    <Serializable>
    Public NotInheritable Class OleDbErrorCollection
        Inherits Global.System.Collections.ObjectModel.ReadOnlyCollection(Of OleDbError)

        Friend Sub New(ParamArray errors As OleDbError())
            MyBase.New(errors)
        End Sub

    End Class

End Namespace
