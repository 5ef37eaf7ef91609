Imports System.IO
Imports System.Xml
Imports System.Drawing
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework
Imports Act.Framework.ApplicationEvents

''' <summary>
''' The default indexed property lets callers get a per-entity folder with prefs("Contact"). Path
''' properties create missing folders as a side effect of being read.
''' </summary>
Public Class Preferences_Impact

    ''' <summary>
    ''' Name of the single table in the config file. GetValue and SetValue find the table by this
    ''' name, while the constructor sets the key on Tables(0), so the file must hold this table
    ''' first.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private Const PowerNotesTableName As String = "PowerNotes"

    ''' <summary>
    ''' Backing field for PreferenceFolder; the getter appends a trailing backslash to it in place.
    ''' </summary>
    Private _PreferenceFolder As String = String.Empty
    ''' <summary>
    ''' Stays empty when no shared root is given; otherwise the constructor sets it to the Toolkit
    ''' folder under the shared root.
    ''' </summary>
    Private _PreferenceFolderShared As String = String.Empty
    ''' <summary>
    ''' Used in config keys and in the per-database folder name, so layout choices are remembered
    ''' separately for each database.
    ''' </summary>
    Private _CurrentDatabaseName As String = String.Empty
    ''' <summary>
    ''' These four defaults match the ARGB values written by CreateConfigXMlFile, and they apply
    ''' until the constructor reads the stored values.
    ''' </summary>
    Private _FormulaFieldActiveBackground As Color = Color.LightYellow
    Private _FormulaResultsActiveBackground As Color = Color.LightGreen
    Private _FormulaFieldNonActiveBackground As Color = Color.WhiteSmoke
    Private _FormulaResultsNonActiveBackground As Color = Color.WhiteSmoke
    ''' <summary>
    ''' The loaded config. It stays without tables until the constructor reads the file, and
    ''' GetValue and SetValue work only on this copy and its file.
    ''' </summary>
    Private oDataSetConfig As DataSet = New DataSet
    Private oDataSetACTForms As DataSet = New DataSet
    ''' <summary>
    ''' Set to True only when the constructor had to create the config file; the isSmartNotes
    ''' overload uses it to seed extra values on that first run.
    ''' </summary>
    Private lFirstTimeCreatingPreferences As Boolean = False

    ''' <summary>
    ''' Persisted as the strings "TRUE" and "FALSE" rather than as a Boolean.
    ''' </summary>
    Public Property SharedPreferences() As Boolean
        Get
            ' Only the exact text "TRUE" gives True. A missing row returns an empty string, and an
            ' error returns Nothing, which VB compares as empty, so both give False.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal Value As Boolean)
            ' Writes the same upper-case text that the getter tests for.
            SetValue("SharedPreferences", IIf(Value = True, "TRUE", "FALSE"))
        End Set
    End Property
    ''' <summary>
    ''' Most path builders concatenate directly onto this value, so it must end in a backslash.
    ''' Example: "C:\Prefs" is returned as "C:\Prefs\".
    ''' </summary>
    Public Property PreferenceFolder() As String
        Get
            ' Fixes the stored field itself, so the check runs once and later reads return the
            ' same string.
            If _PreferenceFolder.EndsWith("\") = False Then
                _PreferenceFolder &= "\"
            End If
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            ' The field is kept even if creating the folder fails, because the failure is only
            ' logged.
            _PreferenceFolder = Value
            Try
                ' Computer is a helper from the imported utilities; this call only decides whether
                ' the folder needs to be created.
                If Computer.FolderExists(_PreferenceFolder) = False Then
                    Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Unlike PreferenceFolder, the setter does not create this folder; the constructor and the
    ''' calendar paths create what they need.
    ''' </summary>
    Public Property PreferenceFolderShared() As String
        Get
            ' An empty value is returned as empty instead of "\", so Directory.Exists checks
            ' elsewhere treat a missing shared folder as absent.
            If _PreferenceFolderShared <> String.Empty Then
                If _PreferenceFolderShared.EndsWith("\") = False Then
                    _PreferenceFolderShared &= "\"
                End If
            End If
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property
    ''' <summary>
    ''' Example: with database folder "C:\Prefs\CurrentDatabase\Sales\" and entity "Contact", it
    ''' returns and creates "C:\Prefs\CurrentDatabase\Sales\Contact\".
    ''' </summary>
    Default Public ReadOnly Property PreferenceFolderLocal(ByVal EntityName As String) As String
        Get
            Dim _StringReturn As String
            _StringReturn = CurrentDatabaseFolder & EntityName & "\"
            If Directory.Exists(_StringReturn) = False Then
                Directory.CreateDirectory(_StringReturn)
            End If
            Return _StringReturn
        End Get
    End Property

    ''' <summary>
    ''' Set this after PreferenceFolder, because its setter builds the per-database folder from
    ''' PreferenceFolder.
    ''' </summary>
    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal Value As String)
            ' Store the name before touching CurrentDatabaseFolder, because that property reads it
            ' to build the path.
            _CurrentDatabaseName = Value
            If Directory.Exists(CurrentDatabaseFolder) = False Then
                Directory.CreateDirectory(CurrentDatabaseFolder)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Example: PreferenceFolder "C:\Prefs\" and database "Sales" give
    ''' "C:\Prefs\CurrentDatabase\Sales\". Both levels are created on each read if they are missing.
    ''' </summary>
    Public ReadOnly Property CurrentDatabaseFolder() As String
        Get
            ' The parent folder is made first, then the database subfolder.
            If Directory.Exists(PreferenceFolder & "CurrentDatabase\") = False Then
                Directory.CreateDirectory(PreferenceFolder & "CurrentDatabase\")
            End If
            If Directory.Exists(PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\") = False Then
                Directory.CreateDirectory(PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\")
            End If
            Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\"
        End Get

    End Property
    ''' <summary>
    ''' This and the similar file-name properties only build a path under the current database
    ''' folder. They never create the file; only the folders are created, as a side effect of
    ''' reading CurrentDatabaseFolder.
    ''' </summary>
    Public ReadOnly Property AvailUsersFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".AvailUsers.xml"
        End Get

    End Property
    ''' <summary>
    ''' The pick-list name becomes part of the file name, so each pair of entity and pick list gets
    ''' its own file.
    ''' </summary>
    Public ReadOnly Property PanelCustom1FileName(ByVal sEntityName As String, ByVal PickListname As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & "." & PickListname & ".PanelCustom1.xml"
        End Get

    End Property
    Public ReadOnly Property PanelCustom2FileName(ByVal sEntityName As String, ByVal PickListname As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & "." & PickListname & ".PanelCustom2.xml"
        End Get

    End Property
    Public ReadOnly Property ShowForFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".ShowFor.xml"
        End Get

    End Property
    ''' <summary>
    ''' The ".V5" part of the name keeps this file separate from option files with other suffixes in
    ''' the same folder.
    ''' </summary>
    Public ReadOnly Property OptionsFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".Options.V5.xml"
        End Get

    End Property
    Public ReadOnly Property YesNoFieldsFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".YesNoOptionsFields.xml"
        End Get

    End Property
    ''' <summary>
    ''' The enum names are inserted with ToString. Example: entity "Contact" with view mode X and
    ''' tab mode Y gives "Contact.X.Y.PanelLayouts.v5.xml".
    ''' </summary>
    Public ReadOnly Property PanelLayoutsFileName(ByVal sEntityName As String, ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & "." & EntityViewMode.ToString & "." & EntityTabMode.ToString & ".PanelLayouts.v5.xml"
        End Get
    End Property
    ''' <summary>
    ''' The stored value is a bare layout file name, kept under the config key
    ''' "CurrentDetailsLayoutFileName.&lt;database&gt;.&lt;entity&gt;.&lt;view mode&gt;".
    ''' </summary>
    Public Property CurrentDetailsLayoutFileName(ByVal sEntityName As String, ByVal sViewMode As String) As String
        Get
            Dim FileReturn As String
            Dim oFileInfo As FileInfo
            ' The getter proper-cases the entity and the view mode before building the key.
            sEntityName = Gallanex.Common.Utilities.Strings.ProperCase(sEntityName)
            sViewMode = Gallanex.Common.Utilities.Strings.ProperCase(sViewMode)

            FileReturn = GetValue("CurrentDetailsLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sViewMode)
            ' When no layout has been recorded, the default name is chosen and saved at once, so
            ' the next read finds it.
            If Gallanex.Common.Utilities.Strings.ProperCase(FileReturn) = String.Empty Then
                FileReturn = "Basic Data Entry.dly"
                SetValue("CurrentDetailsLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sViewMode, FileReturn)
            End If

            ' If a shared folder exists but the chosen layout is not in its entity subfolder, the
            ' first *.dly file found there is returned instead. This substitute is returned but
            ' not saved.
            If Directory.Exists(PreferenceFolderShared) AndAlso File.Exists(PreferenceFolderShared & sEntityName & "\" & FileReturn) = False Then
                ' The loop takes the first file enumerated and stops. If there are no .dly files,
                ' the stored or default name is kept.
                For Each oFileInfo In New DirectoryInfo((PreferenceFolderShared & sEntityName)).GetFiles("*.dly")
                    FileReturn = oFileInfo.Name
                    Exit For
                Next
            End If

            Return FileReturn
        End Get

        Set(ByVal Value As String)
            SetValue("CurrentDetailsLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sViewMode, Value)
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as the details layout, but without proper-casing. The default is "Basic Column
    ''' Layout.layout" and is saved on the first read.
    ''' </summary>
    Public Property CurrentGridExLayoutFileName(ByVal sEntityName As String, ByVal sEntityViewMode As String) As String
        Get
            Dim FileReturn As String
            FileReturn = GetValue("CurrentGridExLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sEntityViewMode)
            If FileReturn = String.Empty Then
                FileReturn = "Basic Column Layout.layout"
                SetValue("CurrentGridExLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sEntityViewMode, FileReturn)
            End If

            Return FileReturn
        End Get

        Set(ByVal Value As String)
            SetValue("CurrentGridExLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sEntityViewMode, Value)
        End Set
    End Property
    ''' <summary>
    ''' The folder sits under the workgroup path from the host framework's supplemental file
    ''' manager, with the entity name in lower case. It is created if missing and returned without a
    ''' trailing backslash.
    ''' </summary>
    Public ReadOnly Property PreferenceFolderSharedPivotLayouts(ByVal HostFramework As ActFramework, ByVal entityname As String) As String
        Get
            Dim TemplateDirectory As String
            TemplateDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\_Pivot Layouts\" & entityname.ToLower

            If Directory.Exists(TemplateDirectory) = False Then
                Directory.CreateDirectory(TemplateDirectory)
            End If

            Return TemplateDirectory
        End Get
    End Property
    ''' <summary>
    ''' Same layout as the pivot folder but under "_Chart Layouts". Callers add their own "\" before
    ''' a file name.
    ''' </summary>
    Public ReadOnly Property PreferenceFolderSharedChartLayouts(ByVal HostFramework As ActFramework, ByVal entityname As String) As String
        Get
            Dim TemplateDirectory As String
            TemplateDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\_Chart Layouts\" & entityname.ToLower

            If Directory.Exists(TemplateDirectory) = False Then
                Directory.CreateDirectory(TemplateDirectory)
            End If

            Return TemplateDirectory
        End Get

    End Property
    ''' <summary>
    ''' Unlike the details and grid layouts, this stores a full path. The default is the shared
    ''' pivot folder plus "\Created Date - By Manager.piv", saved on the first read.
    ''' </summary>
    Public Property CurrentPivotLayoutFile(ByVal HostFramework As ActFramework, ByVal sEntityName As String) As String
        Get
            Dim FileReturn As String
            FileReturn = GetValue("CurrentPivotLayoutFileName." & CurrentDatabaseName & "." & sEntityName)
            If FileReturn = String.Empty Then
                ' Reading the shared pivot folder here also creates it, so the default path always
                ' points into an existing folder.
                FileReturn = PreferenceFolderSharedPivotLayouts(HostFramework, sEntityName) & "\Created Date - By Manager.piv"
                SetValue("CurrentPivotLayoutFileName." & CurrentDatabaseName & "." & sEntityName, FileReturn)
            End If
            Return FileReturn
        End Get
        Set(ByVal Value As String)
            SetValue("CurrentPivotLayoutFileName." & CurrentDatabaseName & "." & sEntityName, Value)
        End Set
    End Property
    ''' <summary>
    ''' The default chart file name includes the entity name. Example: entity "Contact" gives
    ''' "&lt;chart folder&gt;\Contact created - Bar Chart.cht".
    ''' </summary>
    Public Property CurrentChartLayoutFile(ByVal HostFramework As ActFramework, ByVal sEntityName As String) As String
        Get
            Dim FileReturn As String
            FileReturn = GetValue("CurrentChartLayoutFileName." & CurrentDatabaseName & "." & sEntityName)
            If FileReturn = String.Empty Then
                FileReturn = PreferenceFolderSharedChartLayouts(HostFramework, sEntityName) & "\" & sEntityName & " created - Bar Chart.cht"
                SetValue("CurrentChartLayoutFileName." & CurrentDatabaseName & "." & sEntityName, FileReturn)
            End If
            Return FileReturn
        End Get
        Set(ByVal Value As String)
            SetValue("CurrentChartLayoutFileName." & CurrentDatabaseName & "." & sEntityName, Value)
        End Set
    End Property

    ''' <summary>
    ''' The config file lives directly in PreferenceFolder, not per database, so one file serves
    ''' every database. Per-database settings carry the database name inside their keys.
    ''' </summary>
    Public ReadOnly Property ConfigFilename() As String
        Get
            Return Me.PreferenceFolder & "Gallanex.UI.Impact.v5.Config.xml"
        End Get
    End Property
    ''' <summary>
    ''' The navigation bar layout files are kept per database, beside the other per-database files.
    ''' </summary>
    Public ReadOnly Property NavBarLayoutFactoryFileName() As String
        Get
            Return Me.CurrentDatabaseFolder & "NavBarLayoutFactory.V2010.xml"
        End Get
    End Property
    Public ReadOnly Property NavBarLayoutFileName() As String
        Get
            Return Me.CurrentDatabaseFolder & "NavBarLayout.V2010.xml"
        End Get
    End Property
    Public ReadOnly Property NavBarLayoutFileNameV5() As String
        Get
            Return Me.CurrentDatabaseFolder & "NavBarLayout.V5.xml"
        End Get
    End Property
    Public ReadOnly Property NavBarOutlookLayoutFileNameV5() As String
        Get
            Return Me.CurrentDatabaseFolder & "NavBarOutkookLayout.V5.xml"
        End Get
    End Property
    Public ReadOnly Property NavBarOutlookLayoutFileName() As String
        Get
            Return Me.CurrentDatabaseFolder & "NavBarOutLookLayout.V2010.xml"
        End Get
    End Property
    ''' <summary>
    ''' Each colour setter updates the field and saves the ARGB integer through SetValue. SetValue
    ''' only writes the file when the stored text differs.
    ''' </summary>
    Public Property FormulaResultsNonActiveBackground() As Color
        Get
            Return _FormulaResultsNonActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaResultsNonActiveBackground = Value
            ' ToArgb gives an Integer that is converted to the String parameter. The constructor
            ' reads it back with CInt and Color.FromArgb.
            SetValue("FormulaResultsNonActiveBackground", Value.ToArgb)
        End Set
    End Property
    Public Property FormulaFieldNonActiveBackground() As Color
        Get
            Return _FormulaFieldNonActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaFieldNonActiveBackground = Value
            SetValue("FormulaFieldNonActiveBackground", Value.ToArgb)
        End Set
    End Property
    Public Property FormulaResultsActiveBackground() As Color
        Get
            Return _FormulaResultsActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaResultsActiveBackground = Value
            SetValue("FormulaResultsActiveBackground", Value.ToArgb)
        End Set
    End Property
    Public Property FormulaFieldActiveBackground() As Color
        Get
            Return _FormulaFieldActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaFieldActiveBackground = Value
            SetValue("FormulaFieldActiveBackground", Value.ToArgb)
        End Set
    End Property
    ''' <summary>
    ''' Calendar files live in the shared folder, and the Calendar subfolder is created whenever
    ''' this path is read.
    ''' </summary>
    Public ReadOnly Property xmlFileNameCalendarTypesProjects() As String
        Get
            If Directory.Exists(PreferenceFolderShared & "Calendar\") = False Then
                Directory.CreateDirectory(PreferenceFolderShared & "Calendar\")
            End If
            Return PreferenceFolderShared & "Calendar\CalendarTypesProjects.xml"
        End Get
    End Property
    Public ReadOnly Property xmlFileNameCalendarTypesEditForm() As String
        Get
            If Directory.Exists(PreferenceFolderShared & "Calendar\") = False Then
                Directory.CreateDirectory(PreferenceFolderShared & "Calendar\")
            End If
            Return PreferenceFolderShared & "Calendar\CalendarTypesEditForm.xml"
        End Get
    End Property
    ''' <summary>
    ''' Runs the main constructor with no database name. Only when that run created a brand-new
    ''' config file does it turn some defaults to FALSE.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal isSmartNotes As Boolean)
        Me.New(sPreferenceFolder, sPreferenceFolderShared, String.Empty)
        ' lFirstTimeCreatingPreferences was set inside the chained constructor, so this check sees
        ' whether that constructor had to create the file.
        If lFirstTimeCreatingPreferences = True Then
            SetValue("ACTOLDDBMode", "FALSE")
            SetValue("ACTOLDDBMode", "FALSE")
            SetValue("PhoneButtonSwitch", "FALSE")
            SetValue("EmailButtonSwitch", "FALSE")
            SetValue("NavBarSwitch", "FALSE")
        End If
    End Sub
    ''' <summary>
    ''' Order matters: PreferenceFolder before CurrentDatabaseName, whose setter builds on it; both
    ''' before the migration and config steps, which use those paths.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String)
        Dim nc As Color
        ' Every failure in the constructor is logged and swallowed, so an instance can come back
        ' with the config only partly loaded or with default colours.
        Try
            'Get the Preference Folder
            PreferenceFolder = sPreferenceFolder
            'Set the current Database
            Me.CurrentDatabaseName = CurrentDatabaseName

            ' The supplied shared root gets "\Gallanex\Toolkit\" appended. The one-time copy of
            ' "Layouts\_Toolkit" from the same root runs only when the Toolkit folder does not
            ' exist yet.
            If sPreferenceFolderShared <> String.Empty Then
                'Get the Preference Folder
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\"
                If Computer.FolderExists(PreferenceFolderShared) = False Then
                    'Create the folder
                    Directory.CreateDirectory(PreferenceFolderShared)
                    'Find the Layouts Toolkit
                    Dim sLayoutsToolkitFolder As String = PreferenceFolderShared.Substring(0, PreferenceFolderShared.LastIndexOf("Gallanex\Toolkit"))
                    ' Example: shared root "D:\WG" gives PreferenceFolderShared
                    ' "D:\WG\Gallanex\Toolkit\". Cutting at the last "Gallanex\Toolkit" gives back
                    ' "D:\WG\", and the Layouts\_Toolkit folder is looked for under it.
                    sLayoutsToolkitFolder &= "\Layouts\_Toolkit\"
                    If Computer.FolderExists(sLayoutsToolkitFolder) Then
                        ' The source folder is deleted only when the helper reports a successful
                        ' copy, so a failed copy leaves the original in place.
                        If Computer.CopyDirectory(sLayoutsToolkitFolder, PreferenceFolderShared, False) = True Then
                            'Delete the Layouts Toolkit
                            Directory.Delete(sLayoutsToolkitFolder, True)
                            ' Removes the "Users Preferences" subfolder from the freshly copied
                            ' Toolkit folder.
                            If Directory.Exists((PreferenceFolderShared & "Users Preferences\")) Then Directory.Delete((PreferenceFolderShared & "Users Preferences\"), True)
                        End If
                    End If

                End If
            End If

            'If the original database directory from old version of MFS preference folder exists, then creat the current database directory from the CustomViews directory
            If Directory.Exists(PreferenceFolder & "CustomViews\") AndAlso File.Exists(PreferenceFolder & "CustomViews\CustomViews.xml") Then
                ' The old CustomViews folder is moved only when its CustomViews.xml is present.
                ' Its contents go into CurrentDatabase, and the source is deleted only after a
                ' successful copy.
                If Computer.CopyDirectory(PreferenceFolder & "CustomViews\", PreferenceFolder & "CurrentDatabase\", False) = True Then
                    Directory.Delete(PreferenceFolder & "CustomViews\", True)
                End If
                'Move the MathFunctions from the PreferenceFolder to the CurrentDatabase
                If Computer.CopyDirectory(PreferenceFolder & "MathFunctions\", PreferenceFolder & "CurrentDatabase\", False) = True Then
                    ' The MathFunctions folder is moved into CurrentDatabase the same way, but
                    ' only inside the CustomViews check, so it is not moved on its own.
                    Directory.Delete(PreferenceFolder & "MathFunctions\", True)
                End If
            End If


            ' A missing config file marks a first run and is replaced by the full default set
            ' before it is read.
            If File.Exists(Me.ConfigFilename) = False Then
                'Create the Config File
                Me.lFirstTimeCreatingPreferences = True
                CreateConfigXMlFile()
            End If

            'Read the Preferences using the ADO.Net DataSet
            Try
                ' Rows.Find in GetValue and SetValue needs a primary key. Setting it on
                ' PreferenceName after ReadXml makes name lookups work however the file was
                ' written.
                oDataSetConfig.ReadXml(Me.ConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                'Delete this file and recreate.
                File.Delete(Me.ConfigFilename)
                ' An unreadable file is deleted and rebuilt from defaults, so the user's earlier
                ' settings are lost. The first-run flag is not set on this path.
                CreateConfigXMlFile()
                ' Reset clears any tables or schema left by the failed read before the new file is
                ' loaded into the same DataSet.
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(Me.ConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

            ' Colours are stored as ARGB integers in text form. Example: LightYellow is stored as
            ' -32, and Color.FromArgb(-32) gives LightYellow again.
            If GetValue("FormulaFieldActiveBackground") <> String.Empty Then
                ' Assigning through the property calls SetValue with the same ARGB text, which
                ' matches the stored row, so no file write happens. Non-numeric text makes CInt
                ' throw, and the outer Catch leaves the remaining colours at their defaults.
                FormulaFieldActiveBackground = Color.FromArgb(CInt(GetValue("FormulaFieldActiveBackground")))
            End If
            If GetValue("FormulaResultsActiveBackground") <> String.Empty Then
                FormulaResultsActiveBackground = Color.FromArgb(CInt(GetValue("FormulaResultsActiveBackground")))
            End If
            If GetValue("FormulaFieldNonActiveBackground") <> String.Empty Then
                FormulaFieldNonActiveBackground = Color.FromArgb(CInt(GetValue("FormulaFieldNonActiveBackground")))
            End If
            If GetValue("FormulaResultsNonActiveBackground") <> String.Empty Then
                FormulaResultsNonActiveBackground = Color.FromArgb(CInt(GetValue("FormulaResultsNonActiveBackground")))
            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

#Region " Config "
    ''' <summary>
    ''' Writes a new default config file and overwrites any existing one. It does not reload
    ''' oDataSetConfig, so the constructor reads the file after calling this.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        'Create the Config File
        Dim dsConfig As New DataSet
        ' The id column is numbered automatically but is never used for lookups; all lookups use
        ' PreferenceName.
        Dim dcConfigID As DataColumn
        With dsConfig
            Dim dtConfig As New DataTable(ConfigTableName)
            'Define the table
            dcConfigID = dtConfig.Columns.Add("id", Type.GetType("System.Int32"))
            dcConfigID.AutoIncrement = True
            dtConfig.Columns.Add("PreferenceName", Type.GetType("System.String"))
            dtConfig.Columns.Add("PreferenceValue", Type.GetType("System.String"))
            ' With PreferenceName as the key, adding the same name twice throws, so every name in
            ' the list below must be unique.
            dtConfig.PrimaryKey = New DataColumn() {dtConfig.Columns("PreferenceName")}

            'Populate the table with default Values
            Dim myRow As DataRow
            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "MasterSwitch" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "SharedPreferences" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACTOLDDBMode" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "EntityDataMode" : myRow("PreferenceValue") = "0"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "SubEntity.ListView.EditMode" : myRow("PreferenceValue") = "0"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "SubEntity.DetailsView.EditMode" : myRow("PreferenceValue") = "0"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "VirtualMode.CutOverCount" : myRow("PreferenceValue") = "1000"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "VirtualMode.Switch" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "View.AutoRefresh" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "View.AutoRefreshMinutes" : myRow("PreferenceValue") = "30"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "MultipleEditFormsSwitch" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "NavBarSwitch" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "NavBarStyle" : myRow("PreferenceValue") = "ACT"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "LookupManagerSwitch" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "CustomFormsSwitch" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "GallanexTabControlSwitch" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            ' A semicolon-separated list of form type names that ends with a semicolon. It is
            ' stored as one string.
            myRow("PreferenceName") = "CustomFormsToByPass" : myRow("PreferenceValue") = "Gallanex.UI.Toolkit.frmAbout;Gallanex.UI.Toolkit.frmWelcome;Janus.Windows.UI.Dock.Internal.JNSBZ;System.Windows.Forms.PropertyGridInternal;"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "RenameViewsSwitch" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "EmailButtonSwitch" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "PhoneButtonSwitch" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "DesignerToolbarSwitch" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "DefaultColorScheme" : myRow("PreferenceValue") = "Office - 2007"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "DefaultColorSchemeName" : myRow("PreferenceValue") = "Blue"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "DefaultColorScheme.v5" : myRow("PreferenceValue") = "Office - 2007"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "DefaultColorSchemeName.v5" : myRow("PreferenceValue") = "Custom"
            dtConfig.Rows.Add(myRow)


            myRow = dtConfig.NewRow()
            ' Settings with no default are stored as empty strings. GetValue returns an empty
            ' string for these, just as it does for names that are missing.
            myRow("PreferenceName") = "TextMsgCarrier" : myRow("PreferenceValue") = ""
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "IdenticalPreferenceFolder" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "AttachCompanyOnNew" : myRow("PreferenceValue") = ""
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "AttachCurrentContactOnNew" : myRow("PreferenceValue") = ""
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "AttachCurrentCompanyOnNew" : myRow("PreferenceValue") = ""
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "AttachCurrentGroupOnNew" : myRow("PreferenceValue") = ""
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "AttachCurrentOpportunityOnNew" : myRow("PreferenceValue") = ""
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "PanelBackNextSwitch" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "PanelIntelliFindSwitch" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "IntelliFindSwitch" : myRow("PreferenceValue") = "FALSE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACTViewToolbarSwitch" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACTStatusToolbarSwitch" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "Toolbar.Visible" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACT.Entity.Contact.Text" : myRow("PreferenceValue") = "Contact"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACT.Entity.Group.Text" : myRow("PreferenceValue") = "Group"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACT.Entity.Company.Text" : myRow("PreferenceValue") = "Company"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACT.Entity.Opportunity.Text" : myRow("PreferenceValue") = "Opportunity"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACT.Entity.Task.Text" : myRow("PreferenceValue") = "Activity"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACT.Entity.Calendar.Text" : myRow("PreferenceValue") = "Calendar"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACT.Entity.Dashboard.Text" : myRow("PreferenceValue") = "Dashboard"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACT.Entity.Report.Text" : myRow("PreferenceValue") = "Reports"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "ACT.Entity.Search.Text" : myRow("PreferenceValue") = "Search"
            dtConfig.Rows.Add(myRow)

            'Enable Administrator form sync
            myRow = dtConfig.NewRow()
            ' The form sync and edit settings start out empty, except AdminFormSync, which starts
            ' as "TRUE".
            myRow("PreferenceName") = "AdminFormSync" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "UserFormSync" : myRow("PreferenceValue") = String.Empty
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "TeamFormSync" : myRow("PreferenceValue") = String.Empty
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "RoleFormSync" : myRow("PreferenceValue") = String.Empty
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "UserFormEdit" : myRow("PreferenceValue") = String.Empty
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "TeamFormEdit" : myRow("PreferenceValue") = String.Empty
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "RoleFormEdit" : myRow("PreferenceValue") = String.Empty
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            ' The value column is a string, so each ARGB integer is stored as its text form. These
            ' defaults match the colour fields at the top of the class.
            myRow("PreferenceName") = "FormulaResultsNonActiveBackground" : myRow("PreferenceValue") = System.Drawing.Color.WhiteSmoke.ToArgb
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "FormulaFieldNonActiveBackground" : myRow("PreferenceValue") = System.Drawing.Color.WhiteSmoke.ToArgb
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "FormulaResultsActiveBackground" : myRow("PreferenceValue") = System.Drawing.Color.LightGreen.ToArgb
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "FormulaFieldActiveBackground" : myRow("PreferenceValue") = System.Drawing.Color.LightYellow.ToArgb
            dtConfig.Rows.Add(myRow)

            ''Toolkit
            myRow = dtConfig.NewRow()
            ' The timer defaults pair each threshold time with an ARGB colour stored as text, in
            ' the same form as the formula colours.
            myRow("PreferenceName") = "AutoRunTimer" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "RoundTimer" : myRow("PreferenceValue") = "1"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "Thres1Time" : myRow("PreferenceValue") = "0"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "Thres1Color" : myRow("PreferenceValue") = System.Drawing.Color.White.ToArgb
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "Thres2Time" : myRow("PreferenceValue") = "0"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "Thres2Color" : myRow("PreferenceValue") = System.Drawing.Color.LightYellow.ToArgb
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "Thres3Time" : myRow("PreferenceValue") = "0"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "Thres3Color" : myRow("PreferenceValue") = System.Drawing.Color.Tomato.ToArgb
            dtConfig.Rows.Add(myRow)

            'Pull/Display contact fields
            myRow = dtConfig.NewRow()
            ' These two defaults are stored the same way as the rest; this method does not read
            ' them.
            myRow("PreferenceName") = "PullContactFields" : myRow("PreferenceValue") = "TRUE"
            dtConfig.Rows.Add(myRow)

            myRow = dtConfig.NewRow()
            myRow("PreferenceName") = "DisplayContactFields" : myRow("PreferenceValue") = "Prefix"
            dtConfig.Rows.Add(myRow)


            'Add the Table to the dataset
            dsConfig.Tables.Add(dtConfig)

            'save the dataset to XML
            dsConfig.WriteXml(Me.ConfigFilename, XmlWriteMode.WriteSchema)

            'Remove the old table, (this is so the schema does not import later)
            dsConfig.Tables.Remove(dtConfig)

            ' The table has already been written and removed from the set, so disposing the set
            ' does not touch the live oDataSetConfig.
            dsConfig.Dispose()

        End With
    End Sub
    ''' <summary>
    ''' Returns the stored text, or an empty string when the name is missing or its value is DBNull.
    ''' It returns Nothing only when the lookup itself fails, for example when the config table
    ''' never loaded.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String
        Dim myRow As DataRow
        Try
            ' The name is trimmed before the lookup, to match SetValue, which stores names
            ' trimmed.
            myRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If myRow Is Nothing Then Return String.Empty
            If myRow("PreferenceValue") Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return CType(myRow("PreferenceValue"), String)
            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' Callers in this class compare the result with String.Empty. VB string equality
            ' treats Nothing as equal to an empty string, so they take the "not set" branch.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Adds or updates one setting and saves the whole config file only when something changed. It
    ''' returns Value on success and Nothing on failure.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Dim bUpdate As Boolean
        Dim myRow As DataRow
        Try
            bUpdate = False
            myRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            ' An unknown name becomes a new row, so callers can add settings that
            ' CreateConfigXMlFile never wrote.
            If myRow Is Nothing Then
                myRow = Me.oDataSetConfig.Tables(ConfigTableName).NewRow
                myRow("PreferenceName") = AttributeName.Trim
                myRow("PreferenceValue") = Value
                ' The row is added to Tables(0), which is the same table as ConfigTableName in
                ' files built by CreateConfigXMlFile.
                Me.oDataSetConfig.Tables(0).Rows.Add(myRow)
                bUpdate = True
            Else
                ' The DBNull test runs first, and OrElse skips the string comparison for it. An
                ' unchanged value leaves bUpdate False and the file untouched.
                If myRow("PreferenceValue") Is DBNull.Value OrElse Not myRow("PreferenceValue") = Value Then
                    myRow("PreferenceValue") = Value
                    bUpdate = True
                End If
            End If

            If bUpdate = True Then
                'Save it
                Dim nTryCount As Integer
                nTryCount = 0
                ' The loop waits at most about 1.1 seconds: the count goes from 1 to 11 with a 100
                ' ms sleep each time. After that it writes anyway.
                While Computer.FileInUse(Me.ConfigFilename) = True
                    System.Threading.Thread.Sleep(100)
                    nTryCount += 1
                    If nTryCount > 10 Then
                        Exit While
                    End If
                End While
                ' The write saves the whole in-memory config, so every pending change to other
                ' rows is saved with this one.
                Me.oDataSetConfig.WriteXml(Me.ConfigFilename)
            End If

            Return Value

        Catch ex As Exception
            ' On any failure it waits five seconds and tries the write once more. The method still
            ' returns Nothing even if this second write succeeds.
            Threading.Thread.Sleep(5000)
            Try
                Me.oDataSetConfig.WriteXml(Me.ConfigFilename)
            Catch exFinal As Exception
                LogError.Write(exFinal, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function
#End Region

#Region " Math Functions DataSet "
    ''' <summary>
    ''' The argument may be a full file path or an entity name. Example: "Contact" becomes
    ''' PreferenceFolderShared &amp; "Contact\MathFunctions.xml".
    ''' </summary>
    Public Function GetMathFunctionsDataSet(ByVal EntityName As String) As DataSet
        Dim sReturn As String = String.Empty
        Dim FileName As String
        If File.Exists(EntityName) Then
            FileName = EntityName
        Else
            FileName = Me.PreferenceFolderShared & EntityName & "\MathFunctions.xml"
        End If
        Return GetMathFunctionsDataSet(New IO.FileInfo(FileName))
    End Function
    ''' <summary>
    ''' Returns the formula table for a file, creating an empty file when there is none. Older files
    ''' are upgraded in memory by adding missing columns with default values.
    ''' </summary>
    Public Function GetMathFunctionsDataSet(ByVal fi As FileInfo) As DataSet
        Dim dataset As DataSet
        Try

            ' A missing file is replaced by a new empty file that includes the schema, and the
            ' empty dataset is returned.
            If Not File.Exists(fi.FullName) Then
                dataset = CreateMathFunctionsDataset(fi.FullName)

            Else             ' read the XML file 
                dataset = New DataSet
                dataset.ReadXml(fi.FullName, XmlReadMode.Auto)

                ' A file that parses but holds no tables returns Nothing rather than an empty
                ' dataset, so callers must check for both.
                If dataset.Tables.Count = 0 Then
                    Return Nothing
                End If

                'Add "OrderID" column if it does not exist
                If dataset.Tables(0).Columns("OrderID") Is Nothing Then
                    ' OrderID is added with no value filled in, so existing rows keep DBNull
                    ' there.
                    dataset.Tables(0).Columns.Add("OrderID", GetType(System.Int32))
                End If
                'Add "RunonStartup" column if it does not exist
                If dataset.Tables(0).Columns("RunonStartup") Is Nothing Then
                    ' Existing rows get RunonStartup False. ActiveFieldChanged gets True below,
                    ' and the two form events get False.
                    dataset.Tables(0).Columns.Add("RunonStartup", GetType(System.Boolean))
                    For Each oRow As DataRow In dataset.Tables(0).Rows
                        oRow("RunonStartup") = False
                    Next
                End If

                'Add "ActiveFieldChanged" column if it does not exist
                If dataset.Tables(0).Columns("ActiveFieldChanged") Is Nothing Then
                    dataset.Tables(0).Columns.Add("ActiveFieldChanged", GetType(System.Boolean))
                    For Each oRow As DataRow In dataset.Tables(0).Rows
                        oRow("ActiveFieldChanged") = True
                    Next
                End If

                'Add "ActiveFormClose" column if it does not exist
                If dataset.Tables(0).Columns("ActiveFormClose") Is Nothing Then
                    dataset.Tables(0).Columns.Add("ActiveFormClose", GetType(System.Boolean))
                    For Each oRow As DataRow In dataset.Tables(0).Rows
                        oRow("ActiveFormClose") = False
                    Next
                End If

                'Add "ActiveFormOpen" column if it does not exist
                If dataset.Tables(0).Columns("ActiveFormOpen") Is Nothing Then
                    dataset.Tables(0).Columns.Add("ActiveFormOpen", GetType(System.Boolean))
                    For Each oRow As DataRow In dataset.Tables(0).Rows
                        oRow("ActiveFormOpen") = False
                    Next
                End If

                'update add [ ] in formula
                For Each oRow As DataRow In dataset.Tables(0).Rows
                    ' Three known formulas stored without a leading RETURN are rewritten to start
                    ' with it. Other formulas are left as they are.
                    If oRow("Formula").ToString.Trim = "[TBL_PRODUCTS.Adjusted Price] * [TBL_PRODUCTS.Quantity]" Then
                        oRow("Formula") = "RETURN [TBL_PRODUCTS.Adjusted Price] * [TBL_PRODUCTS.Quantity]"
                    End If

                    If oRow("Formula").ToString.Trim = "(1.0 - ([TBL_PRODUCTS.Adjusted Price] / [TBL_PRODUCTS.Price]) ) * 100" Then
                        oRow("Formula") = "RETURN (1.0 - ([TBL_PRODUCTS.Adjusted Price] / [TBL_PRODUCTS.Price]) ) * 100" & vbTab
                    End If

                    If oRow("Formula").ToString.Trim = "[TBL_PRODUCTS.Price] - ([TBL_PRODUCTS.Price] * ([TBL_PRODUCTS.Discount]/100))" Then
                        oRow("Formula") = "RETURN [TBL_PRODUCTS.Price] - ([TBL_PRODUCTS.Price] * ([TBL_PRODUCTS.Discount]/100))"
                    End If

                Next
                ' The upgrades are made in memory only; they reach the file when
                ' SaveMathFunctionsDataSet is called.
                Return dataset
            End If

        Catch ex As Exception
            ' can't process, create empty dataset
            dataset = CreateMathFunctionsDataset(fi.FullName)
        End Try
        ' The Catch calls CreateMathFunctionsDataset on the same path, so any failure while
        ' reading or upgrading replaces the file on disk with an empty one.
        Return dataset
    End Function
    ''' <summary>
    ''' Always writes to the entity's shared MathFunctions.xml, even if the dataset was loaded
    ''' through the full-path overload.
    ''' </summary>
    Public Sub SaveMathFunctionsDataSet(ByVal dataset As DataSet, ByVal Entityname As String)
        Dim FileName As String = Me.PreferenceFolderShared & Entityname & "\MathFunctions.xml"
        Try
            Dim nTryCount As Integer
            nTryCount = 0
            ' This is the same wait as in SetValue, at most about 1.1 seconds, and the write is
            ' tried either way.
            While Computer.FileInUse(FileName) = True
                System.Threading.Thread.Sleep(100)
                nTryCount += 1
                If nTryCount > 10 Then
                    Exit While
                End If
            End While
            ' The schema is written with the data, so column types such as Guid and Boolean read
            ' back correctly.
            dataset.WriteXml(FileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveMathFunctionsDataSet")
        End Try
    End Sub
    ''' <summary>
    ''' Creates the table with every column the upgrade step expects, writes it as an empty file
    ''' with schema, and returns the dataset.
    ''' </summary>
    Public Function CreateMathFunctionsDataset(ByVal FileNameandPath As String) As DataSet
        Dim oDataSet As New DataSet
        Dim oDataTable As New DataTable("MathFunctions")
        With oDataSet
            Try

                oDataTable.Columns.Add("Active", Type.GetType("System.Boolean"))
                oDataTable.Columns.Add("RunonStartup", Type.GetType("System.Boolean"))
                oDataTable.Columns.Add("ActiveFieldChanged", Type.GetType("System.Boolean"))
                oDataTable.Columns.Add("ActiveFormClose", Type.GetType("System.Boolean"))
                oDataTable.Columns.Add("ActiveFormOpen", Type.GetType("System.Boolean"))
                oDataTable.Columns.Add("Name", Type.GetType("System.String"))
                oDataTable.Columns.Add("Guid", Type.GetType("System.Guid"))
                oDataTable.Columns.Add("ResultField", Type.GetType("System.String"))
                oDataTable.Columns.Add("Formula", Type.GetType("System.String"))
                oDataTable.Columns.Add("OverRideField", Type.GetType("System.String"))
                oDataTable.Columns.Add("OrderID", Type.GetType("System.Int32"))

                ' The table is added before the write, so the dataset returned after a failed
                ' write still has its columns.
                .Tables.Add(oDataTable)

                ' save in XML Format + Schema
                oDataSet.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)

                ' return empty DataSet table , as requested originally
                Return oDataSet

            Catch ex As Exception        ' can't process, create empty dataset
                Return oDataSet
            End Try
        End With

    End Function
#End Region

#Region " Modules options DataSet "
    ''' <summary>
    ''' The per-user file is named after the logged-on user's own contact record ID, under
    ''' "Gallanex\Impact\Users\" in the workgroup folder.
    ''' </summary>
    Public Function LoadModulesDataSet(ByVal HostFramework As ActFramework) As ModuleOptions.AvailViewsDataTable
        ' The per-user file lives under the workgroup folder, in a Users folder named by the
        ' literal path below.
        Dim UserID As String
        UserID = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
        Dim UsersViewOptionsFile As String
        ' Example: a record ID shown as "1234" gives "<workgroup>\...\Users\1234.xml".
        UsersViewOptionsFile = UserID & HostFramework.Contacts.GetMyRecord.ID.ToString() & ".xml"
        Return LoadModulesDataSet(HostFramework, UsersViewOptionsFile)
    End Function
    ''' <summary>
    ''' Loads or builds one user's view list in this order: fill old empty values, add the standard
    ''' views, drop custom-table views that no longer resolve, add new custom sub-entities, then
    ''' save. Any failure gives a new empty table.
    ''' </summary>
    Public Function LoadModulesDataSet(ByVal HostFramework As ActFramework, ByVal UsersViewOptionsFile As String) As ModuleOptions.AvailViewsDataTable
        Try
            ' SaveModulesDataSet writes without creating this folder, so a load has to run before
            ' a save.
            If Not Directory.Exists(Computer.JustPath((UsersViewOptionsFile))) Then
                Directory.CreateDirectory(Computer.JustPath((UsersViewOptionsFile)))
            End If

            'read the XML file
            Dim oModulesDataSet As New ModuleOptions.AvailViewsDataTable

            If File.Exists(UsersViewOptionsFile) Then
                ' The table is only filled when the file exists; on a first run it starts empty
                ' and is built entirely from the defaults below.
                oModulesDataSet.ReadXml(UsersViewOptionsFile)
                For Each oRow As System.Data.DataRow In oModulesDataSet
                    ' Rows from older files can have DBNull in newer columns. Each one gets a
                    ' default, and the display name falls back to the table name.
                    If oRow("ViewCustomTableDisplayName") Is System.DBNull.Value Then
                        oRow("ViewCustomTableDisplayName") = oRow("ViewCustomTableName")
                    End If
                    If oRow("MultiMonitor") Is System.DBNull.Value Then
                        oRow("MultiMonitor") = False
                    End If

                    If oRow("CalendarSwitch") Is System.DBNull.Value Then
                        oRow("CalendarSwitch") = False
                    End If
                    If oRow("CalendarDataEntryForm") Is System.DBNull.Value Then
                        oRow("CalendarDataEntryForm") = String.Empty
                    End If
                    If oRow("CalendarStartDate") Is System.DBNull.Value Then
                        oRow("CalendarStartDate") = String.Empty
                    End If
                    If oRow("CalendarEndDate") Is System.DBNull.Value Then
                        oRow("CalendarEndDate") = String.Empty
                    End If
                    If oRow("CalendarDescription") Is System.DBNull.Value Then
                        oRow("CalendarDescription") = String.Empty
                    End If

                Next
            End If
            'ADD NEW DEFAULT ACT VIEWS TO THE CURRENT DATASET
            AdddDefaultACTViews(oModulesDataSet)

            ' Rows cannot be deleted while the collection is being walked, so the keys of stale
            ' custom-table rows are collected first.
            Dim sCustomTablesToDelete As New ArrayList
            For Each oRow As ModuleOptions.AvailViewsRow In oModulesDataSet.Rows
                If oRow.ViewIsCustomTable = True Then
                    Dim MyEntityManager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
                    MyEntityManager = Nothing
                    ' A row is stale when no entity manager can be found for its table name.
                    ' Otherwise its display name is refreshed from the entity's current display
                    ' name.
                    MyEntityManager = CustomSubEntity.GetEntityManager(HostFramework, oRow.ViewCustomTableName)
                    If MyEntityManager Is Nothing Then
                        sCustomTablesToDelete.Add(oRow.ViewKey)
                    Else
                        oRow.ViewCustomTableDisplayName = MyEntityManager.ManagedEntity.DisplayName
                    End If

                End If
            Next
            Dim i As Integer
            ' Each pass deletes one matching row and stops the walk at once, and AcceptChanges
            ' then removes it before the next key is searched.
            For i = 0 To sCustomTablesToDelete.Count - 1 Step 1
                For Each oRow As ModuleOptions.AvailViewsRow In oModulesDataSet.Rows
                    If oRow.ViewKey = sCustomTablesToDelete(i) Then
                        oRow.Delete()
                        Exit For
                    End If
                Next
                oModulesDataSet.AcceptChanges()
            Next
            oModulesDataSet.AcceptChanges()

            'Add Gallanex Relationships to the AvailViews DataTable
            If HostFramework.IsLoggedOn = True Then
                ' Custom sub-entities are added only when the host framework reports a logged-on
                ' user.
                Dim cde As CustomEntities.CustomEntityDescriptor
                For Each cde In HostFramework.CustomEntities.GetCustomSubEntities
                    Dim bFound As Boolean = False
                    For Each oRow As ModuleOptions.AvailViewsRow In oModulesDataSet.Rows
                        ' Custom sub-entity views are keyed "Gallanex.UI.iCustomView_" followed
                        ' by the entity name. This key must match the one used for stale-row
                        ' pruning and the one RowsAdd checks, or duplicates appear.
                        If oRow.ViewKey = "Gallanex.UI.iCustomView_" & cde.Name Then
                            ' A view already in the list is left alone, so the user's changes to
                            ' it are kept.
                            bFound = True
                            Exit For
                        End If
                    Next
                    If bFound = False Then

                        ' Sub-entities whose names start with GALLANEX_EXTENDED, or that equal
                        ' GALLANEX_RELATION_ENTITY_NAME, are not offered as views. The
                        ' exception is when the file C:\GallanexDebug.txt exists.
                        If cde.Name.ToString.StartsWith(ACTData.GALLANEX_EXTENDED) And File.Exists("C:\GallanexDebug.txt") = False Then
                            'if it is gallanex data creation record is not open to extension
                            Continue For
                        ElseIf cde.Name.ToString = ACTData.GALLANEX_RELATION_ENTITY_NAME And File.Exists("C:\GallanexDebug.txt") = False Then
                            'if it is gallanex data creation record is not open to extension
                            Continue For
                        End If

                        Dim bContactDetails As Boolean = False
                        Dim bCompanyDetails As Boolean = False
                        Dim bGroupDetails As Boolean = False
                        Dim bOppDetails As Boolean = False
                        ' ParentEntity is tested as bit flags, in the mapping this code uses: 1
                        ' contact, 2 group, 4 company, 8 opportunity. Example: 5 (1+4) turns on
                        ' the contact and company flags.
                        If (CInt(cde.ParentEntity) And 1) = 1 Then bContactDetails = True
                        If (CInt(cde.ParentEntity) And 4) = 4 Then bCompanyDetails = True
                        If (CInt(cde.ParentEntity) And 2) = 2 Then bGroupDetails = True
                        If (CInt(cde.ParentEntity) And 8) = 8 Then bOppDetails = True
                        ' The new row gets the same key tested above, is marked as a custom table,
                        ' and is named after the entity's display name.
                        Me.RowsAdd(oModulesDataSet, cde.DisplayName, "Gallanex.UI.iCustomView".ToString & "_" & cde.Name, True, False, True, cde.Name, cde.DisplayName, bContactDetails, bCompanyDetails, bGroupDetails, bOppDetails)
                    End If
                Next
            End If
            oModulesDataSet.AcceptChanges()
            Try
                ' The merged list is written back with its schema on every load. A failed write is
                ' logged, and the list is still returned.
                oModulesDataSet.WriteXml(UsersViewOptionsFile, System.Data.XmlWriteMode.WriteSchema)
            Catch exFile As Exception
                LogError.Write(exFile, "LoadModulesDataSet:WriteXml")
            End Try
            Return oModulesDataSet
        Catch ex As Exception
            LogError.Write(ex, "LoadModulesDataSet")

        End Try
        ' Reached only when the outer Try fails, so the caller always gets a table, even if it is
        ' empty.
        Return New ModuleOptions.AvailViewsDataTable
    End Function
    ''' <summary>
    ''' Adds each standard view only when its key is not already present, so existing rows and the
    ''' user's changes to them are kept.
    ''' </summary>
    Private Sub AdddDefaultACTViews(ByVal AvailViews As ModuleOptions.AvailViewsDataTable)
        Try
            'Add ACT Calendar if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.ICalendarView") Is Nothing Then
                ' Rows.Find works on the view key because the typed table is keyed on ViewKey,
                ' which is also what FindByViewKey in RowsAdd uses.
                RowsAdd(AvailViews, "Calendar View", "Act.UI.ICalendarView".ToString, True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            'Add ACT Company List if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.ICompanyListView") Is Nothing Then
                RowsAdd(AvailViews, "Company List", "Act.UI.ICompanyListView".ToString, True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            'Add ACT Contact List if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.IContactListView") Is Nothing Then
                RowsAdd(AvailViews, "Contact List", "Act.UI.IContactListView".ToString, True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            'Add ACT Dashboads if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.IDashboardView") Is Nothing Then
                RowsAdd(AvailViews, "Dashboards", "Act.UI.IDashboardView".ToString, True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            'Add ACT Group List if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.IGroupListView") Is Nothing Then
                RowsAdd(AvailViews, "Group List", "Act.UI.IGroupListView".ToString, True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            'Add ACT History List if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.IHistoryListView") Is Nothing Then
                ' The History, Note and Relationship entries are added with ListView False; the
                ' other standard views use True.
                RowsAdd(AvailViews, "History List", "Act.UI.IHistoryListView".ToString, False, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            'Add ACT Notes List if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.INotesListView") Is Nothing Then
                RowsAdd(AvailViews, "Note List", "Act.UI.INotesListView".ToString, False, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            'Add ACT Opportunity List if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.IOpportunityView") Is Nothing Then
                RowsAdd(AvailViews, "Opportunity List", "Act.UI.IOpportunityView".ToString, True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            'Add ACT Relation List if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.IRelationListView") Is Nothing Then
                RowsAdd(AvailViews, "Relationship List", "Act.UI.IRelationListView".ToString, False, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            'Add ACT Task List if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.ITaskView") Is Nothing Then
                RowsAdd(AvailViews, "Task List", "Act.UI.ITaskView".ToString, True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            'Add ACT Reports List if it does not Exist in the list already
            If AvailViews.Rows.Find("Act.UI.IReportListView") Is Nothing Then
                RowsAdd(AvailViews, "Reports Extended", "Act.UI.IReportListView".ToString, True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            ' Accepting changes marks the new rows as unchanged, so the deletion loop in
            ' LoadModulesDataSet can remove rows cleanly.
            AvailViews.AcceptChanges()
        Catch ex As Exception
            LogError.Write(ex, "AdddDefaultACTViews")
        End Try
    End Sub
    ''' <summary>
    ''' Writes to the same per-user path that the single-argument LoadModulesDataSet builds, named
    ''' by the logged-on user's record ID.
    ''' </summary>
    Public Sub SaveModulesDataSet(ByVal HostFramework As ActFramework, ByVal datatable As ModuleOptions.AvailViewsDataTable)
        Try

            Dim UserID As String
            UserID = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
            ' The folder is not created here; it must already exist, as it does after
            ' LoadModulesDataSet has run.
            datatable.WriteXml(UserID & HostFramework.Contacts.GetMyRecord().ID.ToString & ".xml", System.Data.XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveModulesDataSet")
        End Try
    End Sub
    ''' <summary>
    ''' Adds a view row only when its key is not already in the table, so repeated calls never
    ''' create duplicates.
    ''' </summary>
    Private Sub RowsAdd(ByVal DataTable As ModuleOptions.AvailViewsDataTable, ByVal ViewName As String, ByVal ViewKey As String, ByVal ListView As Boolean, ByVal MultiMonitor As Boolean, ByVal ViewIsCustomTable As Boolean, ByVal ViewCustomTableName As String, ByVal ViewCustomTableDisplayName As String, ByVal ContactDetails As Boolean, ByVal CompanyDetails As Boolean, ByVal GroupDetails As Boolean, ByVal OppDetails As Boolean)
        Dim NewRow As ModuleOptions.AvailViewsRow
        Try
            If DataTable.FindByViewKey(ViewKey) Is Nothing Then
                NewRow = CType(DataTable.NewRow, ModuleOptions.AvailViewsRow)
                NewRow.ViewName = ViewName
                NewRow.ViewKey = ViewKey
                NewRow.ListView = ListView
                NewRow.MultiMonitor = MultiMonitor
                NewRow.ViewIsCustomTable = ViewIsCustomTable
                NewRow.ViewCustomTableName = ViewCustomTableName
                NewRow.ViewCustomTableDisplayName = ViewCustomTableDisplayName
                NewRow.ContactDetails = ContactDetails
                NewRow.CompanyDetails = CompanyDetails
                NewRow.GroupDetails = GroupDetails
                NewRow.OppDetails = OppDetails
                DataTable.Rows.Add(NewRow)
            End If

        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failed add does not stop the caller from
            ' adding the remaining views.
            LogError.Write(ex, "RowsAdd")
        End Try
    End Sub
#End Region

End Class
