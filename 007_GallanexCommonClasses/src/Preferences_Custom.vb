' Keeps named string preferences as rows of a DataSet table keyed by preference name and persists
' them to Custom.ConfigV4.xml. The constructor settles the folders first, because ConfigFilename
' is derived from them, then loads the file and rebuilds it with a single MasterSwitch row if it
' is missing or unreadable. GetValue and SetValue look rows up by trimmed name, and each SetValue
' rewrites the whole file at once.
Imports System.IO
Imports Gallanex.Common.Utilities

Public Class Preferences_Custom
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private _PreferenceFolder As String = String.Empty
    Private _PreferenceFolderShared As String = String.Empty

    Private oDataSetConfig As New DataSet

    Public Property SharedPreferences() As Boolean
        Get
            ' A missing row gives an empty string and a lookup failure gives Nothing, so both read
            ' as False here.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal value As Boolean)
            ' The setting goes through SetValue, so assigning this property writes the file
            ' immediately.
            SetValue("SharedPreferences", IIf(value = True, "TRUE", "FALSE"))
        End Set
    End Property

    Public Property PreferenceFolder() As String
        Get
            ' The getter updates the field itself, so "C:\Prefs" is stored as "C:\Prefs\" from
            ' then on. An empty folder comes back as "\".
            If Not _PreferenceFolder.EndsWith("\") Then
                _PreferenceFolder = _PreferenceFolder & "\"
            End If
            Return _PreferenceFolder
        End Get
        Set(ByVal value As String)
            ' The raw value is kept even if creating the folder fails below, because that error is
            ' only logged.
            _PreferenceFolder = value
            Try
                If Not Utilities.Computer.FolderExists(_PreferenceFolder) Then
                    Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As System.Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' An empty shared folder is left empty rather than turned into "\", since
            ' ConfigFilename tests for empty to choose the fallback.
            If Not _PreferenceFolderShared = String.Empty Then
                If Not _PreferenceFolderShared.EndsWith("\") Then
                    _PreferenceFolderShared = _PreferenceFolderShared & "\"
                End If
            End If
            Return _PreferenceFolderShared
        End Get
        Set(ByVal value As String)
            ' Unlike PreferenceFolder, this setter creates no folder. The constructor does that.
            _PreferenceFolderShared = value
        End Set
    End Property
    Public ReadOnly Property ConfigFilename() As String
        Get
            ' This reads the field directly. The trailing backslash is present only after the
            ' PreferenceFolderShared getter has run, as it does in the constructor. When the
            ' shared folder is empty, the preference folder is used instead.
            If _PreferenceFolderShared = String.Empty AndAlso _PreferenceFolder <> String.Empty Then
                Return PreferenceFolder & "Custom.ConfigV4.xml"
            End If
            ' With both folders empty, only the bare file name is returned.
            Return _PreferenceFolderShared & "Custom.ConfigV4.xml"
        End Get
    End Property
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        Try
            ' Preferences
            Me.PreferenceFolder = sPreferenceFolder

            If sPreferenceFolderShared <> String.Empty Then
                Me.PreferenceFolderShared = sPreferenceFolderShared
                If Not Utilities.Computer.FolderExists(Me.PreferenceFolderShared) Then
                    Directory.CreateDirectory(Me.PreferenceFolderShared)
                End If
            End If

            ' Config xml file
            If Not File.Exists(ConfigFilename) Then CreateConfigXMlFile()


            Try
                ' Every file this class writes has a single table, so Tables(0) is ConfigDataSet.
                oDataSetConfig.ReadXml(ConfigFilename)
                ' SetValue saves without a schema, so the key has to be set again on each load for
                ' Rows.Find to work.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex2 As System.Exception
                ' Any read failure throws away all stored preferences. Only the MasterSwitch row
                ' survives.
                File.Delete(ConfigFilename)
                CreateConfigXMlFile()
                ' Reset removes any tables left by the failed read, so the second read does not
                ' merge into them.
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(ConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try
        Catch ex As System.Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub
    ''' <summary>
    ''' This always overwrites ConfigFilename, so calling it on a live instance wipes the saved
    ''' file.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim exportDataSet As New DataSet()
        Dim tmpDataTable As DataTable
        Dim tmpDataColumn As DataColumn
        Dim args(0) As DataColumn
        Dim tmpDataRow As DataRow

        tmpDataTable = New DataTable(ConfigTableName)
        tmpDataColumn = tmpDataTable.Columns.Add("id", System.Type.GetType("System.Int32"))
        ' "id" is only an auto-numbered column. Lookups use PreferenceName.
        tmpDataColumn.AutoIncrement = True
        tmpDataTable.Columns.Add("PreferenceName", System.Type.GetType("System.String"))
        tmpDataTable.Columns.Add("PreferenceValue", System.Type.GetType("System.String"))
        '-- Set PK
        args(0) = tmpDataTable.Columns("PreferenceName")
        tmpDataTable.PrimaryKey = args

        ' set values for primary
        tmpDataRow = tmpDataTable.NewRow()
        ' This seed row is the only preference a new file starts with.
        tmpDataRow("PreferenceName") = "MasterSwitch"
        tmpDataRow("PreferenceValue") = "TRUE"
        tmpDataTable.Rows.Add(tmpDataRow)

        exportDataSet.Tables.Add(tmpDataTable)
        ' The inline schema lets this first read restore the column types and table name.
        exportDataSet.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
        exportDataSet.Tables.Remove(tmpDataTable)
        exportDataSet.Dispose()
    End Sub
    Public Function GetValue(ByVal AttributeName As String) As String
        Dim oDataRow As DataRow

        Try
            ' Names are trimmed, so " Theme " finds the row saved as "Theme".
            oDataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If oDataRow Is Nothing Then
                Return String.Empty
            Else
                If oDataRow("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return CType(oDataRow("PreferenceValue"), String)
                End If
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' Nothing here is distinct from the String.Empty returned for a missing row or a null
            ' value.
            Return Nothing
        End Try
    End Function

    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Dim oDataRow As DataRow
        Dim oNewDataRow As DataRow
        Dim iCounter As Integer
        ' This flag separates failures in the row edit, which return Nothing at once, from
        ' failures while saving, which get one retry.
        Dim bSaving As Boolean = False

        Try
            ' The name is trimmed both for the lookup and for the new row, so keys stay unique by
            ' trimmed name. Values are stored untrimmed.
            oDataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If oDataRow Is Nothing Then
                oNewDataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                oNewDataRow("PreferenceName") = AttributeName.Trim
                oNewDataRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oNewDataRow)
            Else
                oDataRow("PreferenceValue") = Value
            End If

            ' Save
            bSaving = True
            ' The counter leaves the loop after the 51st sleep, so the wait is about 5.1 seconds
            ' before writing anyway.
            iCounter = 0
            Do While Computer.FileInUse(ConfigFilename)
                Threading.Thread.Sleep(100)
                iCounter += 1
                If iCounter > 50 Then Exit Do
            Loop

            ' WriteXml's default mode writes the rows only, without the schema that
            ' CreateConfigXMlFile embedded.
            oDataSetConfig.WriteXml(ConfigFilename)

            Return Value
        Catch ex As System.Exception
            LogError.Write(ex, "PreferencesDataSet:SetValue")
            If Not bSaving Then Return Nothing
            ' After three seconds one more write is tried. Nothing is returned even if that retry
            ' succeeds.
            Threading.Thread.Sleep(3000)
            Try
                oDataSetConfig.WriteXml(ConfigFilename)
            Catch ex2 As System.Exception
                LogError.Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function
End Class
