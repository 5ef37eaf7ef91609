' Keeps a user's add-on preferences as name/value rows in an XML-backed DataSet and builds the
' paths of the per-database layout and option files. The constructor prepares the folders, moves
' files from older folder layouts, creates a default config file when it is missing, loads it and
' applies the stored formula colours. GetValue and SetValue depend on that load, and each SetValue
' rewrites the whole file. Per-database paths sit under
' PreferenceFolder\CurrentDatabase\<CurrentDatabaseName>\, so the name should be set first. Math
' function and custom view tables live in separate XML files, and SyncSubEntitiesDataSet aligns
' custom view rows with the host framework's custom sub-entities.
Imports System.IO
Imports System.Xml
Imports System.Drawing.Imaging
Imports System.Data
Imports Act.Framework
Imports System.Windows.Forms
Imports Act.UI
Imports System.Drawing
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Shared.Collections


Public Class Preferences_Impact
    ''' <summary>
    ''' Name of the single table in the config file; GetValue and SetValue look rows up in it by
    ''' this name, and CreateConfigXMlFile creates it.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"
    Const PowerNotesTableName As String = "PowerNotes"

    ''' <summary>
    ''' Backing field for PreferenceFolder; its getter appends a trailing backslash to this field on
    ''' first read, so the stored value itself changes.
    ''' </summary>
    Private _PreferenceFolder As String = String.Empty

    Private _PreferenceFolderShared As String = String.Empty

    ''' <summary>
    ''' Empty until CurrentDatabaseName is set; while it is empty, per-database paths resolve to
    ''' PreferenceFolder plus CurrentDatabase\\, e.g. C:\Prefs\CurrentDatabase\\.
    ''' </summary>
    Private _CurrentDatabaseName As String = String.Empty

    ''' <summary>
    ''' Stored as the text TRUE or FALSE under the key SharedPreferences. A missing key reads as an
    ''' empty string, so the getter yields False; a config file made by CreateConfigXMlFile starts
    ''' with TRUE.
    ''' </summary>
    Public Property SharedPreferences() As Boolean
        Get

            Return IIf(Me.GetValue("SharedPreferences") = "TRUE", True, False)
        End Get

        Set(ByVal Value As Boolean)
            ' Each set goes through SetValue, which writes the whole config file at once.
            Me.SetValue("SharedPreferences", IIf(Value = True, "TRUE", "FALSE"))
        End Set
    End Property

    ''' <summary>
    ''' Defaults used until the constructor reads the stored ARGB values; they match the colours
    ''' CreateConfigXMlFile writes for a new file.
    ''' </summary>
    Private _FormulaFieldActiveBackground As Color = Color.LightYellow
    Private _FormulaResultsActiveBackground As Color = Color.LightGreen
    Private _FormulaFieldNonActiveBackground As Color = Color.WhiteSmoke
    Private _FormulaResultsNonActiveBackground As Color = Color.WhiteSmoke
    ''' <summary>
    ''' Holds the loaded config table; the constructor fills it, and GetValue and SetValue read and
    ''' change it.
    ''' </summary>
    Private oDataSetConfig As New System.Data.DataSet

    Private oDataSetACTForms As New System.Data.DataSet

    ''' <summary>
    ''' Set only when the constructor finds no config file and creates one; the three-argument
    ''' constructor reads it to apply its first-run values. It stays False when a corrupt file is
    ''' recreated in the read handler.
    ''' </summary>
    Private lFirstTimeCreatingPreferences As Boolean = False

    ''' <summary>
    ''' Example: set to C:\Prefs, it returns C:\Prefs\, which ConfigFilename and
    ''' CurrentDatabaseFolder append to directly.
    ''' </summary>
    Public Property PreferenceFolder() As String
        Get
            If Not _PreferenceFolder.EndsWith("\") Then
                _PreferenceFolder &= "\"
            End If
            Return _PreferenceFolder
        End Get
        Set(ByVal value As String)
            _PreferenceFolder = value
            ' The folder is created when the value is set; a creation failure is logged and the
            ' value is kept anyway.
            Try
                If Not Computer.FolderExists(_PreferenceFolder) Then
                    Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' Unlike PreferenceFolder, an empty value is returned as it is, with no separator
            ' added.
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

    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get

        Set(ByVal Value As String)
            ' Reading CurrentDatabaseFolder creates both the CurrentDatabase level and the
            ' database level, so setting the name also creates the folder.
            _CurrentDatabaseName = Value
            If Not Directory.Exists(CurrentDatabaseFolder) Then
                Directory.CreateDirectory(CurrentDatabaseFolder)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the per-database folder and creates it on every read, so any per-database file name
    ''' below may touch the disk. Example: PreferenceFolder C:\Prefs\ and database Sales give
    ''' C:\Prefs\CurrentDatabase\Sales\, always ending in a separator.
    ''' </summary>
    Public ReadOnly Property CurrentDatabaseFolder() As String
        Get

            If Directory.Exists(PreferenceFolder & "CurrentDatabase\") = False Then Directory.CreateDirectory(PreferenceFolder & "CurrentDatabase\")
            If Directory.Exists(PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\") = False Then Directory.CreateDirectory(PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\")
            Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\"
        End Get
    End Property

    Public ReadOnly Property CustomViewFileName() As String
        Get

            ' CurrentDatabaseFolder already ends in a separator, so this yields a doubled one,
            ' e.g. C:\Prefs\CurrentDatabase\Sales\\CustomViews.xml.
            Return CurrentDatabaseFolder & "\CustomViews.xml"
        End Get
    End Property

    Public ReadOnly Property CustomViewFileNameShared() As String
        Get
            ' With an empty shared folder this is just \CustomViews.xml; otherwise
            ' PreferenceFolderShared ends in a separator and the result holds a doubled one.
            Return PreferenceFolderShared & "\CustomViews.xml"
        End Get
    End Property

    ''' <summary>
    ''' Default indexed property, so instance("Contact") returns this path, e.g. &lt;database
    ''' folder&gt;Contact.AvailUsers.xml.
    ''' </summary>
    Default Public ReadOnly Property AvailUsersFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".AvailUsers.xml"
        End Get
    End Property

    ''' <summary>
    ''' Example: entity Contact and pick list Status give &lt;database
    ''' folder&gt;Contact.Status.PanelCustom1.xml.
    ''' </summary>
    Public ReadOnly Property PanelCustom1FileName(ByVal sEntityName As String, ByVal PickListname As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & "." & PickListname & ".PanelCustom1.xml"
        End Get
    End Property

    Public ReadOnly Property ShowForFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".ShowFor.xml"
        End Get
    End Property

    Public ReadOnly Property OptionsFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".Options.V4.xml"
        End Get
    End Property

    Public ReadOnly Property YesNoFieldsFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".YesNoOptionsFields.xml"
        End Get
    End Property

    ''' <summary>
    ''' Working and factory panel layouts are separate files per entity, e.g.
    ''' Contact.PanelLayouts.V4.26.xml and Contact.PanelLayoutsFactory.V4.26.xml in the same
    ''' database folder.
    ''' </summary>
    Public ReadOnly Property PanelLayoutsFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".PanelLayouts.V4.26.xml"
        End Get
    End Property

    Public ReadOnly Property PanelLayoutsFactoryFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".PanelLayoutsFactory.V4.26.xml"
        End Get
    End Property

    ''' <summary>
    ''' Stored under the key CurrentDetailsLayoutFileName.&lt;database&gt;.&lt;entity&gt;.&lt;view
    ''' mode&gt;. The getter runs both arguments through ProperCase before building the key; the
    ''' setter builds it from the arguments as passed.
    ''' </summary>
    Public Property CurrentDetailsLayoutFileName(ByVal sEntityName As String, ByVal sViewMode As String) As String
        Get
            sEntityName = Utilities.Strings.ProperCase(sEntityName)
            sViewMode = Utilities.Strings.ProperCase(sViewMode)
            Dim sValue As String = Me.GetValue("CurrentDetailsLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sViewMode)
            ' On a first read the default <Entity>.Basic <Entity> Layout.dly is saved, so the next
            ' read finds it; e.g. entity Contact gives Contact.Basic Contact Layout.dly.
            If sValue = String.Empty Then
                sValue = sEntityName & ".Basic " & sEntityName & " Layout.dly"
                Me.SetValue("CurrentDetailsLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sViewMode, sValue)
            End If
            Return sValue
        End Get

        Set(ByVal Value As String)
            Me.SetValue("CurrentDetailsLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sViewMode, Value)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the details layout, without the case step. Example: database Sales, entity
    ''' Contact and mode List read the key CurrentGridExLayoutFileName.Sales.Contact.List, and when
    ''' that is empty the default Contact.Contact List.layout is stored and returned.
    ''' </summary>
    Public Property CurrentGridExLayoutFileName(ByVal sEntityName As String, ByVal sEntityViewMode As String) As String
        Get
            Dim sValue As String = Me.GetValue("CurrentGridExLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sEntityViewMode)
            If sValue = String.Empty Then
                sValue = sEntityName & "." & sEntityName & " " & sEntityViewMode & ".layout"
                Me.SetValue("CurrentGridExLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sEntityViewMode, sValue)
            End If
            Return sValue
        End Get

        Set(ByVal Value As String)
            Me.SetValue("CurrentGridExLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sEntityViewMode, Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the shared preference folder, creating it if needed; SaveMathFunctionsDataSet
    ''' appends MathFunctions.xml to it, the same file the parameterless GetMathFunctionsDataSet
    ''' reads. A creation failure is logged and the path is still returned.
    ''' </summary>
    Public ReadOnly Property MathFunctionsFolder() As String
        Get
            Dim sTempPath As String = Me.PreferenceFolderShared
            Try
                If Not Computer.FolderExists(sTempPath) Then
                    Directory.CreateDirectory(sTempPath)
                End If
            Catch ex As Exception
                LogError.Write(ex, "get_MathFunctionsFolder")
            End Try
            Return sTempPath
        End Get
    End Property

    Public ReadOnly Property ConfigFilename() As String
        Get
            ' The config file sits in the personal folder, not per database, so one file serves
            ' every database; entries that vary per database carry the database name in the key
            ' instead, as the layout file name properties do.
            Return PreferenceFolder & "Gallanex.UI.Impact.v4.Config.xml"
        End Get
    End Property

    Public ReadOnly Property NavBarLayoutFactoryFileName() As String
        Get
            ' The factory and working NavBar layouts are separate files, and all the NavBar names
            ' here resolve inside the per-database folder.
            Return CurrentDatabaseFolder & "NavBarLayoutFactory.V2010.xml"
        End Get
    End Property

    ' NavBarLayoutFileName for NavBar (with Button bars and more)
    Public ReadOnly Property NavBarLayoutFileName() As String
        Get
            Return CurrentDatabaseFolder & "NavBarLayout.V2010.xml"
        End Get
    End Property

    ' NavBarLayoutFileName for toolkit (With next back buttons)
    Public ReadOnly Property NavBarLayoutFileNameV4() As String
        Get
            Return CurrentDatabaseFolder & "NavBarLayout.V4.xml"
        End Get
    End Property

    ' NavBarLayoutFileName for toolkit (avec vues persos)
    Public ReadOnly Property NavBarOutlookLayoutFileNameV4() As String
        Get
            Return CurrentDatabaseFolder & "NavBarOutkookLayout.V4.xml"
        End Get
    End Property


    ' NavBarLayoutFileName for toolkit (avec vues persos)
    Public ReadOnly Property NavBarOutlookLayoutFileName() As String
        Get
            Return CurrentDatabaseFolder & "NavBarOutLookLayout.V2010.xml"
        End Get
    End Property

    ''' <summary>
    ''' Each colour getter returns the cached field; each setter caches the colour and stores its
    ''' ARGB integer as text through SetValue. Example: Color.WhiteSmoke is stored as -657931, and
    ''' the constructor turns that back into a colour with CInt and Color.FromArgb.
    ''' </summary>
    Public Property FormulaResultsNonActiveBackground() As System.Drawing.Color
        Get
            Return _FormulaResultsNonActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaResultsNonActiveBackground = Value
            Me.SetValue("FormulaResultsNonActiveBackground", Value.ToArgb)
        End Set
    End Property

    Public Property FormulaFieldNonActiveBackground() As System.Drawing.Color
        Get
            Return _FormulaFieldNonActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaFieldNonActiveBackground = Value
            Me.SetValue("FormulaFieldNonActiveBackground", Value.ToArgb)
        End Set
    End Property


    Public Property FormulaResultsActiveBackground() As System.Drawing.Color
        Get
            Return _FormulaResultsActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaResultsActiveBackground = Value
            Me.SetValue("FormulaResultsActiveBackground", Value.ToArgb)
        End Set
    End Property

    Public Property FormulaFieldActiveBackground() As System.Drawing.Color
        Get
            Return _FormulaFieldActiveBackground
        End Get
        Set(ByVal Value As Color)
            _FormulaFieldActiveBackground = Value
            Me.SetValue("FormulaFieldActiveBackground", Value.ToArgb)
        End Set
    End Property


    ''' <summary>
    ''' Runs the two-argument constructor, then, only when that created the config file, sets
    ''' ACTOLDDBMode, PhoneButtonSwitch, EmailButtonSwitch and NavBarSwitch to FALSE over the
    ''' defaults. Each SetValue rewrites the file.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal isSmartNotes As Boolean)
        Me.New(sPreferenceFolder, sPreferenceFolderShared)
        If lFirstTimeCreatingPreferences = True Then
            Me.SetValue("ACTOLDDBMode", "FALSE")
            Me.SetValue("ACTOLDDBMode", "FALSE")

            Me.SetValue("PhoneButtonSwitch", "FALSE")
            Me.SetValue("EmailButtonSwitch", "FALSE")


            Me.SetValue("NavBarSwitch", "FALSE")
        End If
    End Sub

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        ' One handler covers the whole constructor. An exception in the folder moves is
        ' logged and loading continues. An exception in the colour parsing is logged, and
        ' every later step is skipped.
        Try
            ' Must come first: ConfigFilename and the migration paths below are built from
            ' PreferenceFolder, and this setter creates the folder.
            PreferenceFolder = sPreferenceFolder

            Try
            ' ----------------------------------------------------------------------------------------------------
            ' Code added to set the new Shared Prefrences information.
            ' ----------------------------------------------------------------------------------------------------
            If sPreferenceFolderShared <> String.Empty Then
                'Get the common layouts, style and skins directory. 
                'Used the get PreferencesFolderShared property that appends a '\' at the end.
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\"
                ' This block runs only when the shared Gallanex\Toolkit folder does not exist
                ' yet, so the copy from Layouts\_Toolkit happens once.
                If Computer.FolderExists(PreferenceFolderShared) = False Then
                    Directory.CreateDirectory(PreferenceFolderShared)

                    'Get the old shared folder location path.
                    Dim sSharedLayoutsFolder As String = PreferenceFolderShared.Substring(0, PreferenceFolderShared.LastIndexOf("Gallanex\Toolkit")) & "\Layouts\_Toolkit\"

                    ' The Layouts\_Toolkit path is the text before Gallanex\Toolkit plus
                    ' \Layouts\_Toolkit\. Example: a shared folder of D:\Common gives
                    ' D:\Common\Gallanex\Toolkit\ and D:\Common\\Layouts\_Toolkit\.
                    If Computer.FolderExists(sSharedLayoutsFolder) = True Then
                        ' The old Layouts\_Toolkit folder is deleted only when CopyDirectory
                        ' returns True; any Users Preferences subfolder in the new shared folder
                        ' is then deleted as well.
                        If Computer.CopyDirectory(sSharedLayoutsFolder, PreferenceFolderShared, False) Then
                            'Delete our old folder.
                            Directory.Delete(sSharedLayoutsFolder, True)
                            If Directory.Exists(PreferenceFolderShared & "Users Preferences\") Then
                                Directory.Delete(PreferenceFolderShared & "Users Preferences\", True)
                            End If
                        End If

                    End If
                End If
            End If

            'Move the files to the new CurrentDatabase locations.
            If Directory.Exists(PreferenceFolder & "CustomViews\") = True Then
                ' Older personal layout: when CustomViews\CustomViews.xml exists, the whole
                ' CustomViews folder is renamed to CurrentDatabase\, which then becomes the parent
                ' of the per-database folders. Directory.Move throws if CurrentDatabase\ already
                ' exists; the handler below logs that, and the MathFunctions copy is skipped.
                If File.Exists(PreferenceFolder & "CustomViews\CustomViews.xml") = True Then
                    'MOVING the UI.iCustomView_* files and the eventual Rules_Engine files to the new locations.
                    Directory.Move(PreferenceFolder & "CustomViews\", PreferenceFolder & "CurrentDatabase\")
                    'Move the MathFunctions files to the new locations.
                    If Computer.CopyDirectory(PreferenceFolder & "MathFunctions\", PreferenceFolder & "CurrentDatabase\", False) = True Then
                        Directory.Delete(PreferenceFolder & "MathFunctions\", True)
                    End If
                End If
            End If


            Catch ex As Exception
                LogError.Write(ex, "PreferencesDataSet:New")
            End Try

            ' A missing file marks the first run, which the three-argument constructor checks, and
            ' gets the default file before the read below.
            If File.Exists(ConfigFilename) = False Then
                lFirstTimeCreatingPreferences = True
                'Create default ConfigDataSet.xml file.
                Me.CreateConfigXMlFile()
            End If

            Try
                ' The primary key on PreferenceName is set after every load because SetValue
                ' rewrites the file without its schema, and Rows.Find in GetValue and SetValue
                ' needs the key.
                oDataSetConfig.ReadXml(ConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                File.Delete(ConfigFilename)
                Me.CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(ConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

            ' Colours go through the property setters, so each stored colour is written back with
            ' SetValue and the file is rewritten up to four times. CInt on a non-numeric value
            ' throws into the outer handler, leaving the remaining colours at their defaults.
            If Me.GetValue("FormulaFieldActiveBackground") <> String.Empty Then
                Me.FormulaFieldActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaFieldActiveBackground")))
            End If
            If Me.GetValue("FormulaResultsActiveBackground") <> String.Empty Then
                Me.FormulaResultsActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaResultsActiveBackground")))
            End If
            If Me.GetValue("FormulaFieldNonActiveBackground") <> String.Empty Then
                Me.FormulaFieldNonActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaFieldNonActiveBackground")))
            End If
            If Me.GetValue("FormulaResultsNonActiveBackground") <> String.Empty Then
                Me.FormulaResultsNonActiveBackground = Color.FromArgb(CInt(Me.GetValue("FormulaResultsNonActiveBackground")))
            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the default config table and overwrites ConfigFilename with it. The table has an
    ''' auto-increment id and PreferenceName as primary key, so adding one name twice here would
    ''' throw ConstraintException. The table is then detached and the dataset disposed; the
    ''' constructor reads the file back.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim column As DataColumn
        Dim workDS As New DataSet
        Dim workRow As DataRow
        Dim wTable As New DataTable(ConfigTableName)
        column = wTable.Columns.Add("id", Type.GetType("System.Int32"))
        column.AutoIncrement = True
        wTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        wTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        wTable.PrimaryKey = New DataColumn() {wTable.Columns("PreferenceName")}

        'Create the new default values
        workRow = wTable.NewRow()
        workRow("PreferenceName") = "MasterSwitch"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "SharedPreferences"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "ACTOLDDBMode"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "EntityDataMode"
        workRow("PreferenceValue") = "0"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "SubEntity.ListView.EditInPopupWindow"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "SubEntity.DetailsView.EditInPopupWindow"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "VirtualMode.CutOverCount"
        ' Numbers are kept as text like every other value, so GetValue returns 1000 here as a
        ' string.
        workRow("PreferenceValue") = "1000"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "VirtualMode.Switch"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)


        workRow = wTable.NewRow()
        workRow("PreferenceName") = "MultipleEditFormsSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "NavBarSwitch"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "NavBarStyle"
        workRow("PreferenceValue") = "ACT"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "LookupManagerSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "CustomFormsSwitch"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "GallanexTabControlSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "CustomFormsToByPass"
        ' A semicolon-separated list of form type names, ending with a semicolon.
        workRow("PreferenceValue") = "Gallanex.UI.Toolkit.frmAbout;Gallanex.UI.Toolkit.frmWelcome;Janus.Windows.UI.Dock.Internal.JNSBZ;System.Windows.Forms.PropertyGridInternal;"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "RenameViewsSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "EmailButtonSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "PhoneButtonSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "DesignerToolbarSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "DefaultColorScheme"
        workRow("PreferenceValue") = "Office - 2007"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "DefaultColorSchemeName"
        workRow("PreferenceValue") = "Blue"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "DefaultColorScheme.V4"
        workRow("PreferenceValue") = "Office - 2007"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "DefaultColorSchemeName.V4"
        workRow("PreferenceValue") = "Custom"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "TextMsgCarrier"
        ' Several keys start empty; GetValue returns an empty string for them whether the value
        ' reads back as empty text or as DBNull, the same as for a missing key.
        workRow("PreferenceValue") = ""
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "IdenticalPreferenceFolder"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "AttachCompanyOnNew"
        workRow("PreferenceValue") = ""
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "AttachCurrentContactOnNew"
        workRow("PreferenceValue") = ""
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "AttachCurrentCompanyOnNew"
        workRow("PreferenceValue") = ""
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "AttachCurrentGroupOnNew"
        workRow("PreferenceValue") = ""
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "AttachCurrentOpportunityOnNew"
        workRow("PreferenceValue") = ""
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "PanelBackNextSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "PanelIntelliFindSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "IntelliFindSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "ACTViewToolbarSwitch"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "ACTStatusToolbarSwitch"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "Toolbar.Visible"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "MathFunctionsSwitch"
        workRow("PreferenceValue") = "FALSE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "ACT.Entity.Contact.Text"
        workRow("PreferenceValue") = "Contact"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "ACT.Entity.Group.Text"
        workRow("PreferenceValue") = "Group"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "ACT.Entity.Company.Text"
        workRow("PreferenceValue") = "Company"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "ACT.Entity.Opportunity.Text"
        workRow("PreferenceValue") = "Opportunity"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "ACT.Entity.Task.Text"
        workRow("PreferenceValue") = "Activity"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "AdminFormSync"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "UserFormSync"
        workRow("PreferenceValue") = String.Empty
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "TeamFormSync"
        workRow("PreferenceValue") = String.Empty
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "RoleFormSync"
        workRow("PreferenceValue") = String.Empty
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "UserFormEdit"
        workRow("PreferenceValue") = String.Empty
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "TeamFormEdit"
        workRow("PreferenceValue") = String.Empty
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "RoleFormEdit"
        workRow("PreferenceValue") = String.Empty
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "FormulaResultsNonActiveBackground"
        ' Colour defaults are ARGB integers that the string column turns into text, the same form
        ' the colour setters store.
        workRow("PreferenceValue") = Color.WhiteSmoke.ToArgb
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "FormulaFieldNonActiveBackground"
        workRow("PreferenceValue") = Color.WhiteSmoke.ToArgb
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "FormulaResultsActiveBackground"
        workRow("PreferenceValue") = Color.LightGreen.ToArgb
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "FormulaFieldActiveBackground"
        workRow("PreferenceValue") = Color.LightYellow.ToArgb
        wTable.Rows.Add(workRow)


        workRow = wTable.NewRow()
        workRow("PreferenceName") = "AutoRunTimer"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "RoundTimer"
        ' Threshold times start at 0, and the threshold colours are stored as ARGB text like the
        ' formula colours.
        workRow("PreferenceValue") = "1"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "Thres1Time"
        workRow("PreferenceValue") = "0"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "Thres1Color"
        workRow("PreferenceValue") = Color.White.ToArgb
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "Thres2Time"
        workRow("PreferenceValue") = "0"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "Thres2Color"
        workRow("PreferenceValue") = Color.LightYellow.ToArgb
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "Thres3Time"
        workRow("PreferenceValue") = "0"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "Thres3Color"
        workRow("PreferenceValue") = Color.Tomato.ToArgb
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "PullContactFields"
        workRow("PreferenceValue") = "TRUE"
        wTable.Rows.Add(workRow)

        workRow = wTable.NewRow()
        workRow("PreferenceName") = "DisplayContactFields"
        workRow("PreferenceValue") = "Prefix"
        wTable.Rows.Add(workRow)

        workDS.Tables.Add(wTable)
        ' WriteSchema puts the column types and the primary key into the file; the later writes
        ' from SetValue use the default mode and leave the schema out.
        workDS.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
        workDS.Tables.Remove(wTable)
        workDS.Dispose()
    End Sub


    ''' <summary>
    ''' Looks up the trimmed name, so " MasterSwitch " and "MasterSwitch" reach the same row. A
    ''' missing row or a DBNull value gives an empty string. Any exception, such as the table not
    ''' being loaded because the constructor failed, is logged and gives Nothing; VB string
    ''' comparison treats Nothing as equal to String.Empty, so callers testing for empty see the
    ''' same result.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim tmpRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If tmpRow Is Nothing Then
                Return String.Empty
            End If
            If tmpRow.Item("PreferenceValue") Is DBNull.Value Then
                Return String.Empty
            End If
            Return CType(tmpRow.Item("PreferenceValue"), String)
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds or updates the row under the trimmed name, then writes the whole dataset to
    ''' ConfigFilename, so every call costs a full file write. Returns the value when the write
    ''' succeeds.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim tmpRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If tmpRow Is Nothing Then
                Dim newRow As DataRow
                newRow = oDataSetConfig.Tables(ConfigTableName).NewRow()
                newRow("PreferenceName") = AttributeName.Trim
                newRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(newRow)
            Else
                tmpRow.Item("PreferenceValue") = Value
            End If
            ' Waits while the file is reported in use: z reaches 11 after eleven 100 ms sleeps,
            ' about 1.1 s, and the write is then tried anyway.
            Dim z As Integer = 0
            While Computer.FileInUse(ConfigFilename)
                Threading.Thread.Sleep(100)
                z += 1
                If z > 10 Then
                    Exit While
                End If
            End While

            ' Written without schema, unlike CreateConfigXMlFile, so later loads infer the columns
            ' and the constructor sets the key again.
            oDataSetConfig.WriteXml(ConfigFilename)
            Return Value
        Catch ex As Exception
            ' After a failed write the row change stays in memory; after a 5 s pause the write is
            ' tried once more. Both outcomes of that retry return Nothing, so a Nothing result
            ' does not tell the caller whether the file was saved.
            Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(ConfigFilename)
            Catch ex2 As Exception
                LogError.Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try

            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Kept as an INTERIM method. ONLY USE TO SET OTHER METHODS.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>REPLACE WITH PROPTIES</remarks>
    Public Function GetMathFunctionsDataSet() As DataSet
        ' Reads the shared MathFunctions.xml, the same path SaveMathFunctionsDataSet writes
        ' because MathFunctionsFolder returns PreferenceFolderShared.
        Return Me.GetMathFunctionsDataSet(PreferenceFolderShared & "MathFunctions.xml")
    End Function

    ''' <summary>
    ''' A missing file is created empty with the full column set, and that empty dataset is
    ''' returned. A file that holds no tables gives Nothing, unlike the empty dataset returned after
    ''' a read error.
    ''' </summary>
    Public Function GetMathFunctionsDataSet(ByVal SourceFile As String) As DataSet
        Try
            If File.Exists(SourceFile) = False Then
                'This sets up the new Master Math Functions with its new columns.
                Return CreateMathFunctionsDataset(SourceFile)
            End If
            Dim ds As New DataSet
            ds.ReadXml(SourceFile, XmlReadMode.Auto)
            If ds.Tables.Count = 0 Then Return Nothing
            ' Files written before OrderID and Dynamic existed get those columns in memory only;
            ' they reach disk when the dataset is saved.
            If ds.Tables(0).Columns("OrderID") Is Nothing Then
                ds.Tables(0).Columns.Add("OrderID", GetType(Int32))
            End If
            If ds.Tables(0).Columns("Dynamic") Is Nothing Then
                ds.Tables(0).Columns.Add("Dynamic", Type.GetType("System.Boolean"))
            End If
            Return ds
        Catch ex As Exception
            ' Any read error is logged and gives an empty set, and the file at SourceFile is
            ' left as it is.
            LogError.Write(ex, "GetMathFunctionsDataSet")
            Return CreateMathFunctionsDataset(Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Writes to the shared folder with schema after the same in-use wait as SetValue, at most
    ''' eleven 100 ms pauses. Errors are logged and not passed on, so callers cannot tell that a
    ''' save failed.
    ''' </summary>
    Public Sub SaveMathFunctionsDataSet(ByVal dataset As DataSet)
        Dim sFileName As String = MathFunctionsFolder & "MathFunctions.xml"
        Try
            Dim z As Integer = 0
            While Computer.FileInUse(sFileName)
                Threading.Thread.Sleep(100)
                z += 1
                If z > 10 Then
                    Exit While
                End If
            End While
            dataset.WriteXml(sFileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveMathFunctionsDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' Defines the math function table with eight columns; when a path is given, the empty table is
    ''' written there, replacing any file. A failed write still returns the in-memory dataset.
    ''' </summary>
    Public Function CreateMathFunctionsDataset(ByVal FileNameandPath As String) As DataSet
        Dim ds As New DataSet
        Dim table As New DataTable("MathFunctions")
        Try
            table.Columns.Add("Active", Type.GetType("System.Boolean"))
            table.Columns.Add("Dynamic", Type.GetType("System.Boolean"))
            table.Columns.Add("Name", Type.GetType("System.String"))
            table.Columns.Add("Guid", Type.GetType("System.Guid"))
            table.Columns.Add("ResultField", Type.GetType("System.String"))
            table.Columns.Add("Formula", Type.GetType("System.String"))
            table.Columns.Add("OverRideField", Type.GetType("System.String"))
            table.Columns.Add("OrderID", Type.GetType("System.Int32"))
            ds.Tables.Add(table)
            If FileNameandPath IsNot Nothing Then ds.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return ds
        Catch ex As Exception
            Return ds
        End Try
    End Function

    ' -------------------------------------------------------------------------------------------------
    ' SubEntities Preferences
    ' -------------------------------------------------------------------------------------------------
    Public Function GetSubEntitiesDataTableOptions(ByVal HostFramework As ActFramework, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal oDSSubEntities As DataSet, ByVal UsersViewOptionsFile As String) As DataTable
        ' Builds the list of views offered to the user by merging the saved options file with the
        ' standard views and the custom views in oDSSubEntities, then saves and reloads that file.
        ' In AdminForm mode only custom views are kept. Errors are logged and give Nothing.
        Try
            ' The options file's folder is created first so the WriteXml near the end can create
            ' the file.
            If System.IO.Directory.Exists(Utilities.Computer.JustPath(UsersViewOptionsFile)) = False Then
                System.IO.Directory.CreateDirectory(Utilities.Computer.JustPath(UsersViewOptionsFile))
            End If
            ' Row arrays added below fill the first nine columns in this order; the four calendar
            ' columns stay DBNull.
            Dim tblSubEntitiesOptions As New DataTable("AvailViews")
            tblSubEntitiesOptions.Columns.Add("ViewName", GetType(String))
            tblSubEntitiesOptions.Columns.Add("ViewKey", GetType(String))
            tblSubEntitiesOptions.Columns.Add("ViewIsCustomTable", GetType(Boolean))
            tblSubEntitiesOptions.Columns.Add("ViewCustomTableName", GetType(String))

            tblSubEntitiesOptions.Columns.Add("ListView", GetType(Boolean))
            tblSubEntitiesOptions.Columns.Add("ContactDetails", GetType(Boolean))
            tblSubEntitiesOptions.Columns.Add("CompanyDetails", GetType(Boolean))
            tblSubEntitiesOptions.Columns.Add("GroupDetails", GetType(Boolean))
            tblSubEntitiesOptions.Columns.Add("OppDetails", GetType(Boolean))

            tblSubEntitiesOptions.Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
            tblSubEntitiesOptions.Columns.Add("CalendarStartDate", Type.GetType("System.String"))
            tblSubEntitiesOptions.Columns.Add("CalendarEndDate", Type.GetType("System.String"))
            tblSubEntitiesOptions.Columns.Add("CalendarDescription", Type.GetType("System.String"))

            tblSubEntitiesOptions.Rows.Clear()
            If System.IO.File.Exists(UsersViewOptionsFile) = True Then
                tblSubEntitiesOptions.ReadXml(UsersViewOptionsFile)

                ' AdminForm mode drops every standard view, that is every row whose
                ' ViewIsCustomTable is False, from the saved list.
                If PluginMode = GallanexEnumorators.PluginMode.AdminForm Then
                    Dim NoTabsList As New ArrayList
                    For Each oRow As DataRow In tblSubEntitiesOptions.Rows
                        If oRow("ViewIsCustomTable") = False Then
                            NoTabsList.Add(oRow("ViewKey"))

                        End If
                    Next
                    ' Deletion runs as a second pass over the gathered keys, removing the first
                    ' row found for each key.
                    For i As Integer = 0 To NoTabsList.Count - 1
                        For Each oRow As DataRow In tblSubEntitiesOptions.Rows
                            If oRow("ViewKey") = NoTabsList(i) Then
                                oRow.Delete()
                                Exit For
                            End If
                        Next
                    Next
                Else

                    Dim lCalendarView As Boolean = False
                    Dim lCompanyList As Boolean = False
                    Dim lContactList As Boolean = False
                    Dim lDashboards As Boolean = False
                    Dim lGroupList As Boolean = False
                    Dim lHistoryList As Boolean = False
                    Dim lNoteList As Boolean = False
                    Dim lOpportunityList As Boolean = False
                    Dim lRelationList As Boolean = False
                    Dim lReportsExtended As Boolean = False
                    Dim lTaskList As Boolean = False
                    Dim lWelcome As Boolean = False

                    Dim NoTabsList As New ArrayList

                    ' In other modes a custom view is dropped when the host framework gives no
                    ' entity manager for its table. While the LogError.DisplayErrorsFileName file
                    ' is absent, views on extended tables or on the relation entity are dropped
                    ' too; the same file is checked in the custom view loop below and in
                    ' SyncSubEntitiesDataSet.
                    For Each oRow As DataRow In tblSubEntitiesOptions.Rows
                        If oRow("ViewIsCustomTable") = True Then


                            If CustomSubEntity.GetEntityManager(HostFramework, CStr(oRow("ViewCustomTableName"))) Is Nothing Then
                                NoTabsList.Add(oRow("ViewKey"))
                            End If

                            If File.Exists(LogError.DisplayErrorsFileName) = False Then
                                If oRow("ViewCustomTableName").ToString.StartsWith(ACTData.GALLANEX_EXTENDED) Then
                                    NoTabsList.Add(oRow("ViewKey"))
                                End If

                                If oRow("ViewCustomTableName").ToString = ACTData.GALLANEX_RELATION_ENTITY_NAME Then
                                    NoTabsList.Add(oRow("ViewKey"))
                                End If

                            End If
                        End If
                        ' Names are compared exactly; a standard view stored under any other name
                        ' counts as missing and is added again below.
                        If oRow("ViewName").ToString = "Calendar View" Then lCalendarView = True
                        If oRow("ViewName").ToString = "Company List" Then lCompanyList = True
                        If oRow("ViewName").ToString = "Contact List" Then lContactList = True
                        If oRow("ViewName").ToString = "Dashboards" Then lDashboards = True
                        If oRow("ViewName").ToString = "Group List" Then lGroupList = True
                        If oRow("ViewName").ToString = "History List" Then lHistoryList = True
                        If oRow("ViewName").ToString = "Note List" Then lNoteList = True
                        If oRow("ViewName").ToString = "Opportunity List" Then lOpportunityList = True
                        If oRow("ViewName").ToString = "Relationship List" Then lRelationList = True
                        If oRow("ViewName").ToString = "Reports Extended" Then lReportsExtended = True
                        If oRow("ViewName").ToString = "Task List" Then lTaskList = True
                        If oRow("ViewName").ToString = "Welcome" Then lWelcome = True
                    Next

                    For i As Integer = 0 To NoTabsList.Count - 1
                        For Each oRow As DataRow In tblSubEntitiesOptions.Rows
                            If oRow("ViewKey") = NoTabsList(i) Then
                                oRow.Delete()
                                Exit For
                            End If
                        Next
                    Next

                    ' Restores each standard view missing from the file. These defaults differ
                    ' from a new file: History, Note and Relationship List get ListView False here
                    ' but True when the file is first created.
                    If lCalendarView = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Calendar View", "Act.UI.ICalendarView", False, String.Empty, True, False, False, False, False})
                    If lCompanyList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Company List", "Act.UI.ICompanyListView", False, String.Empty, False, False, False, False, False})
                    If lContactList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Contact List", "Act.UI.IContactListView", False, String.Empty, True, False, False, False, False})
                    If lDashboards = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Dashboards", "Act.UI.DashboardViewName", False, String.Empty, True, False, False, False, False})
                    If lGroupList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Group List", "Act.UI.IGroupListView", False, String.Empty, False, False, False, False, False})
                    If lHistoryList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"History List", "Act.UI.IHistoryListView", False, String.Empty, False, False, False, False, False})
                    If lNoteList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Note List", "Act.UI.INotesListView", False, String.Empty, False, False, False, False, False})
                    If lOpportunityList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Opportunity List", "Act.UI.IOpportunityView", False, String.Empty, True, False, False, False, False})
                    If lRelationList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Relationship List", "Act.UI.IRelationListView", False, String.Empty, False, False, False, False, False})
                    If lReportsExtended = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Reports Extended", "Act.UI.IReportListView", False, String.Empty, True, False, False, False, False})
                    If lTaskList = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Task List", "Act.UI.ITaskView", False, String.Empty, True, False, False, False, False})
                    If lWelcome = False Then tblSubEntitiesOptions.Rows.Add(New Object() {"Welcome", "Act.UI.IResourceView", False, String.Empty, False, False, False, False, False})
                End If
                ' AcceptChanges removes the deleted rows from the table and commits the added
                ' ones.
                tblSubEntitiesOptions.AcceptChanges()
            Else
                ' No file yet: other modes start with all twelve standard views, while AdminForm
                ' starts with none.
                If PluginMode <> GallanexEnumorators.PluginMode.AdminForm Then
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Calendar View", "Act.UI.ICalendarView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Company List", "Act.UI.ICompanyListView", False, String.Empty, False, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Contact List", "Act.UI.IContactListView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Dashboards", "Act.UI.DashboardViewName", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Group List", "Act.UI.IGroupListView", False, String.Empty, False, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"History List", "Act.UI.IHistoryListView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Note List", "Act.UI.INotesListView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Opportunity List", "Act.UI.IOpportunityView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Relationship List", "Act.UI.IRelationListView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Reports Extended", "Act.UI.IReportListView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Task List", "Act.UI.ITaskView", False, String.Empty, True, False, False, False, False})
                    tblSubEntitiesOptions.Rows.Add(New Object() {"Welcome", "Act.UI.IResourceView", False, String.Empty, False, False, False, False, False})
                End If
            End If

            ' Adds one entry per custom table, keyed Gallanex.UI.iCustomView_ plus its Name.
            ' Example: Name ORDERS with DisplayName Orders gives "Custom Orders List" keyed
            ' Gallanex.UI.iCustomView_ORDERS. Rows already present keep their stored settings.
            For Each oRow As DataRow In oDSSubEntities.Tables("CustomViews").Rows
                Dim DoesExist As Boolean = False
                For Each ViewRow As DataRow In tblSubEntitiesOptions.Rows
                    If ViewRow("ViewKey") = "Gallanex.UI.iCustomView_" + oRow("Name") Then
                        DoesExist = True
                    End If
                Next

                If DoesExist = False Then
                    ' Views on extended tables or on the relation entity are added only while the
                    ' DisplayErrorsFileName file exists; other custom tables are always added.
                    If oRow("Name").ToString.StartsWith(ACTData.GALLANEX_EXTENDED) Then

                        If File.Exists(LogError.DisplayErrorsFileName) = True Then
                            tblSubEntitiesOptions.Rows.Add(New Object() {"Custom " + oRow("DisplayName") + " List", "Gallanex.UI.iCustomView_" + oRow("Name"), True, oRow("Name"), True, False, False, False, False})
                        End If

                    ElseIf oRow("Name").ToString = ACTData.GALLANEX_RELATION_ENTITY_NAME Then

                        If File.Exists(LogError.DisplayErrorsFileName) = True Then
                            tblSubEntitiesOptions.Rows.Add(New Object() {"Custom " + oRow("DisplayName") + " List", "Gallanex.UI.iCustomView_" + oRow("Name"), True, oRow("Name"), True, False, False, False, False})
                        End If


                    Else
                        tblSubEntitiesOptions.Rows.Add(New Object() {"Custom " + oRow("DisplayName") + " List", "Gallanex.UI.iCustomView_" + oRow("Name"), True, oRow("Name"), True, False, False, False, False})
                    End If
                End If
            Next

            tblSubEntitiesOptions.AcceptChanges()
            ' Saves with schema, then clears and reloads so the returned table holds what was
            ' written. If oDSSubEntities has no CustomViews table, the loop above throws first, so
            ' nothing is saved and Nothing is returned.
            tblSubEntitiesOptions.WriteXml(UsersViewOptionsFile, XmlWriteMode.WriteSchema)

            tblSubEntitiesOptions.Rows.Clear()
            tblSubEntitiesOptions.ReadXml(UsersViewOptionsFile)
            Return tblSubEntitiesOptions
        Catch ex As Exception
            LogError.Write(ex, "GetSubEntitiesDataTableOptions")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Loads the per-database CustomViews file, creating it when missing. It then syncs the
    ''' file with the CRM's custom sub-entities, which also saves it. On any error it logs the
    ''' error and returns a new empty dataset, leaving the file as it is.
    ''' </summary>
    Public Function GetSubEntitiesDataSet(ByVal HostFramework As ActFramework) As DataSet
        Try
            Dim dsCustomViews As New DataSet
            If File.Exists(CustomViewFileName) = False Then
                dsCustomViews = CreateSubEntitiesDataset(CustomViewFileName)
                SyncSubEntitiesDataSet(HostFramework, dsCustomViews)
            Else
                dsCustomViews.ReadXml(CustomViewFileName, XmlReadMode.Auto)
                SyncSubEntitiesDataSet(HostFramework, dsCustomViews)
            End If

            ' Older files lack the calendar columns; all four are added in memory when
            ' CalendarSwitch is missing, and reach disk only on a later save.
            If dsCustomViews.Tables("CustomViews").Columns("CalendarSwitch") Is Nothing Then
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarStartDate", Type.GetType("System.String"))
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarEndDate", Type.GetType("System.String"))
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarDescription", Type.GetType("System.String"))
            End If
            Return dsCustomViews
        Catch ex As Exception
            LogError.Write(ex, "GetSubEntitiesDataSet")
            Return CreateSubEntitiesDataset(Nothing)
        End Try
    End Function

    ' SAVE only when change, and only when Define Layout is Save, remove_handel, remove_ui, PLUS copy w/rename
    Public Sub SaveSubEntitiesDataSet(ByVal dataset As DataSet)
        ' Overwrites the per-database CustomViews file, schema included; failures are only logged.
        Try
            dataset.WriteXml(CustomViewFileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveSubEntitiesDataSet")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as GetSubEntitiesDataSet, but the file read or created is the one in the shared
    ''' folder; the calendar columns added here are also in memory only.
    ''' </summary>
    Public Function GetSubEntitiesDataSetShared(ByVal HostFramework As ActFramework) As DataSet
        Try
            Dim dsCustomViews As New DataSet
            If File.Exists(CustomViewFileNameShared) = False Then
                dsCustomViews = CreateSubEntitiesDataset(CustomViewFileNameShared)
                SyncSubEntitiesDataSet(HostFramework, dsCustomViews)
            Else
                dsCustomViews.ReadXml(CustomViewFileNameShared, XmlReadMode.Auto)
                SyncSubEntitiesDataSet(HostFramework, dsCustomViews)
            End If

            If dsCustomViews.Tables("CustomViews").Columns("CalendarSwitch") Is Nothing Then
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarStartDate", Type.GetType("System.String"))
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarEndDate", Type.GetType("System.String"))
                dsCustomViews.Tables("CustomViews").Columns.Add("CalendarDescription", Type.GetType("System.String"))
            End If
            Return dsCustomViews
        Catch ex As Exception
            LogError.Write(ex, "GetSubEntitiesDataSetShared")
            Return CreateSubEntitiesDataset(Nothing)
        End Try
    End Function

    ' SAVE only when change, and only when Define Layout is Save, remove_handel, remove_ui, PLUS copy w/rename
    Public Sub SaveSubEntitiesDataSetShared(ByVal dataset As DataSet)
        Try
            ' Overwrites the shared CustomViews file, schema included; failures are only logged.
            dataset.WriteXml(CustomViewFileNameShared, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveSubEntitiesDataSetShared")
        End Try
    End Sub

    ''' <summary>
    ''' Writes an empty CustomViews table with this column set, overwriting FileNameandPath. If
    ''' the write fails, or FileNameandPath is Nothing, the in-memory dataset is still returned.
    ''' </summary>
    Public Function CreateSubEntitiesDataset(ByVal FileNameandPath As String) As DataSet
        Dim ds As New DataSet
        Dim table As New DataTable("CustomViews")
        Try
            table.Columns.Add("ID", Type.GetType("System.Guid"))
            table.Columns.Add("icon", Type.GetType("System.Byte[]"))
            table.Columns.Add("bitmap", Type.GetType("System.Byte[]"))
            table.Columns.Add("DisplayName", Type.GetType("System.String"))
            table.Columns.Add("Name", Type.GetType("System.String"))
            table.Columns.Add("Description", Type.GetType("System.String"))
            table.Columns.Add("EntityType", Type.GetType("System.String"))
            table.Columns.Add("Tab", Type.GetType("System.Boolean"))
            table.Columns.Add("Menu", Type.GetType("System.Boolean"))
            table.Columns.Add("View", Type.GetType("System.Boolean"))
            table.Columns.Add("Widget", Type.GetType("System.Boolean"))

            table.Columns.Add("CalendarSwitch", Type.GetType("System.Boolean"))
            table.Columns.Add("CalendarStartDate", Type.GetType("System.String"))
            table.Columns.Add("CalendarEndDate", Type.GetType("System.String"))
            table.Columns.Add("CalendarDescription", Type.GetType("System.String"))

            ds.Tables.Add(table)
            If FileNameandPath IsNot Nothing Then ds.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return ds
        Catch ex As Exception
            Return ds
        End Try
    End Function

    ''' <summary>
    ''' Brings the CustomViews rows in line with the host framework's custom sub-entities: matched
    ''' rows take the current display name and description, new entities get rows with preset flags
    ''' and icons, rows for entities that no longer exist are removed, and the result is saved to
    ''' CustomViewFileName.
    ''' </summary>
    Public Sub SyncSubEntitiesDataSet(ByVal HostFramework As ActFramework, ByVal ds As DataSet)
        Try
            ' Exit Try jumps past the handler, so the method ends with no change.
            If ds Is Nothing Then Exit Try
            If ds.Tables("CustomViews") Is Nothing Then
                ' A dataset with no CustomViews table is repaired in place: the user is told,
                ' CustomViewFileName is overwritten with an empty table, and a copy of that table
                ' is added, since a table already in one dataset cannot be added to another.
                MessageBox.Show("A preference file is corrupted and will be recreated : " & CustomViewFileName, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' ds is passed ByVal, so the recreated table is added to the caller's dataset.
                ds.Tables.Add(CreateSubEntitiesDataset(CustomViewFileName).Tables("CustomViews").Copy())
            End If

            ' The repair above still happens when not logged on; only the sync and the save below
            ' are skipped.
            If HostFramework.IsLoggedOn = False Then Exit Try

            Dim SyncRowFound As Boolean = False
            For Each SyncEntityDescriptor As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                SyncRowFound = False
                For Each oRow As DataRow In ds.Tables("CustomViews").Rows
                    'Make sure that we update the entity names.
                    If oRow("Name").ToString.ToUpper = SyncEntityDescriptor.Name.ToString.ToUpper Then
                        SyncRowFound = True

                        ' The two extended entities get fixed display names; every other matched
                        ' row takes the descriptor's DisplayName.
                        Select Case SyncEntityDescriptor.DisplayName
                            Case ACTData.GALLANEX_EXTENDED_ACTIVITY
                                oRow("DisplayName") = "Activities Extended"
                            Case ACTData.GALLANEX_EXTENDED_OPPORTUNITY
                                oRow("DisplayName") = "Opportunities Extended"
                            Case Else
                                oRow("DisplayName") = SyncEntityDescriptor.DisplayName
                        End Select

                        oRow("Description") = SyncEntityDescriptor.Description
                        oRow.AcceptChanges()
                        Exit For
                    End If
                Next
                'This checks for hidden subentities.
                Dim IsHiddenSubEntity As Boolean = False
                ' While the DisplayErrorsFileName file exists, nothing is hidden; otherwise an
                ' entity whose upper-cased name contains the relation or extended constant gets no
                ' new row.
                If File.Exists(LogError.DisplayErrorsFileName) = True Then
                    IsHiddenSubEntity = False
                Else
                    If SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
                        IsHiddenSubEntity = True
                    End If
                    If SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED) Then
                        IsHiddenSubEntity = True
                    End If

                End If

                If SyncRowFound = False And IsHiddenSubEntity = False Then
                    Dim oRow As DataRow
                    ' Only an entity named exactly PROJECTS with this exact description gets the
                    ' calendar preset: the embedded Projects icons, Tab, Menu and View on, and the
                    ' calendar fields set to Start DateTime, End DateTime and Project Name. Its
                    ' Name is stored as Projects, which the case-insensitive match above still
                    ' pairs with PROJECTS on later runs.
                    If SyncEntityDescriptor.Name = "PROJECTS" And SyncEntityDescriptor.Description = "Project table for the Calendar Toolkit" Then
                        oRow = ds.Tables("CustomViews").NewRow
                        oRow("icon") = Images.ConvertIconToBytes(Images.GetEmbeddedIcon("Gallanex.UI.CalendarProjects.ico"))
                        oRow("bitmap") = Images.ConvertImageToBytes(Images.GetEmbeddedBitmap("Gallanex.UI.CalendarProjects.bmp"), ImageFormat.Bmp)
                        oRow("DisplayName") = "Projects"
                        oRow("Name") = "Projects"
                        oRow("Description") = "Custom table for Projects Tracking"
                        oRow("Tab") = True
                        oRow("Menu") = True
                        oRow("View") = True

                        oRow("CalendarSwitch") = True
                        oRow("CalendarStartDate") = "Start DateTime"
                        oRow("CalendarEndDate") = "End DateTime"
                        oRow("CalendarDescription") = "Project Name"
                    Else
                        ' Every other new entity gets a fresh Guid, the default embedded icons and
                        ' the descriptor's names and entity type; the flags then depend on the
                        ' name.
                        oRow = ds.Tables("CustomViews").NewRow
                        oRow("ID") = Guid.NewGuid
                        oRow("icon") = Images.ConvertIconToBytes(Images.GetEmbeddedIcon("Gallanex.UI.Toolkit.ico"))
                        oRow("bitmap") = Images.ConvertImageToBytes(Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp"), ImageFormat.Bmp)
                        oRow("DisplayName") = SyncEntityDescriptor.DisplayName
                        oRow("Name") = SyncEntityDescriptor.Name
                        oRow("Description") = SyncEntityDescriptor.Description
                        oRow("EntityType") = SyncEntityDescriptor.EntityType.ToString
                        ' Relation and extended entities are added with every display flag off;
                        ' the extended activity and opportunity branches also replace the display
                        ' name. Ordinary entities appear as a tab and a view, but not in the menu
                        ' or as a widget.
                        If SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Or SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED) Then
                            oRow("Tab") = False
                            oRow("Menu") = False
                            oRow("View") = False
                            oRow("Widget") = False
                            oRow("CalendarSwitch") = False
                            oRow("CalendarStartDate") = String.Empty
                            oRow("CalendarEndDate") = String.Empty
                            oRow("CalendarDescription") = String.Empty
                        ElseIf SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED_ACTIVITY) Then
                            oRow("DisplayName") = "Activities Extended"
                            oRow("Tab") = False
                            oRow("Menu") = False
                            oRow("View") = False
                            oRow("Widget") = False
                            oRow("CalendarSwitch") = False
                            oRow("CalendarStartDate") = String.Empty
                            oRow("CalendarEndDate") = String.Empty
                            oRow("CalendarDescription") = String.Empty
                        ElseIf SyncEntityDescriptor.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED_OPPORTUNITY) Then
                            oRow("DisplayName") = "Opportunities Extended"
                            oRow("Tab") = False
                            oRow("Menu") = False
                            oRow("View") = False
                            oRow("Widget") = False
                            oRow("CalendarSwitch") = False
                            oRow("CalendarStartDate") = String.Empty
                            oRow("CalendarEndDate") = String.Empty
                            oRow("CalendarDescription") = String.Empty
                        Else
                            oRow("Tab") = True
                            oRow("Menu") = False
                            oRow("View") = True
                            oRow("Widget") = False

                            oRow("CalendarSwitch") = False
                            oRow("CalendarStartDate") = String.Empty
                            oRow("CalendarEndDate") = String.Empty
                            oRow("CalendarDescription") = String.Empty
                        End If
                    End If
                    ds.Tables("CustomViews").Rows.Add(oRow)
                    ds.AcceptChanges()
                End If
            Next

            ' Rows to drop are gathered during the scan and removed afterwards, so the indexes
            ' used by the loop do not shift.
            If ds.Tables.Count <> 0 Then
                Dim sRemoveRow As New ArrayList
                For i As Integer = 0 To ds.Tables("CustomViews").Rows.Count - 1
                    SyncRowFound = False

                    Dim oRow As DataRow = ds.Tables("CustomViews").Rows(i)
                    ' GetCustomSubEntities is queried again for each row, so the work grows with
                    ' the number of rows times the number of entities.
                    For Each SyncEntityDescriptor As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                        If oRow("Name").ToString.ToUpper = SyncEntityDescriptor.Name.ToString.ToUpper Then
                            SyncRowFound = True
                            Exit For
                        End If
                    Next
                    ' A row is dropped when no entity has its name and, while the
                    ' DisplayErrorsFileName file is absent, also when its name contains the
                    ' relation entity constant.
                    If SyncRowFound = False Then

                        sRemoveRow.Add(ds.Tables("CustomViews").Rows(i))

                    Else
                        If File.Exists(LogError.DisplayErrorsFileName) = True Then


                        Else

                            If oRow("Name").ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) = True Then
                                sRemoveRow.Add(ds.Tables("CustomViews").Rows(i))
                            End If

                        End If
                    End If


                Next
                'Remove the deleted rows.
                For x As Integer = 0 To sRemoveRow.Count - 1
                    ds.Tables("CustomViews").Rows.Remove(sRemoveRow(x))
                Next
                ' After the removals the table is committed and written through
                ' SaveSubEntitiesDataSet, replacing the per-database file.
                ds.Tables("CustomViews").AcceptChanges()
                'Save the info to disk.
                SaveSubEntitiesDataSet(ds)

            End If

        Catch ex As Exception
            ' Any failure is logged; changes made before it stay in the dataset but are not saved,
            ' since the save is the last step.
            LogError.Write(ex, "SyncSubEntitiesDataSet")
        End Try
    End Sub

End Class
