' Keeps custom preferences as name/value rows in a DataSet loaded from an XML file in the per-user
' preference folder. The constructor may run the preference upgrades. It then sets and creates
' that folder, optionally builds the shared toolkit folder, writes a defaults file holding only
' MasterSwitch if none exists, loads it, and keys it on PreferenceName. GetValue and SetValue work
' on the in-memory rows, and SetValue rewrites the file on each change. SharedPreferences is a
' Boolean view of one stored string.
Imports Gallanex.Common.Utilities
Imports System.IO

Public Class Preferences_Custom

    Private _PreferenceFolder As String = String.Empty
    Private _PreferenceFolderShared As String = String.Empty

    Private oDataSetConfig As New DataSet
    Private Const ConfigTableName As String = "ConfigDataSet"

    ''' <summary>
    ''' The getter is True only when the stored text is exactly "TRUE", so a missing or empty entry
    ''' reads as False. Setting it goes through SetValue and so saves the file when the value
    ''' changes.
    ''' </summary>
    Public Property SharedPreferences() As Boolean
        Get
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal value As Boolean)
            SetValue("SharedPreferences", IIf(value = True, "TRUE", "FALSE"))
        End Set
    End Property

    ''' <summary>
    ''' PreferenceFolder is set before the file checks because ConfigFilename is built from it, and
    ''' its setter creates the folder. The shared folder has no part in where the config file lives.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        Try
            ' The upgrades run, in this order, only while the support folder under the preference
            ' path is missing.
            If Not Directory.Exists(GallanexEnumorators.GetPreferencePath + GallanexEnumorators.GallanexSupportFolder) Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If

            PreferenceFolder = sPreferenceFolder
            If sPreferenceFolderShared <> String.Empty Then
                ' The toolkit subpath is appended, e.g. "S:\Share" becomes
                ' "S:\Share\Gallanex\Toolkit\". An empty argument leaves the shared folder
                ' empty.
                PreferenceFolderShared = sPreferenceFolderShared + "\Gallanex\Toolkit\"
                If Not Computer.FolderExists(PreferenceFolderShared) Then Directory.CreateDirectory(PreferenceFolderShared)
            End If
            ' Create Config.xml file if it don't exist
            If Not File.Exists(ConfigFilename) Then CreateConfigXMlFile()

            Try
                ' Loading the file and then setting the key is what makes Rows.Find in GetValue
                ' and SetValue work.
                oDataSetConfig.ReadXml(ConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() _
       {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' Unlike the component class, this has no wait and no second read. Any read
                ' failure deletes the file at once and rebuilds it with only MasterSwitch, losing
                ' stored values. A failure here reaches the outer handler and is only logged.
                File.Delete(ConfigFilename)
                CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(ConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() _
       {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub
    ''' <summary>
    ''' This has the same schema as the component defaults but a single row. It overwrites the file
    ''' and leaves oDataSetConfig untouched.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim oDataset As New DataSet
        Dim ConfigTable As New DataTable(ConfigTableName)
        Dim idCol As DataColumn = ConfigTable.Columns.Add("id", Type.GetType("System.Int32"))
        idCol.AutoIncrement = True
        ConfigTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        ConfigTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = ConfigTable.Columns("PreferenceName")
        ConfigTable.PrimaryKey = PrimaryKeyColumns

        ' Create ConfigTable Row
        Dim oConfigDataRow As DataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "MasterSwitch"
        oConfigDataRow("PreferenceValue") = "TRUE"
        ConfigTable.Rows.Add(oConfigDataRow)

        ' Add Config Table
        oDataset.Tables.Add(ConfigTable)
        ' Write Config Table
        oDataset.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
        oDataset.Tables.Remove(ConfigTable)
        oDataset.Dispose()
    End Sub

    <DebuggerStepThrough()>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try

            ' Lookup trims the name. The method returns "" for a missing name or a DBNull value,
            ' and Nothing only after an exception.
            Dim tmpDR As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If tmpDR Is Nothing Then
                Return String.Empty
            Else

                If tmpDR.Item("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return tmpDR.Item("PreferenceValue")
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    <DebuggerStepThrough()>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Dim NeedSave As Boolean = False
        Dim Saving As Boolean = False
        Try

            Dim tmpDR As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If tmpDR Is Nothing Then

                Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                oDataRow("PreferenceName") = AttributeName.Trim
                oDataRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oDataRow)
                NeedSave = True
            Else
                ' The file is rewritten only when the value is DBNull or its text differs from
                ' Value.
                If tmpDR("PreferenceValue") Is DBNull.Value OrElse Not tmpDR("PreferenceValue") = Value Then
                    tmpDR("PreferenceValue") = Value
                    NeedSave = True
                End If
            End If
            If NeedSave = True Then
                ' Saving is set before the wait loop, so an exception from the in-use check also
                ' leads to the one-second retry.
                Saving = True
                Dim i As Integer = 0
                ' The loop polls every 100 ms and stops after 51 checks, about 5.1 seconds, then
                ' writes regardless.
                While Computer.FileInUse(ConfigFilename)
                    Threading.Thread.Sleep(100)
                    i += 1
                    If i > 50 Then Exit While
                End While
                oDataSetConfig.WriteXml(ConfigFilename)
            End If
            Return Value
        Catch ex As Exception
            ' A failed save is retried once after a second; a failure before it, such as a missing
            ' table, writes nothing. The caller gets Nothing even if that retry saves.
            LogError.Write(ex, "PreferencesDataSet:SetValue")
            If Not Saving Then Return Nothing
            Threading.Thread.Sleep(1000)
            Try
                oDataSetConfig.WriteXml(ConfigFilename)
            Catch ex1 As Exception
                LogError.Write(ex1, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function

    Public Property PreferenceFolder() As String
        Get
            ' The getter adds a trailing backslash by changing the field, so an empty folder
            ' becomes "\", the root of the current drive.
            If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder = _PreferenceFolder + "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal value As String)
            _PreferenceFolder = value
            Try
                ' A folder that cannot be created is only logged. The value is still kept and used
                ' for file names.
                If Not Computer.FolderExists(_PreferenceFolder) Then Directory.CreateDirectory(_PreferenceFolder)
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' Unlike PreferenceFolder, an empty shared folder stays empty instead of becoming "\".
            If _PreferenceFolderShared <> String.Empty Then If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared = _PreferenceFolderShared + "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal value As String)
            _PreferenceFolderShared = value
        End Set
    End Property

    Public ReadOnly Property ConfigFilename() As String
        Get
            ' For example, "C:\Prefs" gives "C:\Prefs\Custom.ConfigV7.xml".
            Return PreferenceFolder + "Custom.ConfigV7.xml"
        End Get
    End Property

End Class
