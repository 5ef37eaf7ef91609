' Stands in for System.Data.OleDb.OleDbSchemaGuid (Mono's System.Data.OleDb is empty): source linked into each project
' that names it; the schema rowsets an OleDbConnection's GetOleDbSchemaTable returns.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid

        ''' <summary>DBSCHEMA_TABLES: the tables and views.</summary>
        Public Shared ReadOnly Tables As Guid = New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")

    End Class

End Namespace
