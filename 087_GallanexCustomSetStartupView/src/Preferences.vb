''' <summary>
''' Stores named string preferences in an XML file and hands them out on request. The constructor
''' picks the file from the given folder, creates the folder and a default file when missing, and
''' loads it into a DataSet keyed on PreferenceName. GetValue and SetValue then look rows up by that
''' key; SetValue rewrites the whole file on every change. The constructor must run before any
''' lookup, because Rows.Find depends on the primary key it sets.
''' </summary>
Public Class Preferences

    Const ConfigTableName As String = "ConfigDataSet"
    Const PowerNotesTableName As String = "PowerNotes"

    Private _preferenceFolder As String
    Private _AppACTDataBaseFolder As String
    Private _AppACTDataBaseFilesFolder As String
    Private _AppLayoutFolder As String
    Private _AppLookupFolder As String
    Private _AppConfigFilename As String
    Private AssemblyInfo As New AssemblyInfo

    Private oDataSetConfig As New DataSet
    Private oDataSetACTForms As New DataSet

    Public Property PreferenceFolder() As String

        Get
            Return _preferenceFolder
        End Get

        Set(ByVal Value As String)
            _preferenceFolder = Value
        End Set

    End Property

    ''' <summary>
    ''' Default indexed property: the host application is passed as the index, and the result is the
    ''' path of that host's workgroup supplemental file folder.
    ''' </summary>
    Default Public ReadOnly Property AppDataFolderNetwork(ByVal ACTAPP As Act.UI.ActApplication) As String

        Get
            Return ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString
        End Get

    End Property

    Public Property AppACTDataBaseFolder() As String

        Get
            Return _AppACTDataBaseFolder
        End Get

        Set(ByVal Value As String)
            _AppACTDataBaseFolder = Value
        End Set

    End Property

    Public Property AppACTDataBaseFilesFolder() As String

        Get
            Return _AppACTDataBaseFilesFolder
        End Get

        Set(ByVal Value As String)
            _AppACTDataBaseFilesFolder = Value
        End Set

    End Property

    Public Property AppConfigFilename() As String

        Get
            Return _AppConfigFilename
        End Get

        Set(ByVal Value As String)
            _AppConfigFilename = Value
        End Set

    End Property

    ''' <summary>
    ''' PreferenceFolder is joined directly to "Config.xml", so it must end with a path separator;
    ''' for example "...\Name\" gives "...\Name\Config.xml".
    ''' </summary>
    Sub New(ByVal PreferenceFolder As String)

        Try

            Me.PreferenceFolder = PreferenceFolder
            AppConfigFilename = Me.PreferenceFolder & "Config.xml"

            If Not IO.Directory.Exists(Me.PreferenceFolder) Then
                IO.Directory.CreateDirectory(Me.PreferenceFolder)
            End If

            If Not IO.File.Exists(AppConfigFilename) Then
                CreateConfigXMlFile()
            End If

            Try

                ' ReadXml only builds the table with its name and column types when the file
                ' carries its schema, which CreateConfigXMlFile writes.
                oDataSetConfig.ReadXml(AppConfigFilename)

                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns.Item("PreferenceName")}

            Catch ex As Exception

                IO.File.Delete(AppConfigFilename)
                CreateConfigXMlFile()

                oDataSetConfig.ReadXml(AppConfigFilename)

                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns.Item("PreferenceName")}

            End Try

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Writes a fresh config file holding one table (auto-increment id, PreferenceName as primary
    ''' key, PreferenceValue) seeded with MasterSwitch=TRUE, overwriting the path in
    ''' AppConfigFilename.
    ''' </summary>
    Public Sub CreateConfigXMlFile()

        Dim oTemplateDataSetConfig As New DataSet

        Dim oDataColumn As DataColumn

        Const TYPE_STRING As String = "System.String"
        Const TYPE_INTEGER As String = "System.Int32"

        Dim oDataTableProject As DataTable = New DataTable(ConfigTableName)
        oDataColumn = oDataTableProject.Columns.Add("id", System.Type.GetType(TYPE_INTEGER))
        oDataColumn.AutoIncrement = True
        oDataTableProject.Columns.Add("PreferenceName", System.Type.GetType(TYPE_STRING))
        oDataTableProject.Columns.Add("PreferenceValue", System.Type.GetType(TYPE_STRING))

        oDataTableProject.PrimaryKey = New DataColumn() {oDataTableProject.Columns.Item("PreferenceName")}

        Dim row As DataRow = oDataTableProject.NewRow

        row.Item("PreferenceName") = "MasterSwitch"
        row.Item("PreferenceValue") = "TRUE"

        oDataTableProject.Rows.Add(row)

        oTemplateDataSetConfig.Tables.Add(oDataTableProject)
        ' WriteSchema stores the column types and the table name with the data, so the reload in
        ' the constructor gets the same structure back.
        oTemplateDataSetConfig.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
        oTemplateDataSetConfig.Tables.Remove(oDataTableProject)
        oTemplateDataSetConfig.Dispose()

    End Sub

    ''' <summary>
    ''' Names are trimmed before the key lookup, so " X " and "X" find the same row. A missing row
    ''' and a null value both give an empty string; only an exception gives Nothing, after a message
    ''' box.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String

        Try

            Dim row As DataRow

            row = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())

            If row Is Nothing Then
                Return String.Empty
            Else
                If row.Item("PreferenceValue") Is System.DBNull.Value Then
                    Return String.Empty
                Else
                    Return CStr(row.Item("PreferenceValue"))
                End If
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Adds the row when the trimmed name is new, otherwise overwrites its value, then saves the
    ''' whole DataSet to disk. Returns Value on success and Nothing after showing an error.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String

        Try

            Dim row As DataRow
            row = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())

            If row Is Nothing Then

                row = oDataSetConfig.Tables(ConfigTableName).NewRow()

                row.Item("PreferenceName") = AttributeName.Trim()
                row.Item("PreferenceValue") = Value

                ' Tables(0) is the same table as Tables(ConfigTableName) when the file holds only
                ' the one table that CreateConfigXMlFile writes.
                oDataSetConfig.Tables(0).Rows.Add(row)

            Else

                row.Item("PreferenceValue") = Value

            End If

            oDataSetConfig.WriteXml(AppConfigFilename)

            Return Value

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing

        End Try

    End Function

End Class
