' Keeps named string preferences in a DataSet that is loaded from and saved to an XML file. The
' constructor works out the folders, creates them and a default file when missing, then loads the
' file and keys its table by PreferenceName. GetValue and SetValue find rows by trimmed name
' through Rows.Find, which needs that key. SetValue writes the whole DataSet back to the file
' after every change.
Imports System.IO
Imports Gallanex.Common.Utilities

Public Class Preferences_Memory


    Private AssemblyInfo As New Gallanex.Common.Classes.AssemblyInfo

    Private Const ConfigTableName As String = "ConfigDataSet"
    Public Property PreferenceFolder As String
    Property AppConfigFilename As String
    Dim oDataSetConfig As New DataSet
    Public Property PreferenceFolderShared() As String
        Get
            ' The getter adds a trailing backslash and stores the result, so later reads do not
            ' add another one. A Nothing value is returned as Nothing.
            If _PreferenceFolderShared IsNot Nothing AndAlso Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared += "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property
    Private _PreferenceFolderShared As String

    Private _CurrentDatabaseName As String

    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal Value As String)
            _CurrentDatabaseName = Value
        End Set
    End Property

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String)
        Try
            Me.PreferenceFolder = sPreferenceFolder
            Me.CurrentDatabaseName = CurrentDatabaseName
            Me.AppConfigFilename = PreferenceFolder + "Memory.V4.Config.xml"
            ' In VB string comparison Nothing equals String.Empty, so both Nothing and "" skip the
            ' shared folder. For example, "C:\Data" becomes "C:\Data\Gallanex\Calendar\".
            If sPreferenceFolderShared <> String.Empty Then
                Me.PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Calendar\"
                If Not Computer.FolderExists(PreferenceFolderShared) Then Directory.CreateDirectory(PreferenceFolderShared)
            End If

            ' This assignment replaces the file name set above, so Config.xml inside
            ' PreferenceFolder is the file that is read and written.
            Me.AppConfigFilename = PreferenceFolder & "\Config.xml"
            If Not FolderExists(PreferenceFolder) Then Directory.CreateDirectory(PreferenceFolder)
            If Not File.Exists(AppConfigFilename) Then CreateConfigXMlFile()

            With Me.oDataSetConfig
                Try
                    .ReadXml(Me.AppConfigFilename)
                    ' Rows.Find throws when the table has no primary key, so the key is set again
                    ' after each load.
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                Catch ex As Exception
                    ' An unreadable file is replaced with the defaults, which loses any stored
                    ' values. Reset clears anything partly loaded before the second read.
                    File.Delete(Me.AppConfigFilename)
                    CreateConfigXMlFile()
                    .Reset()
                    .ReadXml(Me.AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                End Try
            End With

        Catch ex As Exception
            ' Errors are logged and not rethrown. If both reads fail, the object still exists with
            ' an empty DataSet, and later GetValue calls return Nothing.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the default table with an auto-increment id and a unique PreferenceName key, then
    ''' writes it to AppConfigFilename.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim DS As New DataSet
        Dim DC As DataColumn
        Dim DT As New DataTable(ConfigTableName)
        DC = DT.Columns.Add("id", Type.GetType("System.Int32"))
        With DC
            .AutoIncrement = True
        End With

        DC = DT.Columns.Add("PreferenceName", Type.GetType("System.String"))
        DC = DT.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        DT.PrimaryKey = New DataColumn() {DT.Columns("PreferenceName")}

        Dim DR As DataRow

        DR = DT.NewRow
        DR.Item("PreferenceName") = "MasterSwitch"
        DR.Item("PreferenceValue") = "FALSE"
        DT.Rows.Add(DR)


        DR = DT.NewRow
        DR.Item("PreferenceName") = "PreferenceVersion"
        DR.Item("PreferenceValue") = Me.AssemblyInfo.Version
        DT.Rows.Add(DR)

        DR = DT.NewRow
        DR.Item("PreferenceName") = "MemoryFloor"
        DR.Item("PreferenceValue") = "30000"
        DT.Rows.Add(DR)

        DR = DT.NewRow
        DR.Item("PreferenceName") = "AutoResetSwitch"
        DR.Item("PreferenceValue") = "FALSE"
        DT.Rows.Add(DR)

        DR = DT.NewRow
        DR.Item("PreferenceName") = "AutoResetInterval"
        DR.Item("PreferenceValue") = "1800000"
        DT.Rows.Add(DR)

        DR = DT.NewRow
        DR.Item("PreferenceName") = "ToolBarRefreshSpeed"
        DR.Item("PreferenceValue") = "750"
        DT.Rows.Add(DR)

        DR = DT.NewRow
        DR.Item("PreferenceName") = "ToolBarVisible"
        DR.Item("PreferenceValue") = "TRUE"
        DT.Rows.Add(DR)

        DR = DT.NewRow
        DR.Item("PreferenceName") = "ToolBarClickEvent"
        DR.Item("PreferenceValue") = "ABOUT"
        DT.Rows.Add(DR)

        DR = DT.NewRow
        DR.Item("PreferenceName") = "ToolBarDisplayStyle"
        DR.Item("PreferenceValue") = "Image And Text"
        DT.Rows.Add(DR)

        DS.Tables.Add(DT)
        ' WriteSchema stores the column types and the key along with the rows, so the file reads
        ' back with the same structure.
        DS.WriteXml(Me.AppConfigFilename, XmlWriteMode.WriteSchema)
        DS.Tables.Remove(DT)
        DS.Dispose()
    End Sub
    ''' <summary>
    ''' Returns String.Empty for an unknown name or a DBNull value, and Nothing when the lookup
    ''' throws. For example, on a fresh file GetValue(" MemoryFloor ") trims the name and returns
    ''' "30000".
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String
        Dim DR As DataRow
        Try
            DR = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If DR Is Nothing Then
                Return String.Empty
            Else
                If DR("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return DR.Item("PreferenceValue")
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Dim DR As DataRow
        Dim oRow As DataRow
        Try
            With Me.oDataSetConfig
                DR = .Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
                ' An unknown name is added as a new row in Tables(0), which is the same table as
                ' ConfigTableName when the file holds only that table. A known name has its value
                ' overwritten.
                If DR Is Nothing Then
                    oRow = .Tables(ConfigTableName).NewRow
                    oRow("PreferenceName") = AttributeName.Trim
                    oRow("PreferenceValue") = Value
                    .Tables(0).Rows.Add(oRow)
                Else
                    DR("PreferenceValue") = Value
                End If
                ' This writes without the schema, which is why the constructor sets the primary
                ' key again after reading.
                .WriteXml(Me.AppConfigFilename)
            End With
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:SetValue")
        End Try
    End Function
    ''' <summary>
    ''' DirectoryInfo.Exists is False both for a missing path and for a path that names a file.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim ffolder As New DirectoryInfo(FolderPath)
        Return ffolder.Exists
    End Function

End Class
