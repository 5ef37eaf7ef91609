' Stores timeline and schedule preferences as name/value string rows in a DataSet that is saved to
' an XML file in the preference folder. The constructor first migrates older versioned folders
' through UpgradePreferences when the V11 folder under the Personal special folder is missing. It
' then sets the folders, writes a default file if none exists and loads it, rebuilding the file
' from defaults when loading fails. GetValue and SetValue find rows by trimmed name through the
' PreferenceName primary key, and SetValue rewrites the whole file only when a value actually
' changes. The constructor, GetValue and SetValue log errors instead of raising them.
Option Explicit On


Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports System.IO
Imports System.Environment
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.DocEngine
Imports System.Xml

Public Class Preferences_Timeline


#Region "Enums And Constants"

	''' <summary>
	''' Name of the single DataTable: GetValue and SetValue look it up by this name, and
	''' CreateConfigXMlFile uses it as the element name in the XML.
	''' </summary>
	Private Const ConfigTableName As String = "ConfigDataSet"

#End Region

#Region "Class Variables"

	''' <summary>
	''' Holds the folder exactly as it was set; the PreferenceFolder getter appends the trailing
	''' backslash to this field itself the first time it is read.
	''' </summary>
	Private _PreferenceFolder As String = String.Empty
	''' <summary>
	''' Stays empty when the constructor receives an empty shared folder, and its getter then
	''' returns empty without adding a backslash.
	''' </summary>
	Private _PreferenceFolderShared As String = String.Empty

	''' <summary>
	''' Holds the loaded config table for the object's lifetime; every GetValue and SetValue call
	''' reads or changes this DataSet, not the file.
	''' </summary>
	Private oDataSetConfig As New DataSet

#End Region

#Region "Public Properties"

	Public Property SharedPreferences As Boolean
		Get
			' GetValue returns "" for a missing row, so an absent SharedPreferences reads as
			' False; only the exact uppercase text "TRUE" gives True.
			Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
		End Get
		Set(ByVal Value As Boolean)
			' Stored as the text "TRUE" or "FALSE" to match the exact comparison in the getter;
			' SetValue writes the file only when the stored text differs.
			SetValue("SharedPreferences", IIf(Value, "TRUE", "FALSE"))
		End Set
	End Property

	Public Property PreferenceFolder As String
		Get
			' The trailing backslash lets ConfigFilename join paths directly: "C:\Prefs"
			' becomes "C:\Prefs\Gallanex.UI.TimelineEx.v11.Config.xml".
			If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder += "\"
			Return _PreferenceFolder
		End Get
		Set(ByVal value As String)
			' The setter stores the value unchanged; the trailing backslash is added only on read.
			_PreferenceFolder = value

			' A failure to create the folder is logged, not raised, so the constructor carries on
			' and later file access under this folder fails into its own handlers.
			Try
				If Not Computer.FolderExists(_PreferenceFolder) Then
					System.IO.Directory.CreateDirectory(_PreferenceFolder)
				End If
			Catch ex As Exception
				Call LogError.Write(ex, "set_PreferenceFolder")
			End Try
		End Set
	End Property

	Public Property PreferenceFolderShared As String
		Get
			' An empty shared folder stays empty, so callers can test for "" to learn that none
			' was given.
			If _PreferenceFolderShared <> String.Empty Then
				If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared += "\"
			End If
			Return _PreferenceFolderShared
		End Get
		Set(ByVal value As String)
			_PreferenceFolderShared = value
		End Set
	End Property

	Public ReadOnly Property ConfigFilename As String
		Get
			' Rebuilt from PreferenceFolder on every read, so changing the folder after
			' construction points later writes at a different file without reloading
			' oDataSetConfig.
			Return (PreferenceFolder & "Gallanex.UI.TimelineEx.v11.Config.xml")
		End Get
	End Property


#End Region

#Region "New And Load"

	Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
		Try
			'sPreferenceFolder - Familiy Preferences folder (to hold shared form definitions)
			'sPreferenceFolderShared - Specific to this user

			If Not System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\" & "Gallanex Impact V11\") Then
				UpgradePreferences.UpgradePreferencesV6toV7()
				UpgradePreferences.UpgradePreferencesV7orV8toV9toV10toV11()
			End If

			' Must be set before ConfigFilename is used, because the file path is built from this
			' folder; the setter also creates the folder.
			PreferenceFolder = sPreferenceFolder

			If sPreferenceFolderShared <> String.Empty Then
				' A shared folder such as "D:\Share" gets the fixed subpath appended, ending in a
				' backslash, so the getter adds nothing.
				PreferenceFolderShared = (sPreferenceFolderShared & "\Gallanex\Toolkit\")
				If Not Computer.FolderExists(PreferenceFolderShared) Then
					System.IO.Directory.CreateDirectory(PreferenceFolderShared)
				End If
			End If


			' A missing file is replaced with the defaults from CreateConfigXMlFile before
			' loading, so the read below always has a file to read.
			If Not System.IO.File.Exists(ConfigFilename) Then
				CreateConfigXMlFile()
			End If

			Try
				oDataSetConfig.ReadXml(ConfigFilename)
				' SetValue rewrites the file without a schema, so after the first change the table
				' is inferred on read with no key. Setting the key here makes Rows.Find work
				' either way, and duplicate names in the file make it throw into the catch below.
				oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}

			Catch ex As Exception
				' Any read or key failure discards the existing file, so every stored preference
				' reverts to its default; Reset clears any partly loaded tables before the second
				' read.
				System.IO.File.Delete(ConfigFilename)
				CreateConfigXMlFile()
				oDataSetConfig.Reset()
				oDataSetConfig.ReadXml(ConfigFilename)
				oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
			End Try

		Catch ex As Exception
			' If even the rebuilt file cannot be loaded, the error is only logged and the object
			' keeps whatever loaded; a missing table then makes GetValue log and return Nothing.
			Call LogError.Write(ex, "PreferencesDataSet:New")
		End Try

	End Sub

	''' <summary>
	''' Builds the defaults in a local DataSet that shadows the field, writes it with its schema,
	''' then removes and disposes it. The field is left untouched, so the constructor must read the
	''' file afterwards.
	''' </summary>
	Public Sub CreateConfigXMlFile()
		'Don't use the standard Configuration Settings, because each (Normal An Document) are different.

		Dim oDataSetConfig As New DataSet
		Dim oDataTableConfig As DataTable
		Dim oDataRow As DataRow

		oDataTableConfig = New DataTable(ConfigTableName)
		' The id column auto-increments from its default seed and is never used for lookups.
		Dim oDataColumnID As DataColumn = oDataTableConfig.Columns.Add("id", Type.GetType("System.Int32"))
		oDataColumnID.AutoIncrement = True
		oDataTableConfig.Columns.Add("PreferenceName", Type.GetType("System.String"))
		oDataTableConfig.Columns.Add("PreferenceValue", Type.GetType("System.String"))

		Dim oDataColumn(0) As DataColumn
		oDataColumn(0) = oDataTableConfig.Columns("PreferenceName")
		' With the key on PreferenceName, adding the same name twice in this method would throw,
		' so each default name must be unique.
		oDataTableConfig.PrimaryKey = oDataColumn

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "MasterSwitch"
		oDataRow.Item("PreferenceValue") = "TRUE"
		oDataTableConfig.Rows.Add(oDataRow)

		'SCHEDULE **************************************************************************************
		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Schedule.WorkWeek.Monday"
		oDataRow.Item("PreferenceValue") = "TRUE"
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Schedule.WorkWeek.Tuesday"
		oDataRow.Item("PreferenceValue") = "TRUE"
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Schedule.WorkWeek.Wednesday"
		oDataRow.Item("PreferenceValue") = "TRUE"
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Schedule.WorkWeek.Thursday"
		oDataRow.Item("PreferenceValue") = "TRUE"
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Schedule.WorkWeek.Friday"
		oDataRow.Item("PreferenceValue") = "TRUE"
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Schedule.WorkWeek.Saturday"
		oDataRow.Item("PreferenceValue") = "FALSE"
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Schedule.WorkWeek.Sunday"
		oDataRow.Item("PreferenceValue") = "FALSE"
		oDataTableConfig.Rows.Add(oDataRow)

		'Default is 8am
		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Schedule.WorkStartTime"
		' Times are minutes after midnight: 480 = 8 × 60 gives 8am and 1020 = 17 × 60 gives 5pm.
		oDataRow.Item("PreferenceValue") = "480"
		oDataTableConfig.Rows.Add(oDataRow)

		'Default is 5pm
		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Schedule.WorkEndTime"
		oDataRow.Item("PreferenceValue") = "1020"
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Schedule.TimeFormat"
		oDataRow.Item("PreferenceValue") = "TwelveHours"  'ShortTime, LongTime, TwelveHours, TwentyFourHours
		oDataTableConfig.Rows.Add(oDataRow)

		'Scheduling/Timeline ********************************************************
		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Timeline.TimescaleTiers"
		oDataRow.Item("PreferenceValue") = "OneTier"       'OneTier, TwoTiers, TreeTiers
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Timeline.TopTier.Interval"
		oDataRow.Item("PreferenceValue") = "Month"   'Year, Quarter, Month, Week, Day, Hour, Minute
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Timeline.TopTier.Count"
		oDataRow.Item("PreferenceValue") = "1"
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Timeline.TopTier.CustomFormat"
		' An empty CustomFormat is stored as an empty string, and GetValue returns "" for it just
		' as for a missing name.
		oDataRow.Item("PreferenceValue") = ""
		oDataTableConfig.Rows.Add(oDataRow)

		'**********************

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Timeline.MiddleTier.Interval"
		oDataRow.Item("PreferenceValue") = "Week"   'Year, Quarter, Month, Week, Day, Hour, Minute
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Timeline.MiddleTier.Count"
		oDataRow.Item("PreferenceValue") = "1"
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Timeline.MiddleTier.CustomFormat"
		oDataRow.Item("PreferenceValue") = ""
		oDataTableConfig.Rows.Add(oDataRow)

		'*************************************

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Timeline.BottomTier.Interval"
		oDataRow.Item("PreferenceValue") = "Day"   'Year, Quarter, Month, Week, Day, Hour, Minute
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Timeline.BottomTier.Count"
		oDataRow.Item("PreferenceValue") = "1"
		oDataTableConfig.Rows.Add(oDataRow)

		oDataRow = oDataTableConfig.NewRow
		oDataRow.Item("PreferenceName") = "Timeline.BottomTier.CustomFormat"
		oDataRow.Item("PreferenceValue") = ""
		oDataTableConfig.Rows.Add(oDataRow)

		'*************************

		oDataSetConfig.Tables.Add(oDataTableConfig)
		' WriteSchema saves the column types and the key with the data; the later rewrites in
		' SetValue do not include them.
		oDataSetConfig.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
		oDataSetConfig.Tables.Remove(oDataTableConfig)

		oDataSetConfig.Dispose()
	End Sub


#End Region

#Region "Public Functions"

	<System.Diagnostics.DebuggerStepThrough()>
	Public Function GetValue(ByVal AttributeName As String) As String

		Try
			Dim oRow As DataRow

			' The name is trimmed before the key lookup, so " MasterSwitch " finds the
			' MasterSwitch row.
			oRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

			If oRow Is Nothing Then
				Return ""
			Else
				' A stored null and a missing row both give "", while an exception gives Nothing,
				' so callers cannot tell an unset preference from an empty one.
				If oRow.Item("PreferenceValue") Is DBNull.Value Then
					Return ""
				Else
					Return oRow.Item("PreferenceValue")
				End If
			End If
		Catch ex As Exception
			LogError.Write(ex, "PreferencesDataSet:GetValue")
			Return Nothing
		End Try
	End Function

	<System.Diagnostics.DebuggerStepThrough()>
	Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
		Try

			Dim bAttributeHasChanged As Boolean = False

			Dim oRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

			' The new row is keyed by the trimmed name, matching the trimmed lookup, so " X " and
			' "X" address the same row.
			If oRow Is Nothing Then 'Attribute doesn't exist...insert it.
				Dim oNewRow As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
				oNewRow.Item("PreferenceName") = AttributeName.Trim
				oNewRow.Item("PreferenceValue") = Value
				oDataSetConfig.Tables(0).Rows.Add(oNewRow)
				bAttributeHasChanged = True
			Else
				' Exact string comparison: setting the same text again leaves the file untouched.
				If oRow.Item("PreferenceValue") Is DBNull.Value OrElse Not oRow.Item("PreferenceValue") = Value Then
					oRow.Item("PreferenceValue") = Value
					bAttributeHasChanged = True
				End If
			End If

			If bAttributeHasChanged Then
				Dim Loops As Integer = 0
				' Checks up to 51 times at 100 ms each, about 5.1 seconds in total, for the file
				' to be free; Loops reaches 51 before the exit, and the write is attempted anyway.
				Do While Computer.FileInUse(ConfigFilename)
					System.Threading.Thread.Sleep(100)
					Loops = Loops + 1
					If Loops > 50 Then
						Exit Do
					End If
				Loop
				' Each change rewrites the whole DataSet without a schema, so every changed
				' setting costs a full file save.
				oDataSetConfig.WriteXml(ConfigFilename)
			End If
			' Returns the value passed in, not a value read back from the row.
			Return Value
		Catch ex As Exception
			LogError.Write(ex, "PreferencesDataSet:SetValue")
			' When the config table is loaded, waits 3 seconds and tries the write once more.
			' The result is Nothing whether or not the retry works.
			If oDataSetConfig.Tables.Contains(ConfigTableName) Then
				System.Threading.Thread.Sleep(3000)
				Try
					oDataSetConfig.WriteXml(ConfigFilename)
				Catch exx As Exception
					LogError.Write(exx, "PreferencesDataSet:SetValue")
					Return Nothing
				End Try
			End If
			Return Nothing
		End Try
	End Function


#End Region


End Class


Public Class UpgradePreferences


	''' <summary>
	''' Copies the V6 folder under the Personal folder into the V11 folder without overwriting, then
	''' renames the copied files whose names contain "v6" so they carry "V11" instead.
	''' </summary>
	Public Shared Sub UpgradePreferencesV6toV7()
		'No Section 7 is the first folder that can be modied and used.

		Try
			Dim sCopyFromV6Folder As String = (Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V6\")
			Dim sCopyToV7Folder As String = (Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V11\")

			' The rename step below runs even when no V6 folder existed, and then applies to
			' whatever is already in the V11 folder.
			If System.IO.Directory.Exists(sCopyFromV6Folder) Then Computer.CopyDirectory(sCopyFromV6Folder, sCopyToV7Folder, False)

			Dim DirectoryInfo As DirectoryInfo = New DirectoryInfo(sCopyToV7Folder)
			If DirectoryInfo.Exists Then
				Dim sFiles As String()
				sFiles = Directory.GetFiles(sCopyToV7Folder, "*v6*.*", SearchOption.AllDirectories)

				For Each s As String In sFiles
					Try
						' The rename is skipped when a file with the new name already exists,
						' so an existing V11 file is kept.
						If Not System.IO.File.Exists(s.Replace("v6", "V11")) Then My.Computer.FileSystem.RenameFile(s, Computer.JustFileName(s).Replace("v6", "V11"))
					Catch ex As Exception
						Call LogError.Write(ex, "UpgradePreferencesV6toV7:RenameFile")
					End Try
				Next
			End If

		Catch ex As Exception
			Call LogError.Write(ex, "UpgradePreferencesV6toV7")
		End Try
	End Sub

	''' <summary>
	''' Copies only the newest older folder that exists, checking V10, V9, V8 and V7 in that order,
	''' without overwriting. It then renames the files that carry that version in their names so
	''' they carry V11.
	''' </summary>
	Public Shared Sub UpgradePreferencesV7orV8toV9toV10toV11()
		'So Version 7 and Version 8 directories can be upgraded if opened by new version of Impact
		Try
			Dim sCopyFromV7Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V7\"
			Dim sCopyFromV8Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V8\"
			Dim sCopyFromV9Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V9\"
			Dim sCopyFromV10Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V10\"
			Dim sCopyToV11Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V11\"

			Dim DirectoryInfo As DirectoryInfo = New DirectoryInfo(sCopyToV11Folder)

			' If both V10 and V8 folders exist, for example, only V10 is copied, and the V8
			' contents are ignored.
			If System.IO.Directory.Exists(sCopyFromV10Folder) Then	'Clean Install Of Impact so Skip Everything Else.
				Computer.CopyDirectory(sCopyFromV10Folder, sCopyToV11Folder, False)

				If DirectoryInfo.Exists Then
					Dim sFiles As String()
					sFiles = Directory.GetFiles(sCopyToV11Folder, "*v10*.*", SearchOption.AllDirectories)
					For Each s As String In sFiles
						Try
							' The existence check replaces the version in the full path, but the
							' rename passes only the new file name, because RenameFile takes a
							' name and not a path.
							If Not System.IO.File.Exists(s.Replace("v10", "V11")) Then My.Computer.FileSystem.RenameFile(s, Computer.JustFileName(s).Replace("v10", "V11"))
						Catch ex As Exception
							Call LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
						End Try
					Next

				End If
			ElseIf System.IO.Directory.Exists(sCopyFromV9Folder) Then	'Clean Install Of Version Impact #9 So Skip Everything Else.

				Computer.CopyDirectory(sCopyFromV9Folder, sCopyToV11Folder, False)

				If DirectoryInfo.Exists Then
					Dim sFiles As String()
					sFiles = Directory.GetFiles(sCopyToV11Folder, "*v9*.*", SearchOption.AllDirectories)
					For Each s As String In sFiles
						Try
							If Not System.IO.File.Exists(s.Replace("v9", "V11")) Then My.Computer.FileSystem.RenameFile(s, Computer.JustFileName(s).Replace("v9", "V11"))
						Catch ex As Exception
							Call LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
						End Try
					Next
				End If
			ElseIf System.IO.Directory.Exists(sCopyFromV8Folder) Then	 'Clean Install Of Version #8 So Skip Everything Else.
				Computer.CopyDirectory(sCopyFromV8Folder, sCopyToV11Folder, False)
				If DirectoryInfo.Exists Then
					Dim sFiles As String()
					sFiles = Directory.GetFiles(sCopyToV11Folder, "*v8*.*", SearchOption.AllDirectories)
					For Each s As String In sFiles
						Try
							If Not System.IO.File.Exists(s.Replace("v8", "V11")) Then My.Computer.FileSystem.RenameFile(s, Computer.JustFileName(s).Replace("v8", "V11"))
						Catch ex As Exception
							Call LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
						End Try
					Next
				End If
			ElseIf System.IO.Directory.Exists(sCopyFromV7Folder) Then	'Clean Install Of Version Impact #7 So Skip Everything Else.
				Computer.CopyDirectory(sCopyFromV7Folder, sCopyToV11Folder, False)
				If DirectoryInfo.Exists Then
					Dim sFiles As String()
					sFiles = Directory.GetFiles(sCopyToV11Folder, "*v7*.*", SearchOption.AllDirectories)

					For Each s As String In sFiles
						Try
							If Not System.IO.File.Exists(s.Replace("v7", "V11")) Then My.Computer.FileSystem.RenameFile(s, Computer.JustFileName(s).Replace("v7", "V11"))
						Catch ex As Exception
							Call LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
						End Try
					Next

				End If
			End If


		Catch ex As Exception
			' Failures are only logged, so the constructor goes on to set folders and load the
			' config whatever happens here.
			Call LogError.Write(ex, "UpgradePreferencesV7orV8toV9")
		End Try
	End Sub

	Private Sub RenameFiles()
		Try

		Catch
		End Try
	End Sub

End Class
