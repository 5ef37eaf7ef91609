' Keeps timeline and work-schedule preferences as name/value rows in a DataSet that is loaded from
' an XML file in the preference folder and saved back to it. The constructor may first run the
' preference upgrade routines. It then sets up the folders, writes a file of defaults when none
' exists, and loads the file with PreferenceName as the table key. An unreadable file is deleted
' and replaced by the defaults. GetValue and SetValue find rows by that key, and SetValue rewrites
' the whole file after each change, so the file on disk follows the in-memory table.
Imports System.Threading
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Computer
Imports System.Windows.Forms
Imports System.Data

Public Class Preferences_Timeline

#Region "Class Level variables"
   ''' <summary>
   ''' Table name given to the defaults table when the file is created and used by GetValue and
   ''' SetValue for every lookup; if the loaded file has no table of this name, those lookups throw
   ''' and fall into their Catch blocks.
   ''' </summary>
   Private Const ConfigTableName As String = "ConfigDataSet"

   Private _PreferenceFolder As String = String.Empty
   Private _PreferenceFolderShared As String = String.Empty
   ''' <summary>
   ''' Holds the loaded preferences; only the constructor fills it, and SetValue writes this
   ''' in-memory copy back to disk.
   ''' </summary>
   Private oDataSetConfig As New DataSet

#End Region

#Region "Properties"
   Public Property SharedPreferences() As Boolean
      Get
         ' Only the exact upper-case text TRUE counts as true; a missing key gives an empty string
         ' and a failed lookup gives Nothing, and both read as False.
         Return CBool(IIf(GetValue("SharedPreferences") = "TRUE", True, False))
      End Get
      Set(ByVal value As Boolean)
         SetValue("SharedPreferences", CStr(IIf(value, "TRUE", "FALSE")))
      End Set
   End Property

   Public Property PreferenceFolder() As String
      Get
         ' The getter appends the trailing backslash to the stored field itself, so ConfigFilename
         ' can add a bare file name; e.g. C:\Prefs becomes C:\Prefs\.
         If Not _PreferenceFolder.EndsWith("\") Then
            _PreferenceFolder &= "\"
         End If
         Return _PreferenceFolder
      End Get
      Set(ByVal value As String)
         _PreferenceFolder = value
         ' A failure to create the directory is logged rather than thrown, so the new value is
         ' kept even when the folder could not be made.
         Try
            If Not FolderExists(_PreferenceFolder) Then Directory.CreateDirectory(_PreferenceFolder)
         Catch ex As Exception
            LogError.Write(ex, "set_PreferenceFolder")
         End Try
      End Set
   End Property

   Public Property PreferenceFolderShared() As String
      Get
         ' An empty shared folder stays empty instead of becoming a lone backslash, so callers can
         ' still test it against String.Empty.
         If _PreferenceFolderShared <> String.Empty Then
            If Not _PreferenceFolderShared.EndsWith("\") Then
               _PreferenceFolderShared &= "\"
            End If
         End If
         Return _PreferenceFolderShared
      End Get
      Set(ByVal value As String)
         _PreferenceFolderShared = value
      End Set
   End Property


   Public ReadOnly Property ConfigFilename() As String
      Get
         ' The path is rebuilt on every call, so changing PreferenceFolder after construction
         ' makes later SetValue writes go to a file in the new folder.
         Return PreferenceFolder & "Gallanex.UI.TimelineEx.v12.Config.xml"
      End Get
   End Property

#End Region

#Region "New"
   Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
      Try

         ' The upgrade routines run only when the support folder under the preference path does
         ' not exist yet, and they run before the check for the config file below.
         If Not Directory.Exists(GallanexEnumorators.GetPreferencePath() & GallanexEnumorators.GallanexSupportFolder) Then
            UpgradePreferences.UpgradePreferencesV6toV7()
            UpgradePreferences.UpgradePreferencesToV12()
         End If


         ' Assigning through the property creates the folder when it is missing.
         PreferenceFolder = sPreferenceFolder

         If sPreferenceFolderShared <> String.Empty Then
            ' The given root gets "\Gallanex\Toolkit\" appended, e.g. "S:\Prefs" becomes
            ' "S:\Prefs\Gallanex\Toolkit\".
            PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\"
            If Not FolderExists(PreferenceFolderShared) Then Directory.CreateDirectory(PreferenceFolderShared)
         End If

         ' A missing file is replaced by the defaults, so ReadXml below has a file to read unless
         ' its creation failed.
         If Not File.Exists(ConfigFilename) Then CreateConfigXMlFile()


         Try
            oDataSetConfig.ReadXml(ConfigFilename)
            ' Rows.Find in GetValue and SetValue searches this key on PreferenceName; without a
            ' primary key Find throws.
            oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
         Catch ex As Exception
            ' A file that cannot be read or lacks the expected table is discarded, so any
            ' preferences saved in it are replaced by the defaults.
            File.Delete(ConfigFilename)
            CreateConfigXMlFile()
            ' Reset clears whatever the failed read left in the DataSet, so the second ReadXml
            ' starts from an empty set and Tables(0) is the defaults table.
            oDataSetConfig.Reset()
            oDataSetConfig.ReadXml(ConfigFilename)
            oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
         End Try
      Catch ex As Exception
         ' If loading fails here the DataSet may have no config table, and later GetValue calls
         ' then log and return Nothing.
         LogError.Write(ex, "PreferencesDataSet:New")
      End Try
   End Sub

#End Region

#Region "CreateConfigXMlFile"
   ''' <summary>
   ''' Builds the default preference table in a separate DataSet and writes it straight to
   ''' ConfigFilename, replacing any file there. It leaves the loaded DataSet untouched, so callers
   ''' must read the file again afterwards, as the constructor does.
   ''' </summary>
   Public Sub CreateConfigXMlFile()
      Dim oDataSet As New DataSet
      Dim oDataTable As New DataTable(ConfigTableName)
      Dim obj As DataColumn
      obj = oDataTable.Columns.Add("id", Type.GetType("System.Int32"))
      ' The id column numbers rows automatically but is not the key; lookups use PreferenceName.
      obj.AutoIncrement = True
      oDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
      oDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))

      'Set the primary key column.
      Dim PrimaryKeyColumns(0) As DataColumn
      PrimaryKeyColumns(0) = oDataTable.Columns("PreferenceName")

      'Set the column as the primary key.
      oDataTable.PrimaryKey = PrimaryKeyColumns

      Dim row As DataRow

      row = oDataTable.NewRow
      row("PreferenceName") = "MasterSwitch"
      row("PreferenceValue") = "TRUE"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Schedule.WorkWeek.Monday"
      row("PreferenceValue") = "TRUE"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Schedule.WorkWeek.Tuesday"
      row("PreferenceValue") = "TRUE"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Schedule.WorkWeek.Wednesday"
      row("PreferenceValue") = "TRUE"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Schedule.WorkWeek.Thursday"
      row("PreferenceValue") = "TRUE"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Schedule.WorkWeek.Friday"
      row("PreferenceValue") = "TRUE"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Schedule.WorkWeek.Saturday"
      row("PreferenceValue") = "FALSE"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Schedule.WorkWeek.Sunday"
      row("PreferenceValue") = "FALSE"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Schedule.WorkStartTime"
      row("PreferenceValue") = "480" 'Will be one key value minutes = 8am
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Schedule.WorkEndTime"
      ' With the start value of 480 this gives a working day of 540 minutes, or nine hours.
      row("PreferenceValue") = "1020" 'Will be one key value minutes = 5pm
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Schedule.TimeFormat"
      row("PreferenceValue") = "TwelveHours"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Timeline.TimescaleTiers"
      row("PreferenceValue") = "OneTier"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Timeline.TopTier.Interval"
      row("PreferenceValue") = "Month"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Timeline.TopTier.Count"
      row("PreferenceValue") = "1"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Timeline.TopTier.CustomFormat"
      row("PreferenceValue") = ""
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Timeline.MiddleTier.Interval"
      row("PreferenceValue") = "Week"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Timeline.MiddleTier.Count"
      row("PreferenceValue") = "1"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Timeline.MiddleTier.CustomFormat"
      row("PreferenceValue") = ""
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Timeline.BottomTier.Interval"
      row("PreferenceValue") = "Day"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Timeline.BottomTier.Count"
      row("PreferenceValue") = "1"
      oDataTable.Rows.Add(row)

      row = oDataTable.NewRow
      row("PreferenceName") = "Timeline.BottomTier.CustomFormat"
      row("PreferenceValue") = ""
      oDataTable.Rows.Add(row)

      oDataSet.Tables.Add(oDataTable)
      ' WriteSchema stores the column types with the data, so when the file is read back id stays
      ' an integer column instead of coming back as text.
      oDataSet.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)

      oDataSet.Tables.Remove(oDataTable)
      oDataSet.Dispose()
   End Sub
#End Region

#Region "GetValue"
   ''' <summary>
   ''' Keys are trimmed before lookup, and DataTable lookups ignore case by default, so "
   ''' masterswitch" finds the MasterSwitch row. A missing row or a null value returns an empty
   ''' string, while any exception returns Nothing, so callers can tell a failed lookup from an
   ''' unset value.
   ''' </summary>
   <System.Diagnostics.DebuggerStepThrough()> Public Function GetValue(ByVal AttributeName As String) As String
      Try
         Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
         If oDataRow Is Nothing Then Return String.Empty
         If oDataRow.Item("PreferenceValue") Is DBNull.Value Then Return String.Empty
         Return CStr(oDataRow.Item("PreferenceValue"))
      Catch ex As Exception
         LogError.Write(ex, "PreferencesDataSet:GetValue")
         Return Nothing
      End Try
   End Function
#End Region

#Region "SetValue"
   ''' <summary>
   ''' Changes the in-memory row, adding it when the key is new. It saves the whole table only when
   ''' the stored value actually changed, so setting an unchanged value causes no disk write.
   ''' Returns Value on success and Nothing after any error.
   ''' </summary>
   <System.Diagnostics.DebuggerStepThrough()> Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
      Try
         Dim Modified As Boolean = False
         Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
         If oDataRow Is Nothing Then
            oDataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
            oDataRow.Item("PreferenceName") = AttributeName.Trim
            oDataRow.Item("PreferenceValue") = Value
            oDataSetConfig.Tables(0).Rows.Add(oDataRow)
            Modified = True
         Else
            If oDataRow.Item("PreferenceValue") Is DBNull.Value OrElse Not oDataRow.Item("PreferenceValue") = Value Then
               oDataRow.Item("PreferenceValue") = Value
               Modified = True
            End If
         End If
         '-------------------------------------------------------
         If Modified Then
            Dim iDelayTime As Integer
            ' Polls FileInUse every 100 ms; iDelayTime passes 50 after the 51st sleep, so the wait
            ' is capped at about 5.1 seconds, after which the write is attempted anyway.
            Do While FileInUse(ConfigFilename)
               Thread.Sleep(100)
               iDelayTime += 1
               If iDelayTime > 50 Then Exit Do
            Loop
            oDataSetConfig.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
         End If
         Return Value
      Catch ex As Exception
         LogError.Write(ex, "PreferencesDataSet:SetValue")
         ' When the config table is loaded, it waits 3 seconds and makes one more write attempt.
         ' It returns Nothing whether or not that attempt succeeds.
         If oDataSetConfig.Tables.Contains(ConfigTableName) Then
            Threading.Thread.Sleep(3000)
            Try
               ' The retry saves the in-memory change already made above, and the row keeps its
               ' new value even if both writes fail.
               oDataSetConfig.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
            Catch ax As Exception
               LogError.Write(ax, "PreferencesDataSet:SetValue")
               Return Nothing
            End Try
         End If
         Return Nothing
      End Try

   End Function
#End Region

End Class
