' Keeps name-value preference strings in an XML file and in a DataSet loaded from it. The
' constructor joins the folder and file name, creates the folder and a default file when they are
' missing, reads the file and keys its first table on PreferenceName. A file that fails to load is
' deleted and rebuilt from the defaults. GetValue and SetValue look up rows by trimmed name, and
' SetValue rewrites the whole file after every change. CreateConfigXMlFile writes to
' AppConfigFilename, so that path must be set before it is called, as the constructor does first.
Imports System.IO
Public Class PreferencesDataSet
    ''' <summary>
    ''' GetValue, SetValue and CreateConfigXMlFile use this table name, while the constructor's key
    ''' setup and SetValue's Rows.Add use Tables(0), which is the same table for files written by
    ''' CreateConfigXMlFile.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"
    Public Property AppDataFolder() As String
        Get
            Return _AppDataFolder
        End Get
        Set(ByVal value As String)
            _AppDataFolder = value
        End Set
    End Property

    Public Property AppDataFolderNetwork() As String
        Get
            Return _AppDataFolderNetwork
        End Get
        Set(ByVal value As String)
            _AppDataFolderNetwork = value
        End Set
    End Property
    Public Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFolder = value
        End Set
    End Property

    Public Property AppACTDataBaseFilesFolder() As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFilesFolder = value
        End Set
    End Property

    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal value As String)
            _AppConfigFilename = value
        End Set
    End Property

    Dim _AppDataFolder As String
    Dim _AppDataFolderNetwork As String
    Dim _AppACTDataBaseFolder As String
    Dim _AppACTDataBaseFilesFolder As String
    Dim _AppConfigFilename As String

    ''' <summary>
    ''' Loaded once in the constructor; every later read and write goes through this DataSet.
    ''' </summary>
    Dim oDataSetConfig As New System.Data.DataSet
    Public Property xmlFileNameCalenderTableName() As String
        Get
            Return _xmlFileNameCalenderTableName
        End Get
        Set(ByVal value As String)
            _xmlFileNameCalenderTableName = value
        End Set
    End Property

    Dim _xmlFileNameCalenderTableName As String
    Public Sub New(ByVal AppDataFolder As String, ByVal ConfigFilename As String)

        Try
            ' The parts are joined by plain concatenation, so the folder needs a trailing
            ' separator: "Data\" and "prefs.xml" give "Data\prefs.xml", but "Data" would give
            ' "Dataprefs.xml".
            AppConfigFilename = AppDataFolder & ConfigFilename
            If Not FolderExists(AppDataFolder) Then
                Directory.CreateDirectory(AppDataFolder)
            End If

            If Not IO.File.Exists(AppConfigFilename) Then
                Me.CreateConfigXMlFile()
            End If
            With oDataSetConfig
                Try
                    .ReadXml(AppConfigFilename)
                    ' The primary key on PreferenceName is what lets Rows.Find look up rows by
                    ' name in GetValue and SetValue.
                    .Tables(0).PrimaryKey = New Data.DataColumn() {.Tables(0).Columns("PreferenceName")}
                Catch ex As Exception
                    ' Any read failure replaces the file with the defaults, and the stored values
                    ' are lost; if this second attempt also fails, the outer Catch logs it.
                    IO.File.Delete(AppConfigFilename)
                    CreateConfigXMlFile()
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New Data.DataColumn() {.Tables(0).Columns("PreferenceName")}


                End Try
            End With

        Catch ex As Exception
            ' Errors are logged and not rethrown, so the object can exist with no loaded table;
            ' GetValue then logs and returns an empty string.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub
    Public Sub CreateConfigXMlFile()
        Dim objTempDataSet As New DataSet
        Dim objDataTable As DataTable
        Dim myDataRow As DataRow
        Dim objDataColumn As DataColumn

        'Create table, get the columns and set the primary key
        objDataTable = New DataTable(ConfigTableName)
        ' The id column numbers rows automatically, and the key on PreferenceName makes Rows.Add
        ' reject a second row with the same name.
        objDataColumn = objDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        objDataColumn.AutoIncrement = True
        objDataTable.Columns.Add("PreferenceName", _
            Type.GetType("System.String"))

        objDataTable.Columns.Add("PreferenceValue", _
            Type.GetType("System.String"))

        objDataTable.PrimaryKey = New DataColumn() _
            {objDataTable.Columns("PreferenceName")}

        'Add data to the table

        myDataRow = objDataTable.NewRow()

        ' The three default preferences, stored as text.
        myDataRow("PreferenceName") = "MasterSwitch"
        myDataRow("PreferenceValue") = "TRUE"
        objDataTable.Rows.Add(myDataRow)

        myDataRow = objDataTable.NewRow()
        myDataRow("PreferenceName") = "AllowDragGroup"
        myDataRow("PreferenceValue") = "FALSE"
        objDataTable.Rows.Add(myDataRow)

        myDataRow = objDataTable.NewRow()
        myDataRow("PreferenceName") = "AllowDragCompany"
        myDataRow("PreferenceValue") = "FALSE"
        objDataTable.Rows.Add(myDataRow)

        'Write table to file
        objTempDataSet.Tables.Add(objDataTable)
        ' WriteSchema stores the column definitions in the file, so ReadXml can rebuild typed
        ' columns.
        objTempDataSet.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
        ' Only the temporary DataSet is released here; oDataSetConfig is not changed, which is why
        ' the constructor reads the file again after creating it.
        objTempDataSet.Tables.Remove(objDataTable)
        objTempDataSet.Dispose()

    End Sub

    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            ' The name is trimmed, so " MasterSwitch " finds MasterSwitch; a missing table throws,
            ' and the Catch turns that into an empty string.
            Dim dr As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dr Is Nothing Then Return String.Empty

            ' A null value returns an empty string, the same result as a missing row.
            If dr("PreferenceValue") Is DBNull.Value Then Return String.Empty
            Return dr("PreferenceValue").ToString
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return String.Empty
        End Try
    End Function

    Public Sub SetValue(ByVal AttributeName As String, ByVal Value As String)
        ' rowUpdated tells a failure before the in-memory change, which is only logged, apart from
        ' a failure while writing the file, which is retried.
        Dim rowUpdated As Boolean = False
        Try
            Dim dr As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If dr Is Nothing Then
                Dim newDR As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                ' New names are stored trimmed, matching how they are looked up.
                newDR("PreferenceName") = AttributeName.Trim
                newDR("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(newDR)
            Else
                dr("PreferenceValue") = Value
            End If
            rowUpdated = True
            oDataSetConfig.WriteXml(AppConfigFilename)
        Catch ex As Exception
            If Not rowUpdated Then
                LogError.Write(ex, "PreferencesDataSet:SetValue")
                Return
            End If
            ' After a failed write, the method waits five seconds and tries once more; if that
            ' also fails, it logs the error and the change stays only in memory.
            Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch ex2 As Exception
                LogError.Write(ex2, "PreferencesDataSet:SetValue")
            End Try
        End Try

    End Sub

    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        ' Exists is false for a path that names a file rather than a folder, and for a folder that
        ' is not there.
        Dim dir As DirectoryInfo = New DirectoryInfo(FolderPath)
        Return dir.Exists
    End Function
End Class
