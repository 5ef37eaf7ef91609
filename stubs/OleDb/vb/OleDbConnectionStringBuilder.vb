' Stands in for System.Data.OleDb.OleDbConnectionStringBuilder (Mono's System.Data.OleDb is empty): source linked into
' each project that names it; an OLE DB connection string's keywords.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbConnectionStringBuilder
        Inherits Global.System.Data.Common.DbConnectionStringBuilder

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Private Function Value(keyword As String) As String
            Dim v As Object = Nothing
            Return If(TryGetValue(keyword, v), Convert.ToString(v), String.Empty)
        End Function

        Public Property Provider As String
            Get
                Return Value("Provider")
            End Get
            Set(v As String)
                Me("Provider") = v
            End Set
        End Property

        Public Property DataSource As String
            Get
                Return Value("Data Source")
            End Get
            Set(v As String)
                Me("Data Source") = v
            End Set
        End Property

        Public Property FileName As String
            Get
                Return Value("File Name")
            End Get
            Set(v As String)
                Me("File Name") = v
            End Set
        End Property

    End Class

End Namespace
