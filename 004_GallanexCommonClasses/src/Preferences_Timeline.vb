' Keeps timeline and schedule preferences as name/value rows in one DataSet. That DataSet is
' loaded from an XML file in the preference folder and saved back to it. The constructor runs the
' folder upgrades, sets the folders, writes a default file if none exists, then loads the file and
' makes PreferenceName the primary key, which both GetValue and SetValue rely on through
' Rows.Find. SetValue rewrites the whole file each time a value actually changes, so the file
' follows the in-memory table. SharedPreferences is stored through the same pair as a TRUE/FALSE
' string.
Imports System.Xml
Imports System.IO
Imports System.Drawing.Printing
Imports Gallanex.Common.Utilities


Public Class Preferences_Timeline

  ''' <summary>
  ''' Name given to the table when the default file is built; GetValue and SetValue look the table
  ''' up by this name, while the constructor uses Tables(0).
  ''' </summary>
  Private Const ConfigTableName As String = "ConfigDataSet"
  Private _PreferenceFolder As String = String.Empty
  Private _PreferenceFolderShared As String = String.Empty

  Public Property SharedPreferences As Boolean
    Get
      ' Only the exact string TRUE reads as True; a missing row gives an empty string, and a
      ' failed lookup gives Nothing, and both compare as not equal, so the result is False.
      Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
    End Get
    Set(value As Boolean)
      Me.SetValue("SharedPreferences", IIf(value, "TRUE", "FALSE"))
    End Set
  End Property



  ' this folder should always be in the temp folder
  '
  Public Property PreferenceFolder As String
    Get
      ' The getter normalises the field itself, so after the first read the stored value ends in a
      ' backslash; an empty folder becomes just "\".
      If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder = _PreferenceFolder & "\"
      Return _PreferenceFolder
    End Get
    Set(value As String)
      _PreferenceFolder = value
      Try
        ' Creating the folder here lets ConfigFilename point into an existing directory; any
        ' failure is logged, so the setter never throws.
        If Not Computer.FolderExists(_PreferenceFolder) Then Directory.CreateDirectory(_PreferenceFolder)
      Catch ex As Exception
        LogError.Write(ex, "set_PreferenceFolder")
      End Try
    End Set
  End Property

  ' this shared folder is in the shared document IV area
  '
  Public Property PreferenceFolderShared As String
    Get
      ' An empty shared folder is left empty rather than turned into "\", so it can still be
      ' tested against String.Empty to see whether a shared folder was given.
      If _PreferenceFolderShared <> String.Empty Then
        If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared = _PreferenceFolderShared & "\"
      End If
      Return _PreferenceFolderShared
    End Get
    Set(value As String)
      _PreferenceFolderShared = value
    End Set
  End Property

  Public ReadOnly Property ConfigFilename As String
    Get
      ' Always under the local PreferenceFolder, never the shared one; a folder of C:\Temp gives
      ' C:\Temp\ followed by the fixed file name, because the getter adds the backslash.
      Return PreferenceFolder & "Gallanex.UI.TimelineEx.v10.Config.xml"
    End Get
  End Property

  ''' <summary>
  ''' In-memory copy of every preference; GetValue reads it, and SetValue changes it and then
  ''' rewrites the whole file from it.
  ''' </summary>
  Dim oDataSetConfig As New DataSet

  ' filepath should come with \ in there
  '
  Public Sub New(sPreferenceFolder As String, sPreferenceFolderShared As String)
    ' Any failure in the setup is logged, not thrown, so the object can exist with an empty
    ' DataSet; GetValue then lands in its Catch and returns Nothing.
    Try

      ' this is only going to happen once, there are two upgrades involved
      Dim sUpgradeFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V10\"
      ' The upgrades run only while the V10 folder under the user's documents is absent, the V6
      ' step before the V7/V8/V9 one.
      If Not Directory.Exists(sUpgradeFolder) Then
        UpgradePreferences.UpgradePreferencesV6toV7()
        UpgradePreferences.UpgradePreferencesV7orV8toV9toV10()
      End If

      ' Set before ConfigFilename is used, because that path is built from PreferenceFolder.
      PreferenceFolder = sPreferenceFolder

      ' the shared folder has the \Data folder built into it
      ' that will toggle whether or not the shared prefs are used
      '
      If sPreferenceFolderShared <> String.Empty Then
        ' The caller passes the base folder without a trailing backslash, because this appends
        ' "\Gallanex\Toolkit\".
        PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\"
        If Not Computer.FolderExists(PreferenceFolderShared) Then Directory.CreateDirectory(PreferenceFolderShared)
      End If


      ' Seeds the file with defaults on first run, so ReadXml below has a table to load.
      If Not File.Exists(ConfigFilename) Then
        CreateConfigXMlFile()
      End If

      Try
        oDataSetConfig.ReadXml(ConfigFilename)
        ' this is really importanT, the primary key is required so that the find will work on the table rows
        oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
      Catch ex As Exception
        ' A file that cannot be read is discarded and replaced by the defaults, so every stored
        ' preference is lost in this case; Reset clears whatever the failed read left behind
        ' before loading again.
        File.Delete(ConfigFilename)
        CreateConfigXMlFile()
        oDataSetConfig.Reset()
        oDataSetConfig.ReadXml(ConfigFilename)
        ' this is really importanT, the primary key is required so that the find will work on the table rows
        oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
      End Try
    Catch ex As Exception
      LogError.Write(ex, "PreferencesDataSet:New")
    End Try
  End Sub

  ''' <summary>
  ''' Builds the default table and overwrites ConfigFilename with it, schema included so column
  ''' types come back on ReadXml. It only touches the file, not oDataSetConfig, so on a loaded
  ''' object the old values stay in memory and the next SetValue writes them all back.
  ''' </summary>
  Public Sub CreateConfigXMlFile()
    Dim wDat As New DataSet

    Dim wTab As New DataTable(ConfigTableName)
    ' The auto-increment id fills itself in for each row added here and by SetValue; lookups never
    ' use it.
    Dim myColumn As DataColumn = wTab.Columns.Add("id", Type.GetType("System.Int32"))
    myColumn.AutoIncrement = True
    wTab.Columns.Add("PreferenceName", Type.GetType("System.String"))
    wTab.Columns.Add("PreferenceValue", Type.GetType("System.String"))
    Dim wKey(0) As DataColumn
    wKey(0) = wTab.Columns("PreferenceName")
    wTab.PrimaryKey = wKey

    Dim wDatRow As DataRow = wTab.NewRow
    wDatRow("PreferenceName") = "MasterSwitch"
    wDatRow("PreferenceValue") = "TRUE"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Schedule.WorkWeek.Monday"
    wDatRow("PreferenceValue") = "TRUE"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Schedule.WorkWeek.Tuesday"
    wDatRow("PreferenceValue") = "TRUE"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Schedule.WorkWeek.Wednesday"
    wDatRow("PreferenceValue") = "TRUE"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Schedule.WorkWeek.Thursday"
    wDatRow("PreferenceValue") = "TRUE"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Schedule.WorkWeek.Friday"
    wDatRow("PreferenceValue") = "TRUE"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Schedule.WorkWeek.Saturday"
    wDatRow("PreferenceValue") = "FALSE"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Schedule.WorkWeek.Sunday"
    wDatRow("PreferenceValue") = "FALSE"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Schedule.WorkStartTime"
    ' Stored as text like every value here; GetValue hands it back unparsed.
    wDatRow("PreferenceValue") = "480"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Schedule.WorkEndTime"
    wDatRow("PreferenceValue") = "1020"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Schedule.TimeFormat"
    wDatRow("PreferenceValue") = "TwelveHours"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Timeline.TimescaleTiers"
    wDatRow("PreferenceValue") = "OneTier"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Timeline.TopTier.Interval"
    wDatRow("PreferenceValue") = "Month"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Timeline.TopTier.Count"
    wDatRow("PreferenceValue") = "1"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Timeline.TopTier.CustomFormat"
    wDatRow("PreferenceValue") = ""
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Timeline.MiddleTier.Interval"
    wDatRow("PreferenceValue") = "Week"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Timeline.MiddleTier.Count"
    wDatRow("PreferenceValue") = "1"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Timeline.MiddleTier.CustomFormat"
    wDatRow("PreferenceValue") = ""
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Timeline.BottomTier.Interval"
    wDatRow("PreferenceValue") = "Day"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Timeline.BottomTier.Count"
    wDatRow("PreferenceValue") = "1"
    wTab.Rows.Add(wDatRow)

    wDatRow = wTab.NewRow
    wDatRow("PreferenceName") = "Timeline.BottomTier.CustomFormat"
    wDatRow("PreferenceValue") = ""
    wTab.Rows.Add(wDatRow)

    wDat.Tables.Add(wTab)
    wDat.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
    ' The table is detached before Dispose, so the DataSet is empty when it is released.
    wDat.Tables.Remove(wTab)
    wDat.Dispose()
  End Sub

  <System.Diagnostics.DebuggerStepThrough()>
  Public Function GetValue(AttributeName As String) As String

    Try
      ' Rows.Find works only because the constructor set PreferenceName as the primary key; the
      ' name is trimmed, so " MasterSwitch " finds the same row as "MasterSwitch".
      Dim wDatRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
      If wDatRow Is Nothing Then Return String.Empty

      If wDatRow("PreferenceValue") Is DBNull.Value Then Return String.Empty
      Return wDatRow("PreferenceValue")

    Catch ex As Exception
      LogError.Write(ex, "PreferencesDataSet:GetValue")
      ' Nothing, rather than String.Empty, marks a failed lookup, which sets it apart from a
      ' missing row.
      Return Nothing
    End Try

  End Function

  <System.Diagnostics.DebuggerStepThrough()>
  Public Function SetValue(AttributeName As String, Value As String) As String
    Try
      Dim bWasSet As Boolean = False

      ' Same trimmed key lookup as GetValue, so the names that are added and the names that are
      ' found match.
      Dim wDatRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
      If wDatRow Is Nothing Then
        ' add new xattribute

        ' this next step will create a new row with a hidden field primary key value which is the next id value of the datatable
        wDatRow = oDataSetConfig.Tables(ConfigTableName).NewRow
        wDatRow("PreferenceName") = AttributeName.Trim
        wDatRow("PreferenceValue") = Value
        oDataSetConfig.Tables(0).Rows.Add(wDatRow)
        bWasSet = True
      Else
        ' alter existing attribute
        If wDatRow("PreferenceValue") Is DBNull.Value OrElse Not (wDatRow("PreferenceValue") = Value) Then
          wDatRow("PreferenceValue") = Value
          bWasSet = True
        End If
      End If

      If bWasSet Then
        ' Waits in 100 ms steps while the file is reported in use; after 51 waits, about 5.1
        ' seconds, it stops waiting and tries the write anyway.
        Dim iCounter As Integer = 0
        While Gallanex.Common.Utilities.Computer.FileInUse(ConfigFilename)
          Threading.Thread.Sleep(100)
          iCounter = iCounter + 1
          If iCounter > 50 Then Exit While
        End While
        ' Writes the whole DataSet with its schema, the same form CreateConfigXMlFile produces, so
        ' the constructor can read it back.
        oDataSetConfig.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
      End If

      ' The value passed in is returned on success, whether or not it changed anything.
      Return Value

    Catch ex As Exception
      ' After any failure, waits 3 seconds and, if the table is loaded, tries the write once more.
      ' Nothing is returned either way, even though the in-memory row may already hold the new value.
      Threading.Thread.Sleep(3000)
      Try
        If oDataSetConfig.Tables.Contains(ConfigTableName) Then oDataSetConfig.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
      Catch exx As Exception
        LogError.Write(exx, "PreferencesDataSet:SetValue")
        Return Nothing
      End Try
      Return Nothing
    End Try

  End Function

End Class
