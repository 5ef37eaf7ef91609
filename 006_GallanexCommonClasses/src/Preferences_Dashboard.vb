' Stores one dashboard component's preferences as name/value rows in an XML file in a shared
' folder. It also builds the per-table paths where the component's chart, pivot, gauge and grid
' layouts are saved. When the support folder is missing, the constructor runs the preference
' upgrade first. It then makes sure the shared folder and a default file exist and loads the file
' into oDataSetConfig, keyed on PreferenceName. GetValue and SetValue then work only on that
' in-memory table, and SetValue writes the whole table back to disk only when something changed.
' Each layout folder property creates its folder when it is read and the folder is missing, so a
' path it returns exists at that moment.
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports Gallanex.Common.Utilities

Public Class Preferences_Dashboard
    ''' <summary>
    ''' Every layout folder property builds on this object's workgroup path; it is assigned only in
    ''' the constructor.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework = Nothing
    ''' <summary>
    ''' The table name is lower-cased when used as the last folder level of each layout path, so one
    ''' table maps to one folder whatever the caller's casing.
    ''' </summary>
    Private TableName As String
    ''' <summary>
    ''' Serves as the file stem of each layout file; the extension (.cht, .piv, .gau, .dtb)
    ''' separates the layout kinds inside one table folder.
    ''' </summary>
    Private ComponentID As String
    ''' <summary>
    ''' Name of the single table in the config file. The XML row elements carry this name, so after
    ''' ReadXml, Tables(0) and Tables(ConfigTableName) are the same table.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"

    Private _PreferenceFolderShared As String
    Private _TemplateFolder As String = ""
    ''' <summary>
    ''' In-memory copy of the config file, filled once by the constructor; GetValue reads it and
    ''' SetValue edits it before saving.
    ''' </summary>
    Private oDataSetConfig As New DataSet

    Public Property PreferenceFolderShared() As String
        Get
            ' Normalizes to a trailing backslash and stores the result back, so file names can be
            ' appended directly; e.g. "S:\Data" reads as "S:\Data\".
            If _PreferenceFolderShared.EndsWith("\") = False Then
                _PreferenceFolderShared = _PreferenceFolderShared & "\"
            End If

            Return _PreferenceFolderShared
        End Get
        Set(value As String)
            _PreferenceFolderShared = value
        End Set
    End Property

    Public ReadOnly Property ConfigFilenameCurrentDatabase() As String
        Get
            ' With shared folder "S:\Data" this gives "S:\Data\Dashboard.v7.Config.xml". The name
            ' depends on neither table nor component, so every instance given the same folder
            ' reads and writes one file.
            Return Me.PreferenceFolderShared & "Dashboard.v7.Config.xml"
        End Get
    End Property

    ''' <summary>
    ''' Example: table "Contacts" and component "C1" give ...\Gallanex\Toolkit\_Chart
    ''' Layouts\contacts\C1.cht.
    ''' </summary>
    Public ReadOnly Property ChartConfigurationFilename() As String
        Get
            Return PreferenceFolderSharedChartLayouts & "\" & Me.ComponentID & ".cht"
        End Get
    End Property


    Public ReadOnly Property PivotConfigurationFilename() As String
        Get
            ' Same pattern as the chart file: the table's pivot folder, a backslash, then the
            ' component ID with a .piv extension.
            Return PreferenceFolderSharedPivotLayouts & "\" & Me.ComponentID & ".piv"
        End Get
    End Property

    Public ReadOnly Property GuageConfigurationFilename() As String
        Get
            Return PreferenceFolderSharedGuageLayouts & "\" & Me.ComponentID & ".gau"
        End Get
    End Property

    Public ReadOnly Property GridExConfigurationFilename() As String
        Get
            ' The grid layout file follows the same pattern with a .dtb extension in the table's
            ' grid folder.
            Return PreferenceFolderSharedGridExayouts & "\" & Me.ComponentID & ".dtb"
        End Get
    End Property

    Public ReadOnly Property PreferenceFolderSharedGuageLayouts() As String
        Get
            ' Example: workgroup path "W:\Wg" and table "Contacts" give
            ' "W:\Wg\Gallanex\Toolkit\_Gauge Layouts\contacts". The result has no trailing
            ' backslash, which is why the file name properties insert one.
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Gauge Layouts\" & Me.TableName.ToLower

            ' Reading this property creates the folder when it is missing, so even a plain lookup
            ' touches the file system, and CreateDirectory can raise if the location cannot be
            ' created.
            If IO.Directory.Exists(sPath) = False Then
                IO.Directory.CreateDirectory(sPath)
            End If

            Return sPath
        End Get
    End Property


    Public ReadOnly Property PreferenceFolderSharedPivotLayouts() As String
        Get
            ' The pivot, chart and grid folder properties follow the gauge pattern and differ only
            ' in the subfolder name.
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Pivot Layouts\" & Me.TableName.ToLower

            If IO.Directory.Exists(sPath) = False Then
                IO.Directory.CreateDirectory(sPath)
            End If

            Return sPath
        End Get
    End Property

    Public ReadOnly Property PreferenceFolderSharedChartLayouts() As String
        Get
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Chart Layouts\" & Me.TableName.ToLower

            If IO.Directory.Exists(sPath) = False Then
                IO.Directory.CreateDirectory(sPath)
            End If

            Return sPath
        End Get
    End Property


    Public ReadOnly Property PreferenceFolderSharedGridExayouts() As String
        Get
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Grid Layouts\" & Me.TableName.ToLower

            If IO.Directory.Exists(sPath) = False Then
                IO.Directory.CreateDirectory(sPath)
            End If

            Return sPath
        End Get
    End Property


    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal sPreferenceFolderShared As String, ByVal sDatabaseName As String, ByVal sTableName As String, ByVal sComponentID As String)

        Try

            ' A missing support folder under the per-user preference path triggers both upgrade
            ' routines, called in this order, before any config file below is checked or read.
            If System.IO.Directory.Exists(GallanexEnumorators.GetPreferencePath & GallanexEnumorators.GallanexSupportFolder) = False Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If

            ' These fields are assigned before any path is built, because the layout folder and
            ' file name properties depend on HostFramework, TableName and ComponentID.
            Me.HostFramework = HostFramework
            Me.TableName = sTableName
            Me.ComponentID = sComponentID

            ' Only a non-empty shared folder is stored and created; the getter has already added
            ' the trailing backslash by the time CreateDirectory receives it.
            If sPreferenceFolderShared <> String.Empty Then
                Me.PreferenceFolderShared = sPreferenceFolderShared
                If IO.Directory.Exists(Me.PreferenceFolderShared) = False Then IO.Directory.CreateDirectory(Me.PreferenceFolderShared)
            End If

            ' On first use, CreateConfigXMlFile writes the defaults with their schema, so the load
            ' below finds a complete table.
            If System.IO.File.Exists(ConfigFilenameCurrentDatabase) = False Then
                CreateConfigXMlFile()
            End If

            Try
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                ' Rows.Find in GetValue and SetValue needs a primary key. SetValue saves with
                ' WriteXml's default mode, which writes no schema, so the key has to be set again
                ' after every load.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' Any load failure, such as a malformed file, discards the stored preferences. The
                ' file is deleted and regenerated with defaults, Reset clears the partly filled
                ' DataSet, and the new file is loaded and keyed the same way. A second failure
                ' reaches the outer Catch.
                IO.File.Delete(ConfigFilenameCurrentDatabase)
                Me.CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

        Catch ex As Exception
            ' Errors are logged, not rethrown, so the caller always receives an instance. If the
            ' table never loaded, GetValue and SetValue handle the failed lookup in their own
            ' Catch blocks and return Nothing.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the default preference table in a separate DataSet and writes it to the config path.
    ''' oDataSetConfig is untouched, so the caller has to load the file afterwards.
    ''' </summary>
    Public Sub CreateConfigXMlFile()

        Dim p_oDS As New DataSet
        Dim p_oDT As DataTable = New DataTable(ConfigTableName)
        Dim p_oDR As DataRow
        Dim p_oDC As DataColumn

        ' Rows are numbered 0, 1, 2 and so on in insertion order; lookups use PreferenceName
        ' instead, which is made the key just below.
        p_oDC = p_oDT.Columns.Add("id", Type.GetType("System.Int32"))
        p_oDC.AutoIncrement = True
        p_oDT.Columns.Add("PreferenceName", Type.GetType("System.String"))
        p_oDT.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        ' The single-column key on PreferenceName makes Rows.Add reject a duplicate name and lets
        ' Find locate a row by name.
        Dim PrimaryKey(0) As DataColumn
        PrimaryKey(0) = p_oDT.Columns("PreferenceName")
        p_oDT.PrimaryKey = PrimaryKey

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "MasterSwitch"
        p_oDR("PreferenceValue") = "TRUE"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "CurrentLayout"
        p_oDR("PreferenceValue") = "BaseLayout.Layout"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "Filter.CurrentDateField"
        p_oDR("PreferenceValue") = "CREATE_DATE"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "Filter.CurrentDateRange"
        p_oDR("PreferenceValue") = "Current Month"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "Filter.CurrentDateRangeStart"
        ' Now is converted to the String column's text form, so both range bounds start as the
        ' moment the file is created.
        p_oDR("PreferenceValue") = Now
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "Filter.CurrentDateRangeEnd"
        p_oDR("PreferenceValue") = Now
        p_oDT.Rows.Add(p_oDR)


        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "Dashboard.FilterBarLocation"
        p_oDR("PreferenceValue") = "TOP"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "Dashboard.ShowHeader"
        p_oDR("PreferenceValue") = "TRUE"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "Dashboard.ShowFooter"
        p_oDR("PreferenceValue") = "FALSE"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "Dashboard.ShowBorder"
        p_oDR("PreferenceValue") = "TRUE"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "Chart.ShowBorder"
        p_oDR("PreferenceValue") = "FALSE"
        p_oDT.Rows.Add(p_oDR)

        p_oDS.Tables.Add(p_oDT)

        ' WriteSchema stores column types, auto-increment and the key in the file, so a freshly
        ' created file reloads with its Int32 id. Files later rewritten by SetValue hold data
        ' only.
        p_oDS.WriteXml(ConfigFilenameCurrentDatabase, XmlWriteMode.WriteSchema)

        p_oDS.Tables.Remove(p_oDT)
        p_oDS.Dispose()
    End Sub

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over calls to this method and to SetValue rather
    ''' than into them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim p_oDRAttribute As DataRow
            ' Names are trimmed before the key lookup, so "MasterSwitch " finds the MasterSwitch
            ' row.
            p_oDRAttribute = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            ' A missing name and a stored null both give String.Empty, so callers cannot tell an
            ' unset preference from an empty one; Nothing comes back only after a caught
            ' exception.
            If p_oDRAttribute Is Nothing Then
                Return String.Empty
            Else
                If p_oDRAttribute("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return CType(p_oDRAttribute("PreferenceValue"), String)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            ' SaveChanges stays False when the stored value already equals Value, so repeating a
            ' setting does not rewrite the file.
            Dim SaveChanges As Boolean = False

            Dim p_oDRAttribute As DataRow
            p_oDRAttribute = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If p_oDRAttribute Is Nothing Then
                Dim p_odDR As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                p_odDR("PreferenceName") = AttributeName.Trim
                p_odDR("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(p_odDR)
                SaveChanges = True
            Else
                ' A null stored value always counts as a change; otherwise the stored value is
                ' compared with Value as text.
                If p_oDRAttribute("PreferenceValue") Is DBNull.Value OrElse Not p_oDRAttribute("PreferenceValue") = Value Then
                    p_oDRAttribute("PreferenceValue") = Value
                    SaveChanges = True
                End If
            End If

            If SaveChanges Then
                ' Waits while the file is reported in use: up to 51 polls 100 ms apart, about 5.1
                ' seconds, then writes whether or not the file was freed.
                Dim l_iAttemts As Int32 = 0
                While True
                    If Computer.FileInUse(Me.ConfigFilenameCurrentDatabase) Then
                        Threading.Thread.Sleep(100)
                        l_iAttemts = l_iAttemts + 1
                        If l_iAttemts > 50 Then Exit While
                    Else
                        Exit While
                    End If
                End While
                ' Writes every row, not only the changed one, and writes no schema.
                oDataSetConfig.WriteXml(Me.ConfigFilenameCurrentDatabase)
            End If

            ' Returns the value passed in on success, even when nothing needed saving.
            Return Value

        Catch ex As Exception
            ' On failure the in-memory change stays in place. After logging and a one-second
            ' pause, the whole table is written once more, and Nothing is returned whether or not
            ' that retry succeeds.
            LogError.Write(ex, "PreferencesDataSet:SetValue")
            Threading.Thread.Sleep(1000)
            Try
                oDataSetConfig.WriteXml(Me.ConfigFilenameCurrentDatabase)
            Catch fx As Exception
                LogError.Write(fx, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function
End Class
