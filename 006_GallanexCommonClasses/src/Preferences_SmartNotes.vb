' Keeps SmartNotes preferences as name/value string rows in one DataSet table, loaded from and
' written back to an XML config file in the per-user preference folder. The constructor runs the
' preference upgrades when the support folder is absent. It then sets the preference folder and
' database name, which creates directories as a side effect, writes a default config file if none
' exists, and reads it. GetValue and SetValue find rows by the PreferenceName primary key, and
' each SetValue rewrites the whole file. SmartRules.XML and EmailRules.XML live in the shared
' folder; without one, loading and saving of those rule files is skipped. A shared function merges
' the framework's available users into a rules file and returns the result.
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms
Imports System.Xml
Imports System.Data
Imports System.ComponentModel
Imports System.IO
Public Class Preferences_SmartNotes

    ''' <summary>
    ''' Table name shared by CreateConfigXMlFile, GetValue and SetValue; if the loaded file used
    ''' another name, Tables(ConfigTableName) would be Nothing and both lookups would throw.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private _AppConfigFilename As String
    Public Property SharedPreferences() As Boolean
        Get
            ' A missing key comes back from GetValue as an empty string, so an unset preference
            ' reads as False.
            Return IIf(Me.GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal Value As Boolean)
            ' Persists at once, because SetValue rewrites the config file on every call.
            Me.SetValue("SharedPreferences", IIf(Value, "TRUE", "FALSE"))
        End Set
    End Property

    Private _PreferenceFolder As String


    Private _PreferenceFolderShared As String

    Public Property PreferenceFolder() As String
        Get
            ' The trailing backslash is added to the field itself, so callers can append file
            ' names directly; reading this before the setter has run throws, because the field is
            ' still Nothing.
            If Not (_PreferenceFolder.EndsWith("\")) Then _PreferenceFolder &= "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            _PreferenceFolder = Value
            Try
                ' Setting the folder also creates it, and any failure to create it reaches the
                ' caller.
                If System.IO.Directory.Exists(_PreferenceFolder) = False Then System.IO.Directory.CreateDirectory(_PreferenceFolder)
            Catch ex As Exception
                Throw ex
            End Try
        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' When no shared folder was given this field is Nothing and this getter would throw,
            ' so the rule methods test _PreferenceFolderShared before calling it.
            If Not (_PreferenceFolderShared.EndsWith("\")) Then _PreferenceFolderShared &= "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property

    ''' <summary>
    ''' Replaced in the constructor; the two-argument constructor passes String.Empty, which gives a
    ''' folder of PreferenceFolder &amp; "CurrentDatabase\\".
    ''' </summary>
    Private _CurrentDatabaseName As String = "DATABASENAME"

    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal Value As String)
            _CurrentDatabaseName = Value
            ' Needs PreferenceFolder set beforehand, because CurrentDatabaseFolder is built from
            ' it.
            If System.IO.Directory.Exists(CurrentDatabaseFolder) = False Then System.IO.Directory.CreateDirectory(CurrentDatabaseFolder)
        End Set
    End Property
    Public ReadOnly Property CurrentDatabaseFolder() As String
        Get
            ' For example, PreferenceFolder "C:\Prefs\" and database name "Main" give
            ' "C:\Prefs\CurrentDatabase\Main\"; merely reading the property creates that folder.
            Dim sFolder As String = PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\"

            If System.IO.Directory.Exists(sFolder) = False Then System.IO.Directory.CreateDirectory(sFolder)
            Return sFolder
        End Get
    End Property


    Public ReadOnly Property xmlFileNameColorRules() As String
        Get
            Return PreferenceFolder & "\ColorRules.xml"
        End Get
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
    ''' In-memory copy of the config file; GetValue reads it and SetValue changes it and then writes
    ''' it back out.
    ''' </summary>
    Dim oDataSetConfig As DataSet = New DataSet()

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        ' Passes an empty database name, so the empty-name folder case applies.
        Me.New(sPreferenceFolder, sPreferenceFolderShared, String.Empty)
    End Sub

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String)
        Try

            ' The upgrades run only when the support folder under the preference path is missing,
            ' and always in this order: V6 to V7 first, then to V12.
            If System.IO.Directory.Exists(GallanexEnumorators.GetPreferencePath & GallanexEnumorators.GallanexSupportFolder) = False Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If

            ' Must come before the database name and config file name, because both are built from
            ' the normalized preference folder.
            Me.PreferenceFolder = sPreferenceFolder
            Me.CurrentDatabaseName = CurrentDatabaseName

            Me.AppConfigFilename = Me.PreferenceFolder & "Gallanex.UI.SmartNotes.v12.Config.xml"

            If sPreferenceFolderShared <> String.Empty Then
                ' For example, "S:\Data" becomes "S:\Data\Gallanex\SmartNotes\". Without a
                ' shared folder the field stays Nothing.
                Me.PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\SmartNotes\"
                If System.IO.Directory.Exists(PreferenceFolderShared) = False Then System.IO.Directory.CreateDirectory(PreferenceFolderShared)
            End If

            'check to make sure files exist
            If System.IO.Directory.Exists(Me.PreferenceFolder) = False Then System.IO.Directory.CreateDirectory(Me.PreferenceFolder)
            ' Defaults are written only when the file is missing, so existing user values are
            ' never overwritten here.
            If System.IO.File.Exists(Me.AppConfigFilename) = False Then Me.CreateConfigXMlFile()

            With Me.oDataSetConfig
                Try
                    Me.oDataSetConfig.ReadXml(Me.AppConfigFilename)
                    ' The key is set again after every read because SetValue writes without a
                    ' schema; without it, Rows.Find in GetValue and SetValue would throw.
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                Catch ex As Exception
                    'if we have an error then we recreate the file in the theory that it is corrupt
                    System.IO.File.Delete(Me.AppConfigFilename)
                    Me.CreateConfigXMlFile()
                    ' Reset discards whatever the failed read loaded before the rebuilt file is
                    ' read; if this second read also fails, the error reaches the caller.
                    Me.oDataSetConfig.Reset()
                    Me.oDataSetConfig.ReadXml(Me.AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                End Try

            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    Public Sub CreateConfigXMlFile()
        'Construct a config file and write it to disk
        Dim oDataSetClone As DataSet

        'create data table
        Dim oTable As New DataTable(ConfigTableName)
        ' Auto-numbered row id; lookups use PreferenceName, not this column.
        Dim eColumn As DataColumn = oTable.Columns.Add("id", System.Type.GetType("System.Int32"))
        eColumn.AutoIncrement = True

        oTable.Columns.Add("PreferenceName", System.Type.GetType("System.String"))
        oTable.Columns.Add("PreferenceValue", System.Type.GetType("System.String"))

        'Declare primary key
        Dim oPrimary(0) As DataColumn
        oPrimary(0) = oTable.Columns("PreferenceName")
        ' With PreferenceName as the key, adding a second row with the same name throws, so each
        ' default name appears only once.
        oTable.PrimaryKey = oPrimary

        Dim oRow As DataRow


        'add in default rows
        oRow = oTable.NewRow
        oRow.Item("PreferenceName") = "MasterSwitch"
        oRow.Item("PreferenceValue") = "TRUE"
        oTable.Rows.Add(oRow)

        oRow = oTable.NewRow
        oRow.Item("PreferenceName") = "AutoStartSideKick"
        oRow.Item("PreferenceValue") = "FALSE"
        oTable.Rows.Add(oRow)

        oRow = oTable.NewRow
        oRow.Item("PreferenceName") = "ACTOLDDBMode"
        oRow.Item("PreferenceValue") = "FALSE"
        oTable.Rows.Add(oRow)

        oRow = oTable.NewRow
        oRow.Item("PreferenceName") = "EntityDataMode"
        oRow.Item("PreferenceValue") = "0" 'contact
        oTable.Rows.Add(oRow)

        oRow = oTable.NewRow
        oRow.Item("PreferenceName") = "DefaultFontName"
        oRow.Item("PreferenceValue") = "Arial"
        oTable.Rows.Add(oRow)

        oRow = oTable.NewRow
        oRow.Item("PreferenceName") = "DefaultFontSize"
        oRow.Item("PreferenceValue") = "12"
        oTable.Rows.Add(oRow)

        oRow = oTable.NewRow
        oRow.Item("PreferenceName") = "DefaultFontBold"
        oRow.Item("PreferenceValue") = "TRUE"
        oTable.Rows.Add(oRow)

        '##########################################################Smart Notes
        oRow = oTable.NewRow
        oRow.Item("PreferenceName") = "SmartNote.ShowRullUpButton"
        oRow.Item("PreferenceValue") = "FALSE"
        oTable.Rows.Add(oRow)

        oRow = oTable.NewRow
        oRow.Item("PreferenceName") = "SmartNote.DefaultWidth"
        oRow.Item("PreferenceValue") = "300"
        oTable.Rows.Add(oRow)

        oRow = oTable.NewRow
        oRow.Item("PreferenceName") = "SmartNote.DefaultHeight"
        oRow.Item("PreferenceValue") = "225"
        oTable.Rows.Add(oRow)


        'add table to the data set
        oDataSetClone = New DataSet()
        ' The table is added to a throwaway DataSet only to write it, then removed before that
        ' DataSet is disposed.
        oDataSetClone.Tables.Add(oTable)

        'write file
        oDataSetClone.WriteXml(Me.AppConfigFilename, XmlWriteMode.WriteSchema)

        'clear dataset
        oDataSetClone.Tables.Remove(oTable)

        'dispose of data set
        oDataSetClone.Dispose()

    End Sub

    <DebuggerStepThrough()> _
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            ' The name is trimmed before the key lookup; a missing row and a DBNull value both
            ' return an empty string, so callers cannot tell them apart.
            Dim oRow As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())

            If oRow Is Nothing Then
                Return String.Empty
            Else
                If oRow.Item("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    'return value
                    Return CStr(oRow.Item("PreferenceValue"))
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    <DebuggerStepThrough()> _
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim oRow As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())

            If oRow Is Nothing Then
                Dim oNewRow As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).NewRow
                oNewRow.Item("PreferenceName") = AttributeName.Trim()
                oNewRow.Item("PreferenceValue") = Value
                Me.oDataSetConfig.Tables(0).Rows.Add(oNewRow)
            Else
                oRow.Item("PreferenceValue") = Value
            End If

            Dim iCount As Integer = 0
            ' Sleeps 100 ms per turn while Computer.FileInUse reports the file, and stops after
            ' the 51st sleep, about 5.1 seconds, then writes anyway.
            While Computer.FileInUse(AppConfigFilename)
                System.Threading.Thread.Sleep(100)
                iCount += 1
                If iCount > 50 Then
                    Exit While
                End If
            End While

            ' The default WriteXml mode writes no schema, which is why the constructor re-creates
            ' the primary key when it loads the file.
            Me.oDataSetConfig.WriteXml(Me.AppConfigFilename)
            Return Value

        Catch ex As Exception
            ' The whole file is retried once after a one second wait. If that retry works, the
            ' caller gets Value. If it fails, the first exception is thrown.
            System.Threading.Thread.Sleep(1000)
            Try
                Me.oDataSetConfig.WriteXml(Me.AppConfigFilename)
                Return Value
            Catch exb As Exception
                Throw ex
            End Try

        End Try
    End Function


    Public Function LoadRules() As dsSmartNoteRules
        Try
            Dim dsRules As New dsSmartNoteRules

            ' With no shared folder an empty rules set is returned; a missing SmartRules.XML is
            ' first created through CreateSmartRulesXMLFile.
            If Me._PreferenceFolderShared IsNot Nothing Then
                If System.IO.File.Exists(Me.PreferenceFolderShared & "SmartRules.XML") = False Then
                    dsRules = Me.CreateSmartRulesXMLFile(Me.PreferenceFolderShared & "SmartRules.XML")
                Else
                    dsRules.ReadXml(Me.PreferenceFolderShared & "SmartRules.XML")
                End If
            End If


            Return dsRules


        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub LoadRulesEmail(ByVal ScheduleEmailAlerts As Janus.Windows.Schedule.Schedule)
        Try
            If Me._PreferenceFolderShared Is Nothing Then Exit Sub
            Dim fileName As String = Me.PreferenceFolderShared & "EmailRules.XML"

            If (System.IO.File.Exists(fileName)) Then
                ' Opened with FileShare.ReadWrite so other processes may keep the file open while
                ' the schedule loads from it.
                Using stream As FileStream = New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
                    ScheduleEmailAlerts.LoadAppointments(stream)
                End Using
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    Public Sub SaveRules(ByVal SmartRules As dsSmartNoteRules)
        Try
            If Me._PreferenceFolderShared Is Nothing Then Exit Sub
            ' Overwrites SmartRules.XML with schema included.
            SmartRules.WriteXml(Me.PreferenceFolderShared & "SmartRules.XML", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SaveRulesEmail(ByVal SmartRules As dsSmartNoteRules)
        Try
            If Me._PreferenceFolderShared Is Nothing Then Exit Sub
            SmartRules.WriteXml(Me.PreferenceFolderShared & "EmailRules.XML", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes EmailRules.XML in the schedule's own format, the one LoadRulesEmail reads back with
    ''' LoadAppointments.
    ''' </summary>
    Public Sub SaveRulesEmail(ByVal ScheduleEmailAlerts As Janus.Windows.Schedule.Schedule)
        Try
            If Me._PreferenceFolderShared Is Nothing Then Exit Sub
            Dim fileName As String = Me.PreferenceFolderShared & "EmailRules.XML"
            ' FileMode.Create truncates any existing EmailRules.XML before saving.
            Using stream As FileStream = New System.IO.FileStream(fileName, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
                ScheduleEmailAlerts.SaveAppointments(stream)
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' An existing file is read; otherwise the bundled defaults are copied and read, or one default
    ''' rule is built and written. On any error the error is logged and an empty set is returned.
    ''' </summary>
    Public Function CreateSmartRulesXMLFile(ByVal FileName As String) As dsSmartNoteRules
        Dim dsRules As New dsSmartNoteRules()
        Try
            If System.IO.File.Exists(FileName) = False Then
                ' The bundled defaults are looked for under the application's startup path in
                ' Plugins\<support folder>\SmartNotesRulesDefault.
                Dim sDur As String = System.Windows.Forms.Application.StartupPath & "\Plugins\" & GallanexEnumorators.GallanexSupportFolder
                Dim DefaultPreferenceFilesLocation As String = sDur & "\SmartNotesRulesDefault"

                ' If CopyDirectory returns False, the empty rules set is returned without being
                ' written.
                If System.IO.File.Exists(DefaultPreferenceFilesLocation & "\SmartRules.XML") = True Then
                    'copy the default to the users profile.
                    If Computer.CopyDirectory(DefaultPreferenceFilesLocation, Computer.JustPath(FileName), False) Then
                        'load from file
                        dsRules.Tables(0).Rows.Clear()
                        dsRules.ReadXml(FileName)
                    End If
                Else
                    With dsRules.Tables(0)
                        Dim drNew As DataRow

                        drNew = .NewRow
                        drNew.Item("AllowMerge") = True

                        drNew.Item("Column2") = "Has OPEN Opportunity"
                        drNew.Item("isEnabled") = False

                        drNew.Item("Top") = -1
                        drNew.Item("Left") = -1
                        drNew.Item("Width") = -1
                        drNew.Item("Height") = -1

                        drNew.Item("SecondsTillFade") = 3

                        drNew.Item("Key") = "OPEN Opportunities"
                        drNew.Item("GUID") = Guid.NewGuid
                        drNew.Item("Value1") = "Default"

                        drNew.Item("FilterType") = "VALUE"
                        drNew.Item("FilterDateFrom") = 0
                        drNew.Item("FilterDateTo") = 0
                        drNew.Item("FilterNumeric") = 0
                        drNew.Item("FilterString") = ""

                        drNew.Item("Color1") = Color.AliceBlue.ToArgb
                        drNew.Item("Color2") = Color.LightBlue.ToArgb
                        drNew.Item("Category") = "Blue Category"
                        ' The default rule expires three months after it is created.
                        drNew.Item("Expires") = DateTime.Now.AddMonths(3)

                        .Rows.Add(drNew)

                        ' Written without a schema, unlike SaveRules, which includes one.
                        dsRules.WriteXml(FileName, XmlWriteMode.IgnoreSchema)
                    End With
                End If
            Else
                dsRules.Tables(0).Rows.Clear()
                dsRules.ReadXml(FileName)
            End If
            Return dsRules

        Catch ex As Exception
            LogError.Write(ex, "CreateSmartRulesXMLFile : " & FileName)

        End Try
        ' Reached only after the catch has logged an error.
        Return New dsSmartNoteRules() 'return an empty data set if error


    End Function

    ''' <summary>
    ''' Matches each available user against the rows by Key or ContactId and adds a row for each
    ''' unmatched user. It then drops every row whose Column2 is no user's name, writes the file
    ''' with schema, and returns the set as re-read from disk. On error it logs and returns an empty
    ''' set.
    ''' </summary>
    Public Shared Function LoadCalendarAvailUsersFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As dsSmartNoteRules
        Dim dsRules As New dsSmartNoteRules
        Try

            If System.IO.File.Exists(FileName) Then
                dsRules.ReadXml(FileName)
            End If


            Dim bFound As Boolean = False


            Dim drAvail As DataRow
            ' Restarts at 1 on every call and advances only for new rows; two new users get SortID
            ' 1 and 2 whatever the existing rows hold.
            Dim iSortID As Integer = 1
            For Each oUser As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers()
                bFound = False
                For Each drAvail In dsRules.Tables(0).Rows

                    ' Rows are matched on the user's Key or ContactId, and the row's Key is then replaced
                    ' by the user's ContactId. AcceptChanges marks the row unchanged at once.
                    If drAvail.Item("Key") = oUser.Key.ToString() OrElse drAvail.Item("Key").ToString() = oUser.ContactId.ToString() Then
                        drAvail.Item("Key") = oUser.ContactId
                        drAvail.AcceptChanges()
                        bFound = True
                        Exit For
                    End If

                Next

                If Not bFound Then
                    Dim drNew As DataRow
                    drNew = dsRules.Tables(0).NewRow
                    drNew.Item("Column2") = oUser.Name

                    ' Only the new row whose name equals the current user's display name starts
                    ' enabled.
                    drNew.Item("isEnabled") = (HostFramework.CurrentUser.DisplayName = oUser.Name)

                    drNew.Item("Key") = oUser.ContactId
                    drNew.Item("SortID") = iSortID
                    iSortID = iSortID + 1
                    dsRules.Tables(0).Rows.Add(drNew)

                End If
            Next

            ' Rows are collected first and removed afterwards, because removing inside the index
            ' loop would shift the later indexes.
            Dim alNotFound As New ArrayList
            For i As Integer = 0 To dsRules.Tables(0).Rows.Count - 1
                bFound = False
                drAvail = dsRules.Tables(0).Rows(i)
                For Each oUser As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers()
                    ' This pass matches on name only, so a row kept in the first pass by its Key
                    ' is still removed here if its Column2 differs from every user's Name.
                    If drAvail.Item("Column2") = oUser.Name Then
                        bFound = True
                        Exit For
                    End If
                Next

                If Not bFound Then
                    alNotFound.Add(dsRules.Tables(0).Rows(i))
                End If
            Next

            'remove "not Found" items
            For i As Integer = 0 To alNotFound.Count - 1
                dsRules.Tables(0).Rows.Remove(alNotFound.Item(i))
            Next

            ' Commits the additions and removals so the saved rows are all unchanged.
            dsRules.Tables(0).AcceptChanges()

            dsRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            dsRules.Tables(0).Rows.Clear()
            ' The set is cleared and re-read so the returned rows are exactly what was written to
            ' the file.
            dsRules.ReadXml(FileName)

            Return dsRules

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarAvailUsersFromXML : " & FileName)
        End Try
        ' Reached only after the catch has logged an error.
        Return New dsSmartNoteRules() 'return an empty data set if error
    End Function


End Class
