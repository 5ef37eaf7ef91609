' Keeps named string preferences in an XML file under the application's startup folder, loaded
' into a DataSet keyed by PreferenceName. The constructor creates the folder and a default file
' when either is missing, then loads the file; a file that fails to load is deleted and rebuilt
' from defaults. GetValue and SetValue find rows by trimmed name, and SetValue rewrites the whole
' file after each change. Errors are logged rather than thrown.
Imports System.IO
Imports Gallanex.Common.Utilities

Public Class PreferencesDataSet


    Public Property AppDataFolder As String
    Public Property AppDataFolderNetwork As String
    Public Property AppACTDataBaseFolder As String
    Public Property AppACTDataBaseFilesFolder As String
    Public Property AppConfigFilename As String
    Private oDataSetConfig As New DataSet
    Private Const ConfigTableName As String = "ConfigDataSet"
    Public Property xmlFileNameAvailUsers As String


    Public Sub New()
        Dim ex As Exception
        Try

            AppDataFolder = Application.StartupPath & "\\Gallanex Impact V5\\Gallanex.Common.ServerConfig\"
            AppConfigFilename = AppDataFolder & "Configv3.xml"

            If Not FolderExists(AppDataFolder) Then
                Directory.CreateDirectory(AppDataFolder)
            End If

            If Not File.Exists(AppConfigFilename) Then
                CreateConfigXMlFile()
            End If

            With oDataSetConfig
                Try
                    .ReadXml(AppConfigFilename)
                    ' Rows.Find needs a primary key, so it is set on every load, including the
                    ' recovery path below.
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                Catch ex0 As Exception
                    ' If this second read also fails, the outer Catch logs the error and the
                    ' DataSet stays empty, so every GetValue then returns an empty string.
                    File.Delete(AppConfigFilename)
                    CreateConfigXMlFile()
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                End Try
            End With
        Catch ex
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' Writes three defaults with the schema, so column types and the auto-increment id survive the
    ''' first load. It overwrites any existing file but does not reload oDataSetConfig.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim oDC As DataColumn
        Dim oDS As New DataSet
        Dim oDT As New DataTable(ConfigTableName)
        Dim oDR As DataRow

        oDC = oDT.Columns.Add("id", Type.GetType("System.Int32"))
        oDC.AutoIncrement = True

        oDT.Columns.Add("PreferenceName", Type.GetType("System.String"))
        oDT.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        'Set PreferenceName as the primary key
        oDT.PrimaryKey = New DataColumn() {oDT.Columns("PreferenceName")}

        'Create Default Value Here
        oDR = oDT.NewRow
        oDR("PreferenceName") = "MasterSwitch"
        oDR("PreferenceValue") = "TRUE"
        oDT.Rows.Add(oDR)

        oDR = oDT.NewRow
        oDR("PreferenceName") = "AllowDragGroup"
        oDR("PreferenceValue") = "FALSE"
        oDT.Rows.Add(oDR)

        oDR = oDT.NewRow
        oDR("PreferenceName") = "AllowDragCompany"
        oDR("PreferenceValue") = "FALSE"
        oDT.Rows.Add(oDR)

        oDS.Tables.Add(oDT)
        oDS.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
        oDS.Tables.Remove(oDT)
        oDS.Dispose()
    End Sub

    Public Function GetValue(ByVal AttributeName As String) As String
        Dim oDR As DataRow
        Try
            ' A missing table, a missing row, a DBNull value and an exception all give an empty
            ' string, so callers cannot tell them apart.
            oDR = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oDR Is Nothing Then
                GetValue = String.Empty
            Else
                If oDR("PreferenceValue") Is System.DBNull.Value Then
                    GetValue = String.Empty
                Else
                    GetValue = oDR("PreferenceValue").ToString
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            GetValue = String.Empty
        End Try
    End Function

    Public Sub SetValue(ByVal AttributeName As String, ByVal Value As String)
        ' Separates failures while updating the row, which are logged and abandoned, from failures
        ' while writing the file, which get one retry after five seconds.
        Dim rowUpdated As Boolean = False
        Try

            Dim oDR As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If oDR Is Nothing Then
                oDR = oDataSetConfig.Tables(ConfigTableName).NewRow
                oDR("PreferenceName") = AttributeName.Trim
                oDR("PreferenceValue") = Value
                ' Tables(0) is the table that ConfigTableName names only while the set holds that
                ' single table.
                oDataSetConfig.Tables(0).Rows.Add(oDR)
            Else
                oDR("PreferenceValue") = Value
            End If
            rowUpdated = True
            ' Written without the schema, so later loads infer the columns from the data; the
            ' constructor reapplies the key.
            oDataSetConfig.WriteXml(AppConfigFilename)
        Catch ex As Exception
            If Not rowUpdated Then
                LogError.Write(ex, "PreferencesDataSet:SetValue")
                Return
            End If
            System.Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch ex2 As Exception
                LogError.Write(ex2, "PreferencesDataSet:SetValue")
            End Try
        End Try
    End Sub

    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim dir As DirectoryInfo
        dir = New DirectoryInfo(FolderPath)
        Return dir.Exists
    End Function


End Class
