' Keeps one entity's view preferences as name and value text rows in a DataSet that is loaded from
' and saved to an XML file, and builds the paths of the related config, filter, query, color rule
' and layout files. The constructor settles the folders, copies entity-prefixed shared files when
' a shared folder is first created, writes a default file when none exists and loads it keyed on
' PreferenceName. GetValue and SetValue then work on that in-memory table, and SetValue rewrites
' the whole file after each change. ImpactSharedPreferences decides whether file names point to
' the shared folder or to a per-database folder under the local preference folder.
Imports Act.Framework
Imports System.Data
Imports System.IO
Imports Gallanex.Common.Utilities
Imports System.Threading

Public Class Preferences_View


  ''' <summary>
  ''' Name of the single table CreateConfigXMlFile builds; GetValue and SetValue look rows up
  ''' through it, while the constructor addresses the same table as Tables(0).
  ''' </summary>
  Private Const ConfigTableName As String = "ConfigDataSet"

  Private _EntityName As String = ""
  Private _PreferenceFolder As String
  Private _PreferenceFolderShared As String
  Private _CurrentDatabaseName As String
  Private _TemplateFolder As String = ""

  ''' <summary>
  ''' Preferences loaded by the constructor and kept in memory; SetValue writes the whole set back
  ''' to the config file after each change.
  ''' </summary>
  Private oDataSetConfig As New DataSet

  ''' <summary>
  ''' When True, the four file name properties point into the shared folder instead of the
  ''' per-database local folder; the constructor forces it False when no shared folder is given.
  ''' </summary>
  Public Property ImpactSharedPreferences As Boolean = False

  Public Property EntityName() As String
    Get
      Return _EntityName
    End Get
    Set(value As String)
      _EntityName = value
    End Set
  End Property

  Public Property PreferenceFolder() As String
    Get
      ' Appends the trailing separator to the stored field itself, then collapses doubled
      ' separators, so "C:\Prefs" and "C:\Prefs\\" both come back as "C:\Prefs\". Read only after
      ' the setter has run, since an unset field has no string to test.
      If _PreferenceFolder.EndsWith("\") = False Then _PreferenceFolder += "\"
      Return _PreferenceFolder.Replace("\\", "\")
    End Get
    Set(value As String)
      _PreferenceFolder = value

      ' A folder that cannot be created is only logged; the path is still stored and callers meet
      ' the problem when they use it.
      Try
        If Gallanex.Common.Utilities.Computer.FolderExists(_PreferenceFolder) = False Then
          IO.Directory.CreateDirectory(_PreferenceFolder)
        End If
      Catch ex As Exception
        LogError.Write(ex, "set_PreferenceFolder")
      End Try


    End Set
  End Property

  Public Property PreferenceFolderShared() As String
    Get
      ' Unlike PreferenceFolder, doubled separators are kept as they are.
      If _PreferenceFolderShared.EndsWith("\") = False Then _PreferenceFolderShared += "\"
      Return _PreferenceFolderShared
    End Get
    Set(value As String)
      _PreferenceFolderShared = value
    End Set
  End Property

  Public Property CurrentDatabaseName() As String
    Get
      Return _CurrentDatabaseName
    End Get
    Set(value As String)
      _CurrentDatabaseName = value
      ' Needs PreferenceFolder set first. Creates the per-database folder, e.g.
      ' "C:\Prefs\CurrentDatabase\Sales\", which the local file name properties write into.
      If Directory.Exists(Me.PreferenceFolder & "CurrentDatabase\" & _CurrentDatabaseName & "\") = False _
      Then
        Directory.CreateDirectory(Me.PreferenceFolder & "CurrentDatabase\" & _CurrentDatabaseName & "\")
      End If

    End Set
  End Property

  Public ReadOnly Property ColorRulesFileName() As String
    Get
      If Me.ImpactSharedPreferences = True Then
        Return PreferenceFolderShared & "ColorRules.xml"
      Else
        ' For example, "C:\Prefs\", "Sales" and "Contact" give
        ' "C:\Prefs\CurrentDatabase\Sales\Contact.ColorRules.xml".
        Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\" & EntityName & ".ColorRules.xml"
      End If
    End Get

  End Property
  Public ReadOnly Property PreferenceFolderSharedChartLayouts(HostFramework As ActFramework, entityname As String) As String
    Get

      Dim FolderName As String = ""
      ' Built from the workgroup supplemental files path with the entity name lower-cased, so
      ' "Contact" and "contact" share one folder; the folder is created on read if missing and
      ' returned without a trailing separator. The grid, gauge and pivot properties below follow
      ' the same pattern with their own subfolder.
      FolderName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Chart Layouts\" & entityname.ToLower

      If IO.Directory.Exists(FolderName) = False Then
        IO.Directory.CreateDirectory(FolderName)
      End If
      Return FolderName

    End Get
  End Property
  Public ReadOnly Property PreferenceFolderSharedGridExayouts(HostFramework As ActFramework, entityname As String) As String
    Get
      Dim FolderName As String = ""
      FolderName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Grid Layouts\" & entityname.ToLower

      If IO.Directory.Exists(FolderName) = False Then
        IO.Directory.CreateDirectory(FolderName)
      End If
      Return FolderName

    End Get
  End Property

  Public ReadOnly Property PreferenceFolderSharedGuageExayouts(HostFramework As ActFramework, entityname As String) As String
    Get
      Dim FolderName As String = ""
      FolderName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Gauge Layouts\" & entityname.ToLower

      If IO.Directory.Exists(FolderName) = False Then
        IO.Directory.CreateDirectory(FolderName)
      End If
      Return FolderName

    End Get
  End Property
  ''' <summary>
  ''' Marked Default, so indexing an instance with a framework and an entity name returns this pivot
  ''' layout folder.
  ''' </summary>
  Default Public ReadOnly Property PreferenceFolderSharedPivotLayouts(HostFramework As ActFramework, entityname As String) As String
    Get
      Dim FolderName As String = ""
      FolderName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Pivot Layouts\" & entityname.ToLower

      If IO.Directory.Exists(FolderName) = False Then
        IO.Directory.CreateDirectory(FolderName)
      End If
      Return FolderName

    End Get
  End Property
  Public ReadOnly Property QueriesFileName() As String
    Get
      If Me.ImpactSharedPreferences = True Then
        Return PreferenceFolderShared & "Queries.xml"
      Else
        Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\" & EntityName & ".Queries.xml"
      End If
    End Get

  End Property

  Public ReadOnly Property FilterFileName() As String
    Get
      If Me.ImpactSharedPreferences = True Then
        Return PreferenceFolderShared & "Filters.xml"
      Else
        Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\" & EntityName & ".Filters.xml"
      End If
    End Get

  End Property

  Public ReadOnly Property ConfigFilenameCurrentDatabase() As String
    Get
      If Me.ImpactSharedPreferences = True Then
        ' Shared file names carry no entity prefix because the shared folder is already specific
        ' to one entity. Per-database names need the prefix because all entities share one folder.
        ' For example, "C:\Prefs\", "Sales" and "Contact" give
        ' "C:\Prefs\CurrentDatabase\Sales\Contact.Config.xml". "Config.xml" is the name the
        ' first-time copy gives the entity's file; a ".Config.xml" that earlier versions wrote
        ' is kept in use.
        If File.Exists(PreferenceFolderShared & ".Config.xml") Then Return PreferenceFolderShared & ".Config.xml"
        Return PreferenceFolderShared & "Config.xml"
      Else
        Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\" & EntityName & ".Config.xml"
      End If
    End Get

  End Property

  ''' <summary>
  ''' Order matters: PreferenceFolder is set before CurrentDatabaseName, whose setter reads it, and
  ''' ImpactSharedPreferences is settled before the config file name is first read. Exceptions are
  ''' logged rather than thrown, so a caller can get an instance with no config table loaded.
  ''' </summary>
  Public Sub New(sPreferenceFolder As String, sPreferenceFolderShared As String, sDatabaseName As String, sEntityName As String, ImpactSharedPreferences As Boolean, UniqueFolderName As String)
    Try


      ' When the support folder is missing, both upgrade routines run, the V6-to-V7 one first;
      ' once the folder exists they are skipped.
      If Directory.Exists(GallanexEnumorators.GetPreferencePath & GallanexEnumorators.GallanexSupportFolder) = False Then
        UpgradePreferences.UpgradePreferencesV6toV7()
        UpgradePreferences.UpgradePreferencesToV12()
      End If
      EntityName = sEntityName
      Me.ImpactSharedPreferences = ImpactSharedPreferences

      Me.PreferenceFolder = sPreferenceFolder


      If sPreferenceFolderShared <> String.Empty Then
        ' Each record type and unique name gets its own shared folder. For example, "\\srv\wg",
        ' "Contact" and "U1" give "\\srv\wg\Gallanex\Toolkit\Contact\U1\".
        Me.PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\" & EntityName & "\" & UniqueFolderName
        If Directory.Exists(Me.PreferenceFolderShared) = False Then
          Directory.CreateDirectory(Me.PreferenceFolderShared)

          Try
            ' Runs only when the new shared folder is first created. It copies "Contact.*" files
            ' from the flat "Toolkit\U1" folder and drops the entity prefix, so
            ' "Contact.Filters.xml" becomes "Filters.xml", the name FilterFileName uses. Existing
            ' files are not overwritten, and a failed copy is logged and the other files still copied.
            Dim folder As Object = sPreferenceFolderShared & "\Gallanex\Toolkit\" & UniqueFolderName
            If Directory.Exists(CStr(folder)) Then
              Dim di As New System.IO.DirectoryInfo(CStr(folder))
              For Each oFile As FileInfo In di.GetFiles(EntityName & ".*")
                Dim x = oFile.Name.Substring((EntityName & ".").Length)
                Try
                  oFile.CopyTo(Me.PreferenceFolderShared & x, False)
                Catch exCopy As Exception
                  LogError.Write(exCopy, "PreferencesDataSet:New")
                End Try
              Next
            End If


          Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
          End Try


        End If
      End If
      ' Also creates the per-database folder, so the local config path has a folder before
      ' CreateConfigXMlFile writes into it.
      Me.CurrentDatabaseName = sDatabaseName
      ' Without a shared folder the local files are used.
      Me.ImpactSharedPreferences = ImpactSharedPreferences AndAlso sPreferenceFolderShared <> String.Empty
      ' A first run writes the default preferences, so ReadXml below has a file to read.
      If System.IO.File.Exists(Me.ConfigFilenameCurrentDatabase) = False Then
        CreateConfigXMlFile()
      End If

      Try
        oDataSetConfig.ReadXml(Me.ConfigFilenameCurrentDatabase)
        ' PreferenceName is made the key so Rows.Find in GetValue and SetValue can look a
        ' preference up by name; Tables(0) is the one table the file holds.
        oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
      Catch en As Exception
        ' something went wrong when reading the xml file
        ' likely corrupted
        oDataSetConfig.Reset()
        ' A file that cannot be read is replaced: it is deleted, rewritten with the defaults and
        ' read again, so any values saved in it are lost. A failure here goes to the outer
        ' handler.
        File.Delete(Me.ConfigFilenameCurrentDatabase)
        CreateConfigXMlFile()
        oDataSetConfig.ReadXml(Me.ConfigFilenameCurrentDatabase)
        oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}

      End Try


    Catch ex As Exception
      LogError.Write(ex, "PreferencesDataSet:New")
    End Try
  End Sub

  ''' <summary>
  ''' Writes the default preference file to ConfigFilenameCurrentDatabase, which depends on
  ''' ImpactSharedPreferences at call time. It fills a local DataSet that hides the field, so the
  ''' loaded preferences are untouched; calling it when the file exists overwrites that file with
  ''' defaults.
  ''' </summary>
  Public Sub CreateConfigXMlFile()
    Dim oDataSetConfig As New DataSet
    Dim oDataTableConfig As New DataTable(ConfigTableName)
    With oDataTableConfig
      Dim oColumnAutoNumber As DataColumn = .Columns.Add("id", Type.GetType("System.Int32"))
      ' id numbers rows automatically; lookups use PreferenceName, made the primary key below, so
      ' adding a second row with the same name would fail.
      oColumnAutoNumber.AutoIncrement = True
      Dim oColumn As DataColumn = .Columns.Add("PreferenceName", Type.GetType("System.String"))
      oColumn = .Columns.Add("PreferenceValue", Type.GetType("System.String"))

      Dim oDataColumn() As DataColumn = New DataColumn(0) {}
      oDataColumn(0) = .Columns("PreferenceName")
      .PrimaryKey = oDataColumn

      'get the defaults
      Dim oDataRow As DataRow = .NewRow
      ' Nineteen defaults follow, each stored as text such as "TRUE", "FALSE", "0" or a layout
      ' file name.
      oDataRow("PreferenceName") = "MasterSwitch"
      oDataRow("PreferenceValue") = "TRUE"
      .Rows.Add(oDataRow)


      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Toolbar.Visible"
      oDataRow("PreferenceValue") = "TRUE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Show.Completed"
      oDataRow("PreferenceValue") = "FALSE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Show.Private"
      oDataRow("PreferenceValue") = "FALSE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Show.OneRowPerRecord"
      oDataRow("PreferenceValue") = "FALSE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Panels.All.Visible"
      oDataRow("PreferenceValue") = "TRUE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Panels.Top.Visible"
      oDataRow("PreferenceValue") = "TRUE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Panels.Bottom.Visible"
      oDataRow("PreferenceValue") = "TRUE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Panels.Left.Visible"
      oDataRow("PreferenceValue") = "TRUE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Panels.Right.Visible"
      oDataRow("PreferenceValue") = "TRUE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "CurrentLayout"
      oDataRow("PreferenceValue") = "BaseLayout.Layout"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Filter.CurrentDateField"
      oDataRow("PreferenceValue") = "CREATEDATE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Filter.CurrentDateRange"
      oDataRow("PreferenceValue") = "0"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Filter.CurrentDateRangeStart"
      ' The date range start and end both default to the creation time, converted to text for the
      ' string column.
      oDataRow("PreferenceValue") = Now
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Filter.CurrentDateRangeEnd"
      oDataRow("PreferenceValue") = Now
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Panels.Filter.AutoHide"
      oDataRow("PreferenceValue") = "FALSE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Panels.Filter.Locked"
      oDataRow("PreferenceValue") = "FALSE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Panels.Chart.Caption"
      oDataRow("PreferenceValue") = "FALSE"
      .Rows.Add(oDataRow)

      oDataRow = .NewRow
      oDataRow("PreferenceName") = "Panels.Pivot.Caption"
      oDataRow("PreferenceValue") = "FALSE"
      .Rows.Add(oDataRow)


      'Write the template file to disk
      oDataSetConfig.Tables.Add(oDataTableConfig)
      ' WriteSchema puts the table definition in the file, so the first ReadXml restores the
      ' columns, their types and the autoincrement id.
      oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase, XmlWriteMode.WriteSchema)
      oDataSetConfig.Tables.Remove(oDataTableConfig)
      oDataSetConfig.Dispose()
    End With

  End Sub

  ''' <summary>
  ''' Get a preference value from the configuration table
  ''' </summary>
  ''' <param name="AttributeName">e.g. "Toolbar.Visible"</param>
  <System.Diagnostics.DebuggerStepThrough()> _
  Public Function GetValue(AttributeName As String) As String
    Try
      ' Keys are trimmed, so " Toolbar.Visible " finds "Toolbar.Visible".
      Dim row As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())
      ' A missing preference and a null value both give an empty string; Nothing is returned only
      ' when the lookup throws, e.g. when no config table was loaded.
      If row Is Nothing Then
        Return String.Empty
      End If
      If row("PreferenceValue") Is DBNull.Value Then
        Return String.Empty
      End If
      Return CStr(row("PreferenceValue"))
    Catch ex As Exception
      LogError.Write(ex, "PreferencesDataSet:GetValue")
      Return Nothing
    End Try
  End Function ' GetValue(string)

  ''' <summary>
  ''' Adds or updates the named preference in memory, writes the file only when the stored value
  ''' changes, and returns Value on success.
  ''' </summary>
  Public Function SetValue(AttributeName As String, Value As String) As String
    Try
      Dim changed As Boolean = False

      Dim row As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())
      If row Is Nothing Then
        Dim rowNew As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow()
        rowNew("PreferenceName") = AttributeName.Trim()
        rowNew("PreferenceValue") = Value
        oDataSetConfig.Tables(0).Rows.Add(rowNew)
        changed = True
      Else
        ' A stored null counts as a change; an equal value leaves the row and file untouched, so
        ' setting the same value again causes no disk write.
        If row("PreferenceValue") Is DBNull.Value OrElse Not (row("PreferenceValue") = Value) Then
          row("PreferenceValue") = Value
          changed = True
        End If
      End If
      If changed = True Then
        Dim i = 0


        ' Polls every 100 ms while the file is in use; the loop exits once i reaches 51, about 5.1
        ' seconds, and the write is then tried anyway, a failure going to the retry below.
        Do While Gallanex.Common.Utilities.Computer.FileInUse(ConfigFilenameCurrentDatabase)
          Thread.Sleep(100)
          i += 1
          If i > 50 Then
            Exit Do
          End If
        Loop
        ' This overload writes no schema, so after the first change the file holds only data and
        ' the next load infers the columns from the XML.
        oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
      End If
      Return Value
    Catch ex As Exception

      ' Waits one second and retries the write once. Any exception makes the function return
      ' Nothing, even if the retry succeeds, and the in-memory change is kept either way. With no
      ' config table loaded nothing is written.
      Thread.Sleep(1000)
      Try
        If oDataSetConfig.Tables(ConfigTableName) IsNot Nothing Then oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
      Catch exx As Exception
        LogError.Write(exx, "PreferencesDataSet:SetValue")
        Return Nothing
      End Try

      Return Nothing
    End Try
  End Function ' SetValue(String, String)


End Class
