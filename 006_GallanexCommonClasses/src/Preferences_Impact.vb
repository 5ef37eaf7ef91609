' Keeps one user's settings as name/value rows in an XML config file, and builds the folder and
' file paths for per-database, per-entity and shared files, creating folders as it goes. The
' constructor migrates old folder layouts, then loads the config into oDataSetConfig, rebuilding
' it with defaults when it is missing or unreadable, and then loads the four formula colours. It
' must finish before GetValue, SetValue or any stored property is used. Path members chain
' PreferenceFolder, CurrentDatabaseName and the entity name. The rest of the class loads,
' upgrades, creates and saves entity data sets for formulas, automation, campaigns and
' notifications under the shared folder, and the per-user view list under the workgroup folder.
Option Explicit On
Imports System.Drawing.Color
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

''' <summary>
''' One instance holds the loaded config table and the folder settings. GetValue and SetValue work
''' on that in-memory table, and every change rewrites ConfigFilename. Two instances over one folder
''' therefore keep separate copies, and each write replaces the whole file with the writing
''' instance's rows.
''' </summary>
Public Class Preferences_Impact
    ''' <summary>
    ''' GetValue and SetValue look the config table up by this name, so it has to match the table
    ''' element name in ConfigFilename. CreateConfigXMlFile writes that name, and a read that infers
    ''' the schema keeps it, because an inferred table is named after its element.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private Const PowerNotesTableName As String = "PowerNotes"
    ''' <summary>
    ''' Stored as the text "TRUE" or "FALSE" under the key SharedPreferences, like the other
    ''' switches in the config table.
    ''' </summary>
    Public Property SharedPreferences() As Boolean
        Get
            ' Any stored value other than exactly "TRUE" reads as False, and that includes the
            ' empty string GetValue returns for a missing row.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal Value As Boolean)
            ' IIf returns Object here, so the chosen literal reaches SetValue as the text "TRUE"
            ' or "FALSE".
            SetValue("SharedPreferences", IIf(Value, "TRUE", "FALSE"))
        End Set
    End Property

    Private _PreferenceFolder As String = String.Empty
    ''' <summary>
    ''' Root of the local preference tree. ConfigFilename and CurrentDatabaseFolder are both built
    ''' on it, so it must be set before either is read.
    ''' </summary>
    Public Property PreferenceFolder() As String
        Get
            ' The trailing separator is added on read and kept in the field, so every path built
            ' on this value gets exactly one "\". An unset folder reads as "\".
            If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder &= "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            ' Stored as given; the separator is only added when the getter runs.
            _PreferenceFolder = Value
            Try
                ' The folder is created as soon as the value is set, so later paths under it can
                ' be written at once.
                If Not Gallanex.Common.Utilities.Computer.FolderExists(_PreferenceFolder) Then System.IO.Directory.CreateDirectory(_PreferenceFolder)
            Catch ex As Exception
                ' The failure is logged and swallowed and the value stays set. The constructor
                ' carries on, and later writes under this folder fail on their own.
                Utilities.LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property

    Private _PreferenceFolderShared As String = String.Empty
    ''' <summary>
    ''' Root of the per-entity shared files: formulas, automation, campaigns, notifications, detail
    ''' layouts and calendar types. The constructor sets it to the given shared path plus the
    ''' Toolkit subfolder. This property never creates the folder.
    ''' </summary>
    Public Property PreferenceFolderShared() As String
        Get
            ' An empty value stays empty instead of becoming "\". This lets the Directory.Exists
            ' checks and the SaveAutomationDataSet guard recognise an unset shared folder.
            If _PreferenceFolderShared <> String.Empty Then
                If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared &= "\"
            End If
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            ' Stored without adding a separator; the constructor passes a value that already ends
            ' in "\".
            _PreferenceFolderShared = Value
        End Set
    End Property
    ''' <summary>
    ''' This is the default property, so instance(entity) returns that entity's local folder in the
    ''' current database and creates it if missing. With PreferenceFolder "C:\Prefs\", database
    ''' "Sales" and entity "Contact" it returns "C:\Prefs\CurrentDatabase\Sales\Contact\".
    ''' </summary>
    Default Public ReadOnly Property PreferenceFolderLocal(ByVal EntityName As String) As String
        Get
            Dim myFolder As String
            ' CurrentDatabaseFolder already ends in "\", and the entity name is followed by one
            ' more, so the result can take a bare file name.
            myFolder = CurrentDatabaseFolder & EntityName & "\"
            If Not System.IO.Directory.Exists(myFolder) Then System.IO.Directory.CreateDirectory(myFolder)
            Return myFolder
        End Get
    End Property
    Private _CurrentDatabaseName As String = String.Empty
    ''' <summary>
    ''' Selects which CurrentDatabase subfolder the per-database file names point at. It is also
    ''' part of the config keys for layout choices, so each database remembers its own layouts.
    ''' </summary>
    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal Value As String)
            _CurrentDatabaseName = Value
            ' Reading CurrentDatabaseFolder creates the folder as a side effect, so this check
            ' already finds it. With an empty name the path is the CurrentDatabase folder followed
            ' by a doubled separator.
            If Not System.IO.Directory.Exists(CurrentDatabaseFolder) Then System.IO.Directory.CreateDirectory(CurrentDatabaseFolder)
        End Set
    End Property

    ''' <summary>
    ''' Per-database folder under PreferenceFolder. Each read creates the CurrentDatabase folder and
    ''' the database subfolder if either is missing, so any path built from it can be written
    ''' straight away.
    ''' </summary>
    Public ReadOnly Property CurrentDatabaseFolder() As String
        Get
            If Not System.IO.Directory.Exists(PreferenceFolder & "CurrentDatabase\") Then System.IO.Directory.CreateDirectory(PreferenceFolder & "CurrentDatabase\")
            If Not System.IO.Directory.Exists(PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\") Then System.IO.Directory.CreateDirectory(PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\")
            ' The result always ends in "\", so callers append bare file names. "C:\Prefs\" with
            ' database "Sales" gives "C:\Prefs\CurrentDatabase\Sales\".
            Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\"
        End Get
    End Property
    ''' <summary>
    ''' Per-database file listing available users for an entity, with one file per tab mode.
    ''' </summary>
    Public ReadOnly Property AvailUsersFileName(ByVal sEntityName As String, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode)
        Get
            ' All uses the plain name, and every other mode inserts its enum name. Entity
            ' "Contact" with All gives "Contact.AvailUsers.xml"; with another mode it gives
            ' "Contact.AvailUsers.<mode name>.xml", both in CurrentDatabaseFolder.
            Select Case EntityTabMode
                Case GallanexEnumorators.EntityTabMode.All
                    Return CurrentDatabaseFolder & sEntityName & ".AvailUsers.xml"
                Case Else
                    Return CurrentDatabaseFolder & sEntityName & ".AvailUsers." & EntityTabMode.ToString & ".xml"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The file name combines entity and pick-list name. Entity "Contact" and pick list "Status"
    ''' give "&lt;CurrentDatabaseFolder&gt;Contact.Status.PanelCustom1.xml". Only the folder is
    ''' created, not the file.
    ''' </summary>
    Public ReadOnly Property PanelCustom1FileName(ByVal sEntityName As String, ByVal PickListname As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & "." & PickListname & ".PanelCustom1.xml"
        End Get
    End Property

    ''' <summary>
    ''' Same scheme as PanelCustom1FileName with the PanelCustom2 suffix, so both panel files for
    ''' one pick list sit side by side.
    ''' </summary>
    Public ReadOnly Property PanelCustom2FileName(ByVal sEntityName As String, ByVal PickListname As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & "." & PickListname & ".PanelCustom2.xml"
        End Get
    End Property


    ''' <summary>
    ''' One file per entity in the current database. Reading CurrentDatabaseFolder creates the
    ''' folder; the file is left to the caller.
    ''' </summary>
    Public ReadOnly Property ShowForFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".ShowFor.xml"
        End Get
    End Property

    Public ReadOnly Property OptionsFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".Options.V7.xml"
        End Get
    End Property
    Public ReadOnly Property YesNoFieldsFileName(ByVal sEntityName As String) As String
        Get
            Return CurrentDatabaseFolder & sEntityName & ".YesNoOptionsFields.xml"
        End Get
    End Property
    ''' <summary>
    ''' One layout file per entity, view mode and tab mode, with both enum values inserted by their
    ''' ToString names. Renaming an enum member therefore changes the file name, and files saved
    ''' under the old name are no longer found.
    ''' </summary>
    Public ReadOnly Property PanelLayoutsFileName(ByVal sEntityName As String, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode) As String
        Get
            ' Entity "Contact" with view mode V and tab mode T gives
            ' "<CurrentDatabaseFolder>Contact.V.T.PanelLayouts.v7.xml".
            Return CurrentDatabaseFolder & sEntityName & "." & EntityViewMode.ToString & "." & EntityTabMode.ToString & ".PanelLayouts.v7.xml"
        End Get
    End Property

    ''' <summary>
    ''' Returns the chosen detail layout as a bare file name, not a path, for this database, entity
    ''' and view mode. A default and a shared-folder fallback apply as traced below.
    ''' </summary>
    Public Property CurrentDetailsLayoutFileName(ByVal sEntityName As String, ByVal sViewMode As String) As String
        Get
            ' Both names pass through Strings.ProperCase before they form the key and the shared
            ' subfolder name, so the getter uses the ProperCase form rather than the caller's
            ' spelling.
            sEntityName = Utilities.Strings.ProperCase(sEntityName)
            sViewMode = Utilities.Strings.ProperCase(sViewMode)

            Dim sFileName As String
            ' Key example: database "Sales", entity "Contact" and view "Detail" give
            ' "CurrentDetailsLayoutFileName.Sales.Contact.Detail".
            sFileName = GetValue("CurrentDetailsLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sViewMode)
            ' A missing or empty entry gets the default name. It is saved at once, so later reads
            ' find it stored as the chosen layout.
            If sFileName = String.Empty Then
                sFileName = "Basic Data Entry.dly"
                SetValue("CurrentDetailsLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sViewMode, sFileName)
            End If
            ' The fallback is skipped when PreferenceFolderShared is empty or does not exist. The
            ' stored name is then returned without checking that the file exists.
            If System.IO.Directory.Exists(PreferenceFolderShared) Then
                ' If the chosen file is not in the entity's shared folder, the first .dly file
                ' there is returned instead. The substitute is not saved, so the stored choice is
                ' still used if that file reappears. With no .dly files the stored name is
                ' returned. If the entity subfolder itself is missing, GetFiles throws and the
                ' exception reaches the caller.
                If Not System.IO.File.Exists(PreferenceFolderShared & sEntityName & "\" & sFileName) Then
                    Dim oDirectoryINfo As New System.IO.DirectoryInfo(PreferenceFolderShared & sEntityName)
                    Dim fi As System.IO.FileInfo
                    ' GetFiles returns files in file-system order, so when several .dly files
                    ' exist, which one is taken is not set by this code.
                    For Each fi In oDirectoryINfo.GetFiles("*.dly")
                        sFileName = fi.Name
                        Exit For
                    Next
                End If
            End If
            Return sFileName
        End Get
        Set(ByVal Value As String)
            ' Stores the name under the same key pattern as the getter, built from sEntityName and
            ' sViewMode exactly as passed in.
            SetValue("CurrentDetailsLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sViewMode, Value)
        End Set
    End Property

    ''' <summary>
    ''' Grid layout file name per database, entity and view mode. Names are used as passed, and no
    ''' shared-folder fallback applies.
    ''' </summary>
    Public Property CurrentGridExLayoutFileName(ByVal sEntityName As String, ByVal sEntityViewMode As String) As String
        Get
            Dim sFileName As String
            ' Database "Sales", entity "Contact" and view mode "List" give the key
            ' "CurrentGridExLayoutFileName.Sales.Contact.List".
            sFileName = GetValue("CurrentGridExLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sEntityViewMode)
            ' The first read stores "Default.layout", so the entry exists from then on and a
            ' caller's own choice replaces it through the setter.
            If sFileName = String.Empty Then
                sFileName = "Default.layout"
                SetValue("CurrentGridExLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sEntityViewMode, sFileName)
            End If
            Return sFileName
        End Get
        Set(ByVal Value As String)
            SetValue("CurrentGridExLayoutFileName." & CurrentDatabaseName & "." & sEntityName & "." & sEntityViewMode, Value)
        End Set
    End Property
    ''' <summary>
    ''' Shared pivot-layout folder for an entity under the workgroup's supplemental-files path,
    ''' created on first use. The entity name is lower-cased, so "Contact" and "contact" share one
    ''' folder. The result has no trailing separator.
    ''' </summary>
    Public ReadOnly Property PreferenceFolderSharedPivotLayouts(ByVal HostFramework As Act.Framework.ActFramework, ByVal entityname As String) As String
        Get
            ' For entity "Contact" the path ends in "\_Pivot Layouts\contact"; callers add "\"
            ' before a file name, as CurrentPivotLayoutFile does.
            Dim suppFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Pivot Layouts\" & entityname.ToLower
            If Not System.IO.Directory.Exists(suppFolder) Then
                System.IO.Directory.CreateDirectory(suppFolder)
            End If
            Return suppFolder
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the pivot folder but with the "_Chart Layouts" subfolder: lower-cased entity
    ''' name, no trailing separator, created if missing.
    ''' </summary>
    Public ReadOnly Property PreferenceFolderSharedChartLayouts(ByVal HostFramework As Act.Framework.ActFramework, ByVal entityname As String) As String
        Get
            Dim suppFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Chart Layouts\" & entityname.ToLower
            If Not System.IO.Directory.Exists(suppFolder) Then
                System.IO.Directory.CreateDirectory(suppFolder)
            End If
            Return suppFolder
        End Get
    End Property
    ''' <summary>
    ''' Stores and returns a full path rather than a bare file name, keyed by database and entity
    ''' only, so each database has one pivot choice per entity.
    ''' </summary>
    Public Property CurrentPivotLayoutFile(ByVal HostFramework As Act.Framework.ActFramework, ByVal sEntityName As String) As String
        Get
            Dim sFileName As String = GetValue("CurrentPivotLayoutFileName." & CurrentDatabaseName & "." & sEntityName)
            If sFileName = String.Empty Then
                ' The default names a fixed file in the entity's shared pivot folder. The folder
                ' is created here but the file is not, so the returned path may point at a file
                ' that does not exist.
                sFileName = PreferenceFolderSharedPivotLayouts(HostFramework, sEntityName) & "\Created Date - By Manager.piv"
                ' Saved on first read, so later reads return the stored path without touching the
                ' pivot folder.
                SetValue("CurrentPivotLayoutFileName." & CurrentDatabaseName & "." & sEntityName, sFileName)
            End If
            Return sFileName
        End Get
        Set(ByVal Value As String)
            SetValue("CurrentPivotLayoutFileName." & CurrentDatabaseName & "." & sEntityName, Value)
        End Set
    End Property
    ''' <summary>
    ''' For entity "Contact" the default is "&lt;workgroup&gt;\Gallanex\Toolkit\_Chart
    ''' Layouts\contact\Contact created - Bar Chart.cht". The folder is lower-cased, while the file
    ''' name keeps the case passed in.
    ''' </summary>
    Public Property CurrentChartLayoutFile(ByVal HostFramework As Act.Framework.ActFramework, ByVal sEntityName As String) As String
        Get
            Dim sFileName As String = GetValue("CurrentChartLayoutFileName." & CurrentDatabaseName & "." & sEntityName)
            If sFileName = String.Empty Then
                sFileName = PreferenceFolderSharedChartLayouts(HostFramework, sEntityName) & "\" & sEntityName & " created - Bar Chart.cht"
                ' Saved on first read, so later reads return the stored full path without calling
                ' PreferenceFolderSharedChartLayouts again.
                SetValue("CurrentChartLayoutFileName." & CurrentDatabaseName & "." & sEntityName, sFileName)
            End If
            Return sFileName
        End Get
        Set(ByVal Value As String)
            SetValue("CurrentChartLayoutFileName." & CurrentDatabaseName & "." & sEntityName, Value)
        End Set
    End Property
    ''' <summary>
    ''' One config file for the user, kept directly in PreferenceFolder and shared by all databases.
    ''' Per-database settings are told apart by the database name inside their keys.
    ''' </summary>
    Public ReadOnly Property ConfigFilename() As String
        Get
            ' The file name is fixed, so changing CurrentDatabaseName never switches to another
            ' config file.
            Return PreferenceFolder & "Gallanex.UI.Impact.v12.Config.xml"
        End Get
    End Property

    ''' <summary>
    ''' NavBar layout files are kept per database. The V2010 and V7 names are separate files, so
    ''' each property reads and writes only its own file.
    ''' </summary>
    Public ReadOnly Property NavBarLayoutFactoryFileName() As String
        Get
            Return CurrentDatabaseFolder & "NavBarLayoutFactory.V2010.xml"
        End Get
    End Property
    Public ReadOnly Property NavBarLayoutFileName() As String
        Get
            Return CurrentDatabaseFolder & "NavBarLayout.V2010.xml"
        End Get
    End Property
    Public ReadOnly Property NavBarLayoutFileNameV5() As String
        Get
            Return CurrentDatabaseFolder & "NavBarLayout.V7.xml"
        End Get
    End Property
    Public ReadOnly Property NavBarOutlookLayoutFileNameV5() As String
        Get
            Return CurrentDatabaseFolder & "NavBarOutkookLayout.V7.xml"
        End Get
    End Property
    Public ReadOnly Property NavBarOutlookLayoutFileName() As String
        Get
            Return CurrentDatabaseFolder & "NavBarOutLookLayout.V2010.xml"
        End Get
    End Property
    ''' <summary>
    ''' The four formula colours are cached in fields. Each getter returns its field, and each
    ''' setter updates the field and stores the ARGB integer as text under the property's own name.
    ''' The constructor loads stored values back through these setters.
    ''' </summary>
    Public Property FormulaResultsNonActiveBackground() As System.Drawing.Color
        Get
            Return _FormulaResultsNonActiveBackground
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _FormulaResultsNonActiveBackground = Value
            ' ToArgb gives a signed 32-bit integer, which is stored as its decimal text; the
            ' constructor turns it back into a colour with Color.FromArgb.
            SetValue("FormulaResultsNonActiveBackground", Value.ToArgb)
        End Set
    End Property
    Public Property FormulaFieldNonActiveBackground() As System.Drawing.Color
        Get
            Return _FormulaFieldNonActiveBackground
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _FormulaFieldNonActiveBackground = Value
            SetValue("FormulaFieldNonActiveBackground", Value.ToArgb)
        End Set
    End Property
    Public Property FormulaResultsActiveBackground() As System.Drawing.Color
        Get
            Return _FormulaResultsActiveBackground
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _FormulaResultsActiveBackground = Value
            SetValue("FormulaResultsActiveBackground", Value.ToArgb)
        End Set
    End Property
    Public Property FormulaFieldActiveBackground() As System.Drawing.Color
        Get
            Return _FormulaFieldActiveBackground
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _FormulaFieldActiveBackground = Value
            SetValue("FormulaFieldActiveBackground", Value.ToArgb)
        End Set
    End Property
    ''' <summary>
    ''' Calendar type files are kept in the shared folder, not per database. With
    ''' PreferenceFolderShared empty, both the "Calendar\" folder and the file path are relative to
    ''' the process's current directory.
    ''' </summary>
    Public ReadOnly Property xmlFileNameCalendarTypesProjects() As String
        Get
            If Not System.IO.Directory.Exists(PreferenceFolderShared & "Calendar\") Then System.IO.Directory.CreateDirectory(PreferenceFolderShared & "Calendar\")
            Return PreferenceFolderShared & "Calendar\CalendarTypesProjects.xml"
        End Get
    End Property
    ''' <summary>
    ''' Same folder rule as xmlFileNameCalendarTypesProjects, with a different file in the same
    ''' "Calendar\" folder.
    ''' </summary>
    Public ReadOnly Property xmlFileNameCalendarTypesEditForm() As String
        Get
            If Not System.IO.Directory.Exists(PreferenceFolderShared & "Calendar\") Then System.IO.Directory.CreateDirectory(PreferenceFolderShared & "Calendar\")
            Return PreferenceFolderShared & "Calendar\CalendarTypesEditForm.xml"
        End Get
    End Property
    ''' <summary>
    ''' These defaults match the colour rows CreateConfigXMlFile writes, so the properties hold them
    ''' until the constructor finds stored values.
    ''' </summary>
    Private _FormulaFieldActiveBackground As System.Drawing.Color = LightYellow
    Private _FormulaResultsActiveBackground As System.Drawing.Color = LightGreen
    Private _FormulaFieldNonActiveBackground As System.Drawing.Color = WhiteSmoke
    Private _FormulaResultsNonActiveBackground As System.Drawing.Color = WhiteSmoke
    ''' <summary>
    ''' In-memory copy of the config file. GetValue and SetValue work on its ConfigDataSet table,
    ''' and SetValue writes the whole set back.
    ''' </summary>
    Private oDataSetConfig As New DataSet
    Private oDataSetACTForms As New DataSet
    ''' <summary>
    ''' Set only when the constructor finds no config file and creates one; the overload with
    ''' isSmartNotes reads it to apply first-run overrides.
    ''' </summary>
    Private lFirstTimeCreatingPreferences As Boolean = False


    ''' <summary>
    ''' Constructor for callers without a database name. It runs the full constructor with an empty
    ''' name, then, only when the config file was created during that call, sets ACTOLDDBMode,
    ''' PhoneButtonSwitch, EmailButtonSwitch and NavBarSwitch to "FALSE".
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal isSmartNotes As Boolean)
        ' Me.New must come first and runs the whole load, so lFirstTimeCreatingPreferences is
        ' already set when the check below runs.
        Me.New(sPreferenceFolder, sPreferenceFolderShared, String.Empty)
        ' ACTOLDDBMode and NavBarSwitch change from their "TRUE" defaults, so their calls write
        ' the file. PhoneButtonSwitch and EmailButtonSwitch already default to "FALSE", so their
        ' calls write nothing.
        If lFirstTimeCreatingPreferences Then
            SetValue("ACTOLDDBMode", "FALSE")

            SetValue("ACTOLDDBMode", "FALSE")
            SetValue("PhoneButtonSwitch", "FALSE")
            SetValue("EmailButtonSwitch", "FALSE")
            SetValue("NavBarSwitch", "FALSE")
        End If
    End Sub


    ''' <summary>
    ''' Builds the instance in a fixed order: upgrade old preferences, set and create the local
    ''' folders, migrate shared and local folder layouts, load or rebuild the config, then load the
    ''' colours. ConfigFilename depends on PreferenceFolder, and the migration copies into
    ''' CurrentDatabase, so both folder assignments must come first. An exception escaping these
    ''' steps is logged and leaves the instance partly built.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String)
        Try
            ' The two upgrade routines run, in this order, only when the support folder under the
            ' preference path is missing; whenever that folder exists they are skipped.
            If Not System.IO.Directory.Exists(Utilities.GallanexEnumorators.GetPreferencePath & Utilities.GallanexEnumorators.GallanexSupportFolder) Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If
            ' Assigning through the property creates the folder, and the getter later adds the
            ' trailing separator the paths below rely on.
            PreferenceFolder = sPreferenceFolder
            ' Me. is needed because the parameter of the same name hides the property. The setter
            ' creates "CurrentDatabase\<name>\" under PreferenceFolder.
            Me.CurrentDatabaseName = CurrentDatabaseName

            ' A failed folder move is logged and the config is still loaded.
            Try
            If sPreferenceFolderShared <> String.Empty Then
                ' For sPreferenceFolderShared "S:\Act" this becomes "S:\Act\Gallanex\Toolkit\".
                ' With no shared folder given, PreferenceFolderShared stays empty, and the
                ' per-entity paths built from it become relative to the current directory.
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\"
                ' Only a shared folder that did not exist before triggers the migration, so the
                ' old layout is moved at most once per shared location.
                If Not Gallanex.Common.Utilities.Computer.FolderExists(PreferenceFolderShared) Then
                    System.IO.Directory.CreateDirectory(PreferenceFolderShared)
                    ' Cuts at the last "Gallanex\Toolkit", so "S:\Act\Gallanex\Toolkit\" gives
                    ' "S:\Act\", and the old folder then reads "S:\Act\\Layouts\_Toolkit\".
                    Dim oldFolder As String = PreferenceFolderShared.Substring(0, PreferenceFolderShared.LastIndexOf("Gallanex\Toolkit"))
                    oldFolder &= "\Layouts\_Toolkit\"
                    If Gallanex.Common.Utilities.Computer.FolderExists(oldFolder) Then
                        ' The old folder is deleted, recursively, only when the copy reports
                        ' success, so a failed copy leaves the old files in place.
                        If Utilities.Computer.CopyDirectory(oldFolder, PreferenceFolderShared, False) Then
                            System.IO.Directory.Delete(oldFolder, True)
                            ' After a successful move, a copied "Users Preferences" subfolder is
                            ' removed from the new shared folder.
                            If System.IO.Directory.Exists(PreferenceFolderShared & "Users Preferences\") Then
                                System.IO.Directory.Delete(PreferenceFolderShared & "Users Preferences\", True)
                            End If
                        End If
                    End If
                End If
            End If

            ' Moves an older CustomViews folder into CurrentDatabase only when it still holds
            ' CustomViews.xml. CurrentDatabase already exists, so both CustomViews and MathFunctions
            ' are merged in and removed only after a successful copy.
            If System.IO.Directory.Exists(PreferenceFolder & "CustomViews\") Then
                If System.IO.File.Exists(PreferenceFolder & "CustomViews\CustomViews.xml") Then
                    If Gallanex.Common.Utilities.Computer.CopyDirectory(PreferenceFolder & "CustomViews\", PreferenceFolder & "CurrentDatabase\", False) Then
                        System.IO.Directory.Delete(PreferenceFolder & "CustomViews\", True)
                    End If
                    If Gallanex.Common.Utilities.Computer.CopyDirectory(PreferenceFolder & "MathFunctions\", PreferenceFolder & "CurrentDatabase\", False) Then
                        System.IO.Directory.Delete(PreferenceFolder & "MathFunctions\", True)
                    End If
                End If
            End If
            Catch ex As Exception
                Utilities.LogError.Write(ex, "PreferencesDataSet:New")
            End Try

            ' A missing config file marks a first run, and the full default row set is written
            ' before loading.
            If Not System.IO.File.Exists(ConfigFilename) Then
                lFirstTimeCreatingPreferences = True
                CreateConfigXMlFile()
            End If
            Try
                ' ReadXml uses the schema when the file carries one. Files last written by
                ' SetValue carry none, so their columns are inferred as text.
                oDataSetConfig.ReadXml(ConfigFilename)
                ' The key must be set after every load because an inferred schema has none, and
                ' Rows.Find in GetValue and SetValue needs it. Setting it throws when two rows
                ' share a PreferenceName or one row has none, and that sends the load into the
                ' rebuild below.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' An unreadable or inconsistent file is deleted and replaced by the defaults, so
                ' every stored setting is lost, including per-database layout choices.
                ' lFirstTimeCreatingPreferences stays False on this path.
                IO.File.Delete(ConfigFilename)
                CreateConfigXMlFile()
                ' Reset clears the tables and schema left by the failed read, so the second
                ' ReadXml starts from an empty data set.
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(ConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

            ' Colours load through the property setters, which call SetValue with the same number.
            ' The stored text is unchanged, so nothing is written. GetValue returns text, which VB
            ' converts to Integer for FromArgb. Non-numeric text throws, the outer catch logs it,
            ' and the remaining colours keep their defaults.
            If GetValue("FormulaFieldActiveBackground") <> String.Empty Then FormulaFieldActiveBackground = FromArgb(GetValue("FormulaFieldActiveBackground"))
            If GetValue("FormulaResultsActiveBackground") <> String.Empty Then FormulaResultsActiveBackground = FromArgb(GetValue("FormulaResultsActiveBackground"))
            If GetValue("FormulaFieldNonActiveBackground") <> String.Empty Then FormulaFieldNonActiveBackground = FromArgb(GetValue("FormulaFieldNonActiveBackground"))
            If GetValue("FormulaResultsNonActiveBackground") <> String.Empty Then FormulaResultsNonActiveBackground = FromArgb(GetValue("FormulaResultsNonActiveBackground"))
        Catch ex As Exception
            Utilities.LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub
    ''' <summary>
    ''' Writes a fresh config file holding every default preference, with its schema, so column
    ''' types and the PreferenceName key survive the first load. The constructor calls it when the
    ''' file is missing or could not be loaded. It overwrites ConfigFilename and does not touch
    ''' oDataSetConfig.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim oDataSet As New DataSet
        Dim oDataTable As New DataTable(ConfigTableName)
        With oDataTable
            ' id auto-increments for the rows below. GetValue and SetValue look rows up by
            ' PreferenceName only and never read it.
            Dim oColumn As DataColumn = .Columns.Add("id", System.Type.GetType("System.Int32"))
            With oColumn
                .AutoIncrement = True
            End With
            .Columns.Add("PreferenceName", System.Type.GetType("System.String"))
            .Columns.Add("PreferenceValue", System.Type.GetType("System.String"))

            ' A one-element array, because DataTable.PrimaryKey takes an array of columns.
            Dim primaryKeyColumns(0) As DataColumn
            Dim oDataRow As DataRow


            ' PreferenceName is the key, so a second block below with a name already used would
            ' throw at Rows.Add before anything is written.
            primaryKeyColumns(0) = .Columns("PreferenceName")
            .PrimaryKey = primaryKeyColumns

            ' Every default follows the same NewRow, set name and value, Rows.Add pattern. A new
            ' preference needs one more block here; users with an existing file get String.Empty
            ' from GetValue until SetValue first stores the value.
            oDataRow = .NewRow
            ' All values are stored as text: switches as "TRUE" or "FALSE", numbers as digits and
            ' colours as ARGB integers converted to text.
            oDataRow("PreferenceName") = "MasterSwitch"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "SharedPreferences"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACTOLDDBMode"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "EntityDataMode"
            oDataRow("PreferenceValue") = "0"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "SubEntity.ListView.EditMode"
            oDataRow("PreferenceValue") = "0"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "SubEntity.DetailsView.EditMode"
            oDataRow("PreferenceValue") = "0"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            ' VirtualMode.CutOverCount and View.AutoRefreshMinutes hold numbers, but as text like
            ' every other value in this table.
            oDataRow("PreferenceName") = "VirtualMode.CutOverCount"
            oDataRow("PreferenceValue") = "1000"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "VirtualMode.Switch"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "View.AutoRefresh"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "View.AutoRefreshMinutes"
            oDataRow("PreferenceValue") = "30"
            .Rows.Add(oDataRow)


            oDataRow = .NewRow
            oDataRow("PreferenceName") = "MultipleEditFormsSwitch"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "NavBarSwitch"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "NavBarStyle"
            oDataRow("PreferenceValue") = "ACT"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "LookupManagerSwitch"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "CustomFormsSwitch"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "GallanexTabControlSwitch"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "CustomFormsToByPass"
            ' One string holding several type names, each followed by a semicolon, including the
            ' last.
            oDataRow("PreferenceValue") = "Gallanex.UI.Toolkit.frmAbout;Gallanex.UI.Toolkit.frmWelcome;Janus.Windows.UI.Dock.Internal.JNSBZ;System.Windows.Forms.PropertyGridInternal;"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "RenameViewsSwitch"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "EmailButtonSwitch"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "PhoneButtonSwitch"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "DesignerToolbarSwitch"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "DefaultColorScheme"
            oDataRow("PreferenceValue") = "Office - 2007"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "DefaultColorSchemeName"
            oDataRow("PreferenceValue") = "Blue"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "DefaultColorScheme.v10"
            oDataRow("PreferenceValue") = "Office - 2007"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "DefaultColorSchemeName.v10"
            oDataRow("PreferenceValue") = "Custom"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "TextMsgCarrier"
            ' An empty default still creates the row, so a later SetValue updates that row instead
            ' of adding one. GetValue returns String.Empty either way.
            oDataRow("PreferenceValue") = ""
            .Rows.Add(oDataRow)


            oDataRow = .NewRow
            oDataRow("PreferenceName") = "IdenticalPreferenceFolder"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)


            oDataRow = .NewRow
            oDataRow("PreferenceName") = "AttachCompanyOnNew"
            oDataRow("PreferenceValue") = ""
            .Rows.Add(oDataRow)


            oDataRow = .NewRow
            oDataRow("PreferenceName") = "AttachCurrentContactOnNew"
            oDataRow("PreferenceValue") = ""
            .Rows.Add(oDataRow)


            oDataRow = .NewRow
            oDataRow("PreferenceName") = "AttachCurrentCompanyOnNew"
            oDataRow("PreferenceValue") = ""
            .Rows.Add(oDataRow)


            oDataRow = .NewRow
            oDataRow("PreferenceName") = "AttachCurrentGroupOnNew"
            oDataRow("PreferenceValue") = ""
            .Rows.Add(oDataRow)


            oDataRow = .NewRow
            oDataRow("PreferenceName") = "AttachCurrentOpportunityOnNew"
            oDataRow("PreferenceValue") = ""
            .Rows.Add(oDataRow)


            oDataRow = .NewRow
            oDataRow("PreferenceName") = "PanelBackNextSwitch"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)


            oDataRow = .NewRow
            oDataRow("PreferenceName") = "PanelIntelliFindSwitch"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)


            oDataRow = .NewRow
            oDataRow("PreferenceName") = "IntelliFindSwitch"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACTViewToolbarSwitch"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACTStatusToolbarSwitch"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "Toolbar.Visible"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            ' The ACT.Entity.*.Text rows hold a display text per entity. The Task entity's default
            ' is "Activity" and the Report entity's is "Reports".
            oDataRow("PreferenceName") = "ACT.Entity.Contact.Text"
            oDataRow("PreferenceValue") = "Contact"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACT.Entity.Group.Text"
            oDataRow("PreferenceValue") = "Group"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACT.Entity.Company.Text"
            oDataRow("PreferenceValue") = "Company"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACT.Entity.Opportunity.Text"
            oDataRow("PreferenceValue") = "Opportunity"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACT.Entity.Task.Text"
            oDataRow("PreferenceValue") = "Activity"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACT.Entity.Calendar.Text"
            oDataRow("PreferenceValue") = "Calendar"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACT.Entity.Dashboard.Text"
            oDataRow("PreferenceValue") = "Dashboard"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACT.Entity.Report.Text"
            oDataRow("PreferenceValue") = "Reports"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "ACT.Entity.Search.Text"
            oDataRow("PreferenceValue") = "Search"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "AdminFormSync"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "UserFormSync"
            oDataRow("PreferenceValue") = String.Empty
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "TeamFormSync"
            oDataRow("PreferenceValue") = String.Empty
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "RoleFormSync"
            oDataRow("PreferenceValue") = String.Empty
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "UserFormEdit"
            oDataRow("PreferenceValue") = String.Empty
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "TeamFormEdit"
            oDataRow("PreferenceValue") = String.Empty
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "RoleFormEdit"
            oDataRow("PreferenceValue") = String.Empty
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "FormulaResultsNonActiveBackground"
            ' The colour rows use the same colours as the field initialisers. The String column
            ' stores each ARGB integer as its decimal text.
            oDataRow("PreferenceValue") = WhiteSmoke.ToArgb
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "FormulaFieldNonActiveBackground"
            oDataRow("PreferenceValue") = WhiteSmoke.ToArgb
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "FormulaResultsActiveBackground"
            oDataRow("PreferenceValue") = LightGreen.ToArgb
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "FormulaFieldActiveBackground"
            oDataRow("PreferenceValue") = LightYellow.ToArgb
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "AutoRunTimer.StartOnOpen"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "AutoRunTimer.RoundUp"
            oDataRow("PreferenceValue") = "FALSE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "RoundTimer"
            oDataRow("PreferenceValue") = "1"
            .Rows.Add(oDataRow)

            ' The Thres rows come in time and colour pairs numbered 1 to 3. Each time defaults to
            ' "0" and each colour is stored as ARGB text.
            oDataRow = .NewRow
            oDataRow("PreferenceName") = "Thres1Time"
            oDataRow("PreferenceValue") = "0"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "Thres1Color"
            oDataRow("PreferenceValue") = White.ToArgb
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "Thres2Time"
            oDataRow("PreferenceValue") = "0"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "Thres2Color"
            oDataRow("PreferenceValue") = LightYellow.ToArgb
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "Thres3Time"
            oDataRow("PreferenceValue") = "0"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "Thres3Color"
            oDataRow("PreferenceValue") = Tomato.ToArgb
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "PullContactFields"
            oDataRow("PreferenceValue") = "TRUE"
            .Rows.Add(oDataRow)

            oDataRow = .NewRow
            oDataRow("PreferenceName") = "DisplayContactFields"
            oDataRow("PreferenceValue") = "Prefix"
            .Rows.Add(oDataRow)
        End With
        ' The table goes into a throwaway data set only for writing. WriteSchema embeds the column
        ' types and the key so the first load gets them back.
        oDataSet.Tables.Add(oDataTable)
        oDataSet.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
        ' The table is detached before Dispose. oDataSetConfig is filled only by reading the file
        ' back in the constructor.
        oDataSet.Tables.Remove(oDataTable)
        oDataSet.Dispose()
    End Sub

    ''' <summary>
    ''' Looks a preference up by its trimmed name through the PreferenceName key. A missing row and
    ''' a null value both give String.Empty, so callers cannot tell an unset preference from an
    ''' empty one. Any exception, such as a config table that never loaded, is logged and returns
    ''' Nothing, which VB's = String.Empty comparison also treats as empty.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Function GetValue(ByVal AttributeName As String) As String
        Try
            ' Rows.Find needs the primary key the constructor sets. Trim makes " MasterSwitch "
            ' and "MasterSwitch" the same key.
            Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oDataRow Is Nothing Then
                Return String.Empty
            Else
                If oDataRow("PreferenceValue") Is System.DBNull.Value Then
                    Return String.Empty
                Else
                    ' Numbers and colours come back as their stored text, so callers convert them
                    ' themselves.
                    Return CStr(oDataRow("PreferenceValue"))
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Stores a preference and rewrites the config file only if something changed. A new name adds
    ''' a row, and an existing row is updated when its value is null or differs. Returns Value when
    ''' the first write succeeds, otherwise Nothing, even if the retry then writes the file. The
    ''' in-memory change stays either way, so the next successful write still saves it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            If AttributeName = "ListView.None.Show.Activity.FilterPanel" Then
                Dim sTempString As String = ""
            End If
            Dim lChangeRequiresSave As Boolean = False
            ' Names are trimmed here as in GetValue, so keys with padding map to the same row.
            Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oDataRow Is Nothing Then
                Dim oNewRow As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                ' New rows are stored under the trimmed name, so the key lookup finds them next
                ' time.
                oNewRow("PreferenceName") = AttributeName.Trim
                oNewRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oNewRow)
                lChangeRequiresSave = True
            Else
                ' A null stored value counts as a change for any Value, so the first set after a
                ' null always writes.
                If oDataRow("PreferenceValue") Is System.DBNull.Value Then
                    oDataRow("PreferenceValue") = Value
                    lChangeRequiresSave = True
                Else
                    ' Equal text leaves lChangeRequiresSave False, so setting the same value again
                    ' never touches the disk.
                    If oDataRow("PreferenceValue") Is DBNull.Value OrElse Not oDataRow("PreferenceValue") = Value Then
                        oDataRow("PreferenceValue") = Value
                        lChangeRequiresSave = True
                    End If
                End If
            End If
            If lChangeRequiresSave Then
                Dim iCounter As Integer = 0
                ' Waits while the file is reported in use. The counter reaches 11 on the eleventh
                ' 100 ms sleep and the loop exits, so the wait lasts about 1.1 s at most and the
                ' write then goes ahead whether or not the file was freed.
                While Gallanex.Common.Utilities.Computer.FileInUse(ConfigFilename)
                    Threading.Thread.Sleep(100)
                    iCounter += 1
                    If iCounter > 10 Then
                        Exit While
                    End If
                End While
                ' Written without a schema, so the next load infers all columns as text and the
                ' constructor sets the key again. The whole table is rewritten, not just the
                ' changed row.
                oDataSetConfig.WriteXml(ConfigFilename)
            End If
            Return Value
        Catch ex As Exception
            ' On any failure this waits one second and, if the config table is loaded, tries the
            ' write once more. A second failure is logged.
            Threading.Thread.Sleep(1000)
            Try
                If oDataSetConfig.Tables.Contains(ConfigTableName) Then oDataSetConfig.WriteXml(ConfigFilename)
            Catch ex2 As Exception
                Utilities.LogError.Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes the current in-memory config, with its schema, to a path the caller chooses;
    ''' ConfigFilename itself is not rewritten. Returns True on success, including when the single
    ''' retry after a one-second wait works, and False when the retry fails as well.
    ''' </summary>
    Function SaveWebPreferences(ByVal fileNameAndPath As String) As Boolean
        Try
            Dim iCounter As Integer = 0
            ' The in-use wait watches ConfigFilename, not fileNameAndPath, with the same limit of
            ' 11 sleeps of 100 ms as SetValue.
            While Gallanex.Common.Utilities.Computer.FileInUse(ConfigFilename)
                Threading.Thread.Sleep(100)
                iCounter += 1
                If iCounter > 10 Then
                    Exit While
                End If
            End While
            ' WriteSchema is used here, unlike SetValue's writes, so the copy carries column types
            ' and the PreferenceName key.
            oDataSetConfig.WriteXml(fileNameAndPath, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            Threading.Thread.Sleep(1000)
            Try
                oDataSetConfig.WriteXml(fileNameAndPath, XmlWriteMode.WriteSchema)
            Catch ex2 As Exception
                Utilities.LogError.Write(ex2, "PreferencesDataSet:SaveWebPreferences")
                Return False
            End Try
            ' Reached only when the retry succeeded.
            Return True
        End Try
    End Function

#Region "Math Functions"
    ''' <summary>
    ''' Returns the entity's formula data set from the shared folder, creating an empty file first
    ''' if none exists. The result always comes through the FileInfo overload, so a new file gets
    ''' the same added columns as an old one.
    ''' </summary>
    Public Function GetMathFunctionsDataSet(ByVal EntityName As String) As DataSet
        Try
            Dim FileNameandPath As String = Me.PreferenceFolderShared & EntityName & "\MathFunctions.xml"
            ' Only the exact text "PRODUCT_SERVICE" selects the V10 file name. Every other entity,
            ' including other casings of that name, uses MathFunctions.xml.
            If EntityName = "PRODUCT_SERVICE" Then
                FileNameandPath = Me.PreferenceFolderShared & EntityName & "\MathFunctionsV10.xml"
            End If
            If Not System.IO.File.Exists(FileNameandPath) Then
                ' Create writes the empty table to this path. If the entity folder does not exist
                ' yet, that write fails inside Create and is swallowed. The save then creates the
                ' folder and writes the file, so the read below finds it.
                Dim oDataSet As DataSet = CreateMathFunctionsDataset(FileNameandPath)
                SaveMathFunctionsDataSet(oDataSet, EntityName)
            End If

            ' Reading back through the FileInfo overload adds the upgrade columns, so even a
            ' brand-new set has Action_Select, Action_Group and the run flags.
            Return GetMathFunctionsDataSet(New System.IO.FileInfo(FileNameandPath))
        Catch ex As Exception
            ' Errors reaching here, such as an invalid path for FileInfo, go to the caller; the
            ' helpers above log their own failures instead of throwing.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Upgrades on read: columns added in later layouts are appended with default values so older
    ''' files load. Nothing is written back until the caller saves. A file with no tables returns
    ''' Nothing. Any exception, including a table with rows but no Formula column, is logged and
    ''' returns a new empty data set; the file at fi.FullName is left as it is.
    ''' </summary>
    Public Function GetMathFunctionsDataSet(ByVal fi As System.IO.FileInfo) As DataSet
        Try
            ' A missing file gets an empty table written at that path. It is returned without the
            ' extra columns added below.
            If Not System.IO.File.Exists(fi.FullName) Then
                Return CreateMathFunctionsDataset(fi.FullName)
            End If

            Dim oDataSet As New DataSet
            ' Auto mode uses the schema that Save and Create always embed, and infers one for
            ' files without it.
            oDataSet.ReadXml(fi.FullName, XmlReadMode.Auto)
            If oDataSet.Tables.Count = 0 Then
                Return Nothing
            End If


            ' Functions and OrderID are added with every row left null. The Boolean columns below
            ' are filled row by row instead, so rows never hold null there.
            If oDataSet.Tables(0).Columns("Functions") Is Nothing Then oDataSet.Tables(0).Columns.Add("Functions", GetType(String))
            If oDataSet.Tables(0).Columns("OrderID") Is Nothing Then oDataSet.Tables(0).Columns.Add("OrderID", GetType(Integer))
            ' Each Boolean column added later is filled for every existing row, so older formulas
            ' get a definite flag instead of null.
            If oDataSet.Tables(0).Columns("RunonStartup") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("RunonStartup", GetType(Boolean))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("RunonStartup") = False
                Next
            End If
            ' ActiveFieldChanged is the only added flag that defaults to True; the other added
            ' flags default to False.
            If oDataSet.Tables(0).Columns("ActiveFieldChanged") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("ActiveFieldChanged", GetType(Boolean))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("ActiveFieldChanged") = True
                Next
            End If
            ' RunStartup and RunShutdown are checked by these exact names, separately from
            ' RunonStartup, so a file that only has RunonStartup still gets both added.
            If oDataSet.Tables(0).Columns("RunStartup") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("RunStartup", GetType(Boolean))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("RunStartup") = False
                Next
            End If
            If oDataSet.Tables(0).Columns("RunShutdown") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("RunShutdown", GetType(Boolean))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("RunShutdown") = False
                Next
            End If
            ' Rewrites three known formula texts, each matched exactly after trimming, into the
            ' "return ... ;" statement form. Any other formula, or one differing by a single inner
            ' space, is left as it is.
            For Each oRow As DataRow In oDataSet.Tables(0).Rows
                '*****************************************************Convert Formulas
                If oRow("Formula").ToString.Trim = "[TBL_PRODUCTS.Adjusted Price] * [TBL_PRODUCTS.Quantity]" Then
                    oRow("Formula") = "return [TBL_PRODUCTS.Adjusted Price] * [TBL_PRODUCTS.Quantity] ;"
                End If
                If oRow("Formula").ToString.Trim = "(1.0 - ([TBL_PRODUCTS.Adjusted Price] / [TBL_PRODUCTS.Price]) ) * 100" Then
                    ' This conversion puts a tab before the closing semicolon, so its result
                    ' differs in whitespace from the other two.
                    oRow("Formula") = "return (1.0 - ([TBL_PRODUCTS.Adjusted Price] / [TBL_PRODUCTS.Price]) ) * 100" & vbTab & ";"
                End If
                If oRow("Formula").ToString.Trim = "[TBL_PRODUCTS.Price] - ([TBL_PRODUCTS.Price] * ([TBL_PRODUCTS.Discount]/100))" Then
                    oRow("Formula") = "return [TBL_PRODUCTS.Price] - ([TBL_PRODUCTS.Price] * ([TBL_PRODUCTS.Discount]/100)) ;"
                End If
            Next
            ' Action_Select and Action_Group are added after the formula pass with empty text.
            ' CreateMathFunctionsDataset does not create them, so they appear only through this
            ' read path.
            If oDataSet.Tables(0).Columns("Action_Select") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Action_Select", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Action_Select") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Action_Group") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Action_Group", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Action_Group") = String.Empty
                Next
            End If
            Return oDataSet
        Catch ex As Exception
            ' A file that cannot be read is logged and left on disk; an empty formula table is
            ' returned.
            Utilities.LogError.Write(ex, "GetMathFunctionsDataSet")
            Return CreateMathFunctionsDataset(Nothing)
        End Try

    End Function
    ''' <summary>
    ''' Writes to PreferenceFolderShared &amp; "&lt;entity&gt;\MathFunctions.xml", or to
    ''' MathFunctionsV10.xml for "PRODUCT_SERVICE" as GetMathFunctionsDataSet reads, and creates the
    ''' folder if needed. It waits up to about 1.1 s while the file is in use, then writes anyway.
    ''' Failures are logged, not thrown.
    ''' </summary>
    Public Sub SaveMathFunctionsDataSet(ByVal dataset As DataSet, ByVal Entityname As String)
        Dim FileNameandPath As String = Me.PreferenceFolderShared & Entityname & "\MathFunctions.xml"
        If Entityname = "PRODUCT_SERVICE" Then
            FileNameandPath = Me.PreferenceFolderShared & Entityname & "\MathFunctionsV10.xml"
        End If
        Try
            Dim iCounter As Integer = 0
            While Gallanex.Common.Utilities.Computer.FileInUse(FileNameandPath)
                Threading.Thread.Sleep(100)
                iCounter += 1
                If iCounter > 10 Then
                    Exit While
                End If
            End While
            If Not System.IO.Directory.Exists(Gallanex.Common.Utilities.Computer.JustPath(FileNameandPath)) Then
                System.IO.Directory.CreateDirectory(Gallanex.Common.Utilities.Computer.JustPath(FileNameandPath))
            End If
            ' WriteSchema keeps the column types, including Guid and Boolean, so the next
            ' Auto-mode read gets typed columns back.
            dataset.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SaveMathFunctionsDataSet")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the empty formula table and writes it, with schema, to FileNameandPath unless that is
    ''' Nothing. Callers always receive a DataSet, even when building or writing fails.
    ''' </summary>
    Public Function CreateMathFunctionsDataset(ByVal FileNameandPath As String) As DataSet
        Dim oDataSet As New DataSet
        Dim oDataTable As New DataTable("MathFunctions")
        Try
            With oDataTable
                .Columns.Add("Active", System.Type.GetType("System.Boolean"))
                .Columns.Add("RunonStartup", System.Type.GetType("System.Boolean"))
                .Columns.Add("ActiveFieldChanged", System.Type.GetType("System.Boolean"))
                .Columns.Add("ActiveFormClose", System.Type.GetType("System.Boolean"))
                .Columns.Add("ActiveFormOpen", System.Type.GetType("System.Boolean"))
                .Columns.Add("Name", System.Type.GetType("System.String"))
                ' Guid is a System.Guid column, and with the schema written it reads back as Guid
                ' rather than text.
                .Columns.Add("Guid", System.Type.GetType("System.Guid"))
                .Columns.Add("ResultField", System.Type.GetType("System.String"))
                .Columns.Add("Formula", System.Type.GetType("System.String"))
                .Columns.Add("Functions", System.Type.GetType("System.String"))
                .Columns.Add("OverRideField", System.Type.GetType("System.String"))
                .Columns.Add("OrderID", System.Type.GetType("System.Int32"))
            End With
            oDataSet.Tables.Add(oDataTable)
            ' Passing Nothing gives an in-memory table only; GetMathFunctionsDataSet does this
            ' after a read failure so the file on disk is not replaced.
            If FileNameandPath IsNot Nothing Then oDataSet.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return oDataSet
        Catch ex As Exception
            ' A failure before Tables.Add returns a data set with no table; a failure during
            ' WriteXml returns the complete empty table without a file.
            Return oDataSet
        End Try

    End Function
#End Region
#Region "Automation"
    ''' <summary>
    ''' Same create-then-read pattern as the formula sets, on Automation.xml in the entity's shared
    ''' folder. When the file is missing and PreferenceFolderShared is empty, SaveAutomationDataSet
    ''' throws and this method rethrows, so the caller gets an exception instead of a data set.
    ''' </summary>
    Public Function GetAutomationDataSet(ByVal EntityName As String) As DataSet
        Try
            Dim FileNameandPath As String = Me.PreferenceFolderShared & EntityName & "\Automation.xml"
            ' Create writes first. The save then waits on the file, creates the folder and writes
            ' again, so a missing entity folder is handled by the second write.
            If Not System.IO.File.Exists(FileNameandPath) Then
                Dim oDataSet As DataSet = CreateAutomationDataset(FileNameandPath)
                SaveAutomationDataSet(oDataSet, EntityName)
            End If
            ' Reading back through the FileInfo overload adds the columns Create leaves out, so a
            ' fresh set has the same shape as an upgraded one.
            Return GetAutomationDataSet(New System.IO.FileInfo(FileNameandPath))
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Same upgrade-on-read scheme as the formulas: missing columns are appended and backfilled,
    ''' mostly with String.Empty, and nothing is saved here. Any exception is logged and answered
    ''' with a new empty data set, which overwrites the file unless the error was an I/O error
    ''' reading it, which leaves the file as it is.
    ''' </summary>
    Public Function GetAutomationDataSet(ByVal fi As System.IO.FileInfo) As DataSet
        Try
            ' A missing file gets an empty Automation table written at that path. It is returned
            ' without the upgrade columns below.
            If Not System.IO.File.Exists(fi.FullName) Then
                Return CreateAutomationDataset(fi.FullName)
            End If

            Dim oDataSet As New DataSet
            ' Auto mode uses the embedded schema every save writes, so typed columns such as
            ' Action_Order come back as Int32.
            oDataSet.ReadXml(fi.FullName, XmlReadMode.Auto)
            ' Every check addresses Tables(0). A file holding no table throws at this first check
            ' and goes to the general catch, which writes a fresh table over it.
            If oDataSet.Tables(0).Columns("GroupName") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("GroupName", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("GroupName") = String.Empty
                Next
            End If

            If oDataSet.Tables(0).Columns("Description") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Description", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Description") = String.Empty
                Next

            End If
            If oDataSet.Tables(0).Columns("Table") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Table", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Table") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("EmailHTMLBody") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("EmailHTMLBody", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("EmailHTMLBody") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("IncomingEmail_Action") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("IncomingEmail_Action", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("IncomingEmail_Action") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("ID") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("ID", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("ID") = String.Empty
                Next
            End If

            If oDataSet.Tables(0).Columns("Active_Schedule") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Active_Schedule", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Active_Schedule") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Action_Query") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Action_Query", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Action_Query") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Action_Select") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Action_Select", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Action_Select") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Action_Group") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Action_Group", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Action_Group") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Active_user") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Active_user", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Active_user") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Active_pw") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Active_pw", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Active_pw") = String.Empty
                Next
            End If
            ' Script_Entity is filled with "Contact" for existing rows rather than empty text.
            If oDataSet.Tables(0).Columns("Script_Entity") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Script_Entity", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Script_Entity") = "Contact"
                Next
            End If
            If oDataSet.Tables(0).Columns("Script_Code") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Script_Code", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Script_Code") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_Subject") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_Subject", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_Subject") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AttachmentName") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AttachmentName", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AttachmentName") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AttachmentTemplate") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AttachmentTemplate", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AttachmentTemplate") = String.Empty
                Next
            End If
            ' Email_AutoSendCount is a text column, and existing rows get "20".
            If oDataSet.Tables(0).Columns("Email_AutoSendCount") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSendCount", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSendCount") = "20"
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoSMTPEmailClient") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSMTPEmailClient", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSMTPEmailClient") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoSMTPEmailAddress") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSMTPEmailAddress", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSMTPEmailAddress") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoSMTPFromAddress") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSMTPFromAddress", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSMTPFromAddress") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoSMTPClient") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSMTPClient", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSMTPClient") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoSMTPPort") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSMTPPort", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSMTPPort") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoSMTPUserName") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSMTPUserName", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSMTPUserName") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoSMTPPassword") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSMTPPassword", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSMTPPassword") = String.Empty
                Next
            End If
            ' Email_AutoEnableSsl is text, not Boolean, both here and in CreateAutomationDataset.
            If oDataSet.Tables(0).Columns("Email_AutoEnableSsl") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoEnableSsl", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoEnableSsl") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoSendEmailFlds") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSendEmailFlds", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSendEmailFlds") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoSendToRecordManager") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSendToRecordManager", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSendToRecordManager") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoSendToManual") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoSendToManual", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoSendToManual") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoEmailTo") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoEmailTo", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoEmailTo") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoEmailcc") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoEmailcc", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoEmailcc") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Email_AutoEmailbcc") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Email_AutoEmailbcc", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Email_AutoEmailbcc") = String.Empty
                Next
            End If
            ' When Options_UpdateAfter is missing, the three companion columns are added only if
            ' absent. All four are then reset for every row, overwriting any companion values the
            ' file already held.
            If oDataSet.Tables(0).Columns("Options_UpdateAfter") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Options_UpdateAfter", System.Type.GetType("System.Boolean"))
                If oDataSet.Tables(0).Columns("Options_UpdatewithToday") Is Nothing Then oDataSet.Tables(0).Columns.Add("Options_UpdatewithToday", System.Type.GetType("System.Boolean"))
                If oDataSet.Tables(0).Columns("Options_UpdateField") Is Nothing Then oDataSet.Tables(0).Columns.Add("Options_UpdateField", System.Type.GetType("System.String"))
                If oDataSet.Tables(0).Columns("Options_UpdateValue") Is Nothing Then oDataSet.Tables(0).Columns.Add("Options_UpdateValue", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Options_UpdatewithToday") = False
                    oRow("Options_UpdateField") = String.Empty
                    oRow("Options_UpdateValue") = String.Empty
                    oRow("Options_UpdateAfter") = False
                Next
            End If
            ' Options_CreateHistory is never created by CreateAutomationDataset, so every
            ' automation file gets it here on its first read.
            If oDataSet.Tables(0).Columns("Options_CreateHistory") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Options_CreateHistory", System.Type.GetType("System.Boolean"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Options_CreateHistory") = False
                Next
            End If
            ' Options_CSS gets a two-line default stylesheet joined by CR LF. Campaign and
            ' notification reads use the same default.
            If oDataSet.Tables(0).Columns("Options_CSS") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Options_CSS", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Options_CSS") = "body {background-color: white;} " & ControlChars.CrLf & "p {color: black;}"
                Next
            End If

            If oDataSet.Tables(0).Columns("Options_PageColor") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Options_PageColor", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Options_PageColor") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Activity_ScheduledFor") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Activity_ScheduledFor", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Activity_ScheduledFor") = String.Empty
                Next
            End If


            If oDataSet.Tables.Count = 0 Then
                Return Nothing
            End If


            Return oDataSet
        Catch ex As System.IO.IOException
            Utilities.LogError.Write(ex, "GetAutomationDataSet")
            Return CreateAutomationDataset(Nothing)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GetAutomationDataSet")
            Return CreateAutomationDataset(fi.FullName)
        End Try

    End Function
    ''' <summary>
    ''' Writes an automation set to the entity's Automation.xml, waiting on the file and creating
    ''' the folder first. Unlike the other save methods, it refuses an empty PreferenceFolderShared.
    ''' That exception is thrown before the Try, so it reaches the caller instead of being logged;
    ''' write failures inside the Try are only logged.
    ''' </summary>
    Public Sub SaveAutomationDataSet(ByVal dataset As DataSet, ByVal Entityname As String)
        Dim FileNameandPath As String = Me.PreferenceFolderShared & Entityname & "\Automation.xml"
        If Me.PreferenceFolderShared = String.Empty Then
            Throw New ExceptionCustom.ACTCustomException("SaveAutomationDataSet: Me.PreferenceFolderShared = String.Empty")
        End If
        Try
            Dim iCounter As Integer = 0
            ' Same wait as SetValue: at most 11 sleeps of 100 ms, then the write goes ahead even
            ' if the file is still in use.
            While Gallanex.Common.Utilities.Computer.FileInUse(FileNameandPath)
                Threading.Thread.Sleep(100)
                iCounter += 1
                If iCounter > 10 Then
                    Exit While
                End If
            End While
            If Not System.IO.Directory.Exists(Gallanex.Common.Utilities.Computer.JustPath(FileNameandPath)) Then
                System.IO.Directory.CreateDirectory(Gallanex.Common.Utilities.Computer.JustPath(FileNameandPath))
            End If
            ' Columns added on read are saved from here on, so each file is upgraded once and
            ' later reads skip those steps.
            dataset.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SaveAutomationDataSet")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the empty Automation table and writes it with schema to FileNameandPath. Tables.Add
    ''' comes before the write, so a failing write still returns the full empty table, and
    ''' GetAutomationDataSet's I/O branch uses this with Nothing to get a table without a file.
    ''' </summary>
    Public Function CreateAutomationDataset(ByVal FileNameandPath As String) As DataSet
        Dim oDataSet As New DataSet
        Dim oDataTable As New DataTable("Automation")
        Try
            With oDataTable
                ' Description, Table, EmailHTMLBody, Action_Group, Options_CreateHistory,
                ' Options_CSS and Options_PageColor are not created here; GetAutomationDataSet
                ' adds them when the file is read.
                .Columns.Add("Guid", System.Type.GetType("System.Guid"))
                .Columns.Add("ID", System.Type.GetType("System.String"))
                .Columns.Add("Active", System.Type.GetType("System.Boolean"))
                .Columns.Add("Active_Schedule", System.Type.GetType("System.String"))
                .Columns.Add("Active_user", System.Type.GetType("System.String"))
                .Columns.Add("Active_pw", System.Type.GetType("System.String"))
                .Columns.Add("RunonStartup", System.Type.GetType("System.Boolean"))
                .Columns.Add("RunonShutdown", System.Type.GetType("System.Boolean"))
                .Columns.Add("Options_BeforeScript", System.Type.GetType("System.String"))
                .Columns.Add("Options_UpdateAfter", System.Type.GetType("System.Boolean"))
                .Columns.Add("Options_UpdateField", System.Type.GetType("System.String"))
                .Columns.Add("Options_UpdateValue", System.Type.GetType("System.String"))
                .Columns.Add("Options_UpdatewithToday", System.Type.GetType("System.Boolean"))
                .Columns.Add("Options_AfterScript", System.Type.GetType("System.String"))
                .Columns.Add("IncomingEmail_Action", System.Type.GetType("System.String"))
                .Columns.Add("Action_Name", System.Type.GetType("System.String"))
                .Columns.Add("Action_Active", System.Type.GetType("System.Boolean"))
                .Columns.Add("Action_Query", System.Type.GetType("System.String"))
                .Columns.Add("Action_Order", System.Type.GetType("System.Int32"))
                .Columns.Add("Action_Type", System.Type.GetType("System.String"))
                .Columns.Add("Action_Description", System.Type.GetType("System.String"))
                .Columns.Add("Action_Select", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Type", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Priority", System.Type.GetType("System.String"))
                .Columns.Add("Activity_AnchorField", System.Type.GetType("System.String"))
                .Columns.Add("Activity_AnchorOffset", System.Type.GetType("System.Int32"))
                .Columns.Add("Activity_AnchorMinutes", System.Type.GetType("System.Int32"))
                .Columns.Add("Activity_AnchorOffsetType", System.Type.GetType("System.String"))
                .Columns.Add("Activity_AnchorTime", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Extended", System.Type.GetType("System.Boolean"))
                .Columns.Add("Activity_Regarding", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Notes", System.Type.GetType("System.String"))
                .Columns.Add("Activity_ScheduledFor", System.Type.GetType("System.String"))
                .Columns.Add("Note_Details", System.Type.GetType("System.String"))
                .Columns.Add("History_ActivityName", System.Type.GetType("System.String"))
                .Columns.Add("History_Results", System.Type.GetType("System.String"))
                .Columns.Add("History_Reguaring", System.Type.GetType("System.String"))
                .Columns.Add("History_Details", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Name", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Stage", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Process", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_AddProducts", System.Type.GetType("System.Boolean"))
                .Columns.Add("Opportunity_Product", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Quantity", System.Type.GetType("System.Decimal"))
                .Columns.Add("Opportunity_Cost", System.Type.GetType("System.Decimal"))
                .Columns.Add("Opportunity_Price", System.Type.GetType("System.Decimal"))
                .Columns.Add("Opportunity_Discount", System.Type.GetType("System.Decimal"))
                .Columns.Add("Document_Template", System.Type.GetType("System.String"))
                .Columns.Add("Document_Action", System.Type.GetType("System.String"))
                .Columns.Add("Document_Format", System.Type.GetType("System.String"))
                .Columns.Add("Document_EmailTemplate", System.Type.GetType("System.String"))
                .Columns.Add("Document_EmailWho", System.Type.GetType("System.String"))
                .Columns.Add("Email_Subject", System.Type.GetType("System.String"))
                .Columns.Add("Email_Template", System.Type.GetType("System.String"))
                .Columns.Add("Email_Action", System.Type.GetType("System.String"))
                .Columns.Add("Email_Format", System.Type.GetType("System.String"))
                .Columns.Add("Email_AttachmentTemplate", System.Type.GetType("System.String"))
                .Columns.Add("Email_AttachmentName", System.Type.GetType("System.String"))
                .Columns.Add("Email_EmailWho", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPEmailClient", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPEmailAddress", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPFromAddress", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPClient", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPPort", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPUserName", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPPassword", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEnableSsl", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendEmailFlds", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendToRecordManager", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendToManual", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEmailTo", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEmailcc", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEmailbcc", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendCount", System.Type.GetType("System.String"))
                .Columns.Add("Script_Name", System.Type.GetType("System.String"))
                .Columns.Add("Script_Entity", System.Type.GetType("System.String"))
                .Columns.Add("Script_Code", System.Type.GetType("System.String"))
                .Columns.Add("TotalCount", System.Type.GetType("System.Int32"))
                .Columns.Add("SentCount", System.Type.GetType("System.Int32"))
                .Columns.Add("GroupName", System.Type.GetType("System.String"))
            End With
            oDataSet.Tables.Add(oDataTable)
            oDataSet.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return oDataSet
        Catch ex As Exception
            ' Returns whatever was built; with the table already added, callers still get every
            ' column.
            Return oDataSet
        End Try

    End Function
#End Region
#Region "Campaign"
    ''' <summary>
    ''' Campaign sets follow the automation pattern on Campaign.xml, and errors are rethrown.
    ''' SaveCampaignDataSet has no empty-folder guard, so with PreferenceFolderShared empty the path
    ''' is relative to the process's current directory.
    ''' </summary>
    Public Function GetCampaignDataSet(ByVal EntityName As String) As DataSet
        Try
            Dim FileNameandPath As String = Me.PreferenceFolderShared & EntityName & "\Campaign.xml"
            If Not System.IO.File.Exists(FileNameandPath) Then
                ' As with formulas, Create writes first and the save writes again after creating
                ' the entity folder, so the read below finds a file either way.
                Dim oDataSet As DataSet = CreateCampaignDataset(FileNameandPath)
                SaveCampaignDataSet(oDataSet, EntityName)
            End If
            Return GetCampaignDataSet(New System.IO.FileInfo(FileNameandPath))
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Reads Campaign.xml and appends missing columns with defaults, in memory only. Every
    ''' exception is logged and answered by CreateCampaignDataset(fi.FullName), which tries to write
    ''' an empty table over the file. There is no separate I/O branch that leaves the file alone, as
    ''' the automation read has.
    ''' </summary>
    Public Function GetCampaignDataSet(ByVal fi As System.IO.FileInfo) As DataSet
        Try
            If Not System.IO.File.Exists(fi.FullName) Then
                Return CreateCampaignDataset(fi.FullName)
            End If

            Dim oDataSet As New DataSet
            oDataSet.ReadXml(fi.FullName, XmlReadMode.Auto)

            ' A file with no table fails at this first Tables(0) access and takes the catch path.
            If oDataSet.Tables(0).Columns("Description") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Description", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Description") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Table") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Table", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Table") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("EmailHTMLBody") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("EmailHTMLBody", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("EmailHTMLBody") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("IncomingEmail_Action") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("IncomingEmail_Action", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("IncomingEmail_Action") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Options_CreateHistory") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Options_CreateHistory", System.Type.GetType("System.Boolean"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Options_CreateHistory") = False
                Next
            End If
            ' Uses the same two-line stylesheet default as the automation read.
            If oDataSet.Tables(0).Columns("Options_CSS") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Options_CSS", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Options_CSS") = "body {background-color: white;} " & ControlChars.CrLf & "p {color: black;}"
                Next
            End If
            If oDataSet.Tables(0).Columns("Options_PageColor") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Options_PageColor", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Options_PageColor") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Activity_ScheduledFor") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Activity_ScheduledFor", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Activity_ScheduledFor") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Action_Select") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Action_Select", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Action_Select") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Action_Group") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Action_Group", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Action_Group") = String.Empty
                Next
            End If
            ' TotalCount and SentCount are Int32 counters; existing rows start at 0 rather than
            ' null.
            If oDataSet.Tables(0).Columns("TotalCount") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("TotalCount", System.Type.GetType("System.Int32"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("TotalCount") = 0
                Next
            End If
            If oDataSet.Tables(0).Columns("SentCount") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("SentCount", System.Type.GetType("System.Int32"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("SentCount") = 0
                Next
            End If
            ' GroupName is filled with empty text, the same value the other text columns get.
            If oDataSet.Tables(0).Columns("GroupName") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("GroupName", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("GroupName") = ""
                Next
            End If
            If oDataSet.Tables.Count = 0 Then
                Return Nothing
            End If
            Return oDataSet
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GetCampaignDataSet")
            ' The catch path replaces the stored campaigns with an empty table whenever that write
            ' succeeds, so a transient read error loses the file's rows.
            Return CreateCampaignDataset(fi.FullName)
        End Try

    End Function
    ''' <summary>
    ''' Saves to Campaign.xml with the same in-use wait, at most 11 sleeps of 100 ms, and the same
    ''' folder creation as the formula save. Errors are logged, not thrown.
    ''' </summary>
    Public Sub SaveCampaignDataSet(ByVal dataset As DataSet, ByVal Entityname As String)
        Dim FileNameandPath As String = Me.PreferenceFolderShared & Entityname & "\Campaign.xml"
        Try
            Dim iCounter As Integer = 0
            While Gallanex.Common.Utilities.Computer.FileInUse(FileNameandPath)
                Threading.Thread.Sleep(100)
                iCounter += 1
                If iCounter > 10 Then
                    Exit While
                End If
            End While
            If Not System.IO.Directory.Exists(Gallanex.Common.Utilities.Computer.JustPath(FileNameandPath)) Then
                System.IO.Directory.CreateDirectory(Gallanex.Common.Utilities.Computer.JustPath(FileNameandPath))
            End If
            dataset.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SaveCampaignDataSet")
        End Try
    End Sub
    ''' <summary>
    ''' Empty Campaign table written with schema. Unlike the automation table, it also creates
    ''' EmailHTMLBody, Action_Group and Email_AttachmentFiles, so fewer columns need adding on read.
    ''' </summary>
    Public Function CreateCampaignDataset(ByVal FileNameandPath As String) As DataSet
        Dim oDataSet As New DataSet
        Dim oDataTable As New DataTable("Campaign")
        Try
            With oDataTable
                .Columns.Add("Guid", System.Type.GetType("System.Guid"))
                .Columns.Add("ID", System.Type.GetType("System.String"))
                .Columns.Add("Active", System.Type.GetType("System.Boolean"))
                .Columns.Add("EmailHTMLBody", System.Type.GetType("System.String"))
                .Columns.Add("Active_Schedule", System.Type.GetType("System.String"))
                .Columns.Add("Active_user", System.Type.GetType("System.String"))
                .Columns.Add("Active_pw", System.Type.GetType("System.String"))
                .Columns.Add("RunonStartup", System.Type.GetType("System.Boolean"))
                .Columns.Add("RunonShutdown", System.Type.GetType("System.Boolean"))
                .Columns.Add("Options_BeforeScript", System.Type.GetType("System.String"))
                .Columns.Add("Options_UpdateAfter", System.Type.GetType("System.Boolean"))
                .Columns.Add("Options_UpdateField", System.Type.GetType("System.String"))
                .Columns.Add("Options_UpdateValue", System.Type.GetType("System.String"))
                .Columns.Add("Options_UpdatewithToday", System.Type.GetType("System.Boolean"))
                .Columns.Add("Options_AfterScript", System.Type.GetType("System.String"))
                .Columns.Add("IncomingEmail_Action", System.Type.GetType("System.String"))
                .Columns.Add("Action_Name", System.Type.GetType("System.String"))
                .Columns.Add("Action_Active", System.Type.GetType("System.Boolean"))
                .Columns.Add("Action_Query", System.Type.GetType("System.String"))
                .Columns.Add("Action_Order", System.Type.GetType("System.Int32"))
                .Columns.Add("Action_Type", System.Type.GetType("System.String"))
                .Columns.Add("Action_Description", System.Type.GetType("System.String"))
                .Columns.Add("Action_Group", System.Type.GetType("System.String"))
                .Columns.Add("Action_Select", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Type", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Priority", System.Type.GetType("System.String"))
                .Columns.Add("Activity_AnchorField", System.Type.GetType("System.String"))
                .Columns.Add("Activity_AnchorOffset", System.Type.GetType("System.Int32"))
                .Columns.Add("Activity_AnchorMinutes", System.Type.GetType("System.Int32"))
                .Columns.Add("Activity_AnchorOffsetType", System.Type.GetType("System.String"))
                .Columns.Add("Activity_AnchorTime", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Extended", System.Type.GetType("System.Boolean"))
                .Columns.Add("Activity_Regarding", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Notes", System.Type.GetType("System.String"))
                .Columns.Add("Activity_ScheduledFor", System.Type.GetType("System.String"))
                .Columns.Add("Note_Details", System.Type.GetType("System.String"))
                .Columns.Add("History_ActivityName", System.Type.GetType("System.String"))
                .Columns.Add("History_Results", System.Type.GetType("System.String"))
                .Columns.Add("History_Reguaring", System.Type.GetType("System.String"))
                .Columns.Add("History_Details", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Name", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Stage", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Process", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_AddProducts", System.Type.GetType("System.Boolean"))
                .Columns.Add("Opportunity_Product", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Quantity", System.Type.GetType("System.Decimal"))
                .Columns.Add("Opportunity_Cost", System.Type.GetType("System.Decimal"))
                .Columns.Add("Opportunity_Price", System.Type.GetType("System.Decimal"))
                .Columns.Add("Opportunity_Discount", System.Type.GetType("System.Decimal"))
                .Columns.Add("Document_Template", System.Type.GetType("System.String"))
                .Columns.Add("Document_Action", System.Type.GetType("System.String"))
                .Columns.Add("Document_Format", System.Type.GetType("System.String"))
                .Columns.Add("Document_EmailTemplate", System.Type.GetType("System.String"))
                .Columns.Add("Document_EmailWho", System.Type.GetType("System.String"))
                .Columns.Add("Email_Subject", System.Type.GetType("System.String"))
                .Columns.Add("Email_Template", System.Type.GetType("System.String"))
                .Columns.Add("Email_Action", System.Type.GetType("System.String"))
                .Columns.Add("Email_Format", System.Type.GetType("System.String"))
                .Columns.Add("Email_AttachmentTemplate", System.Type.GetType("System.String"))
                .Columns.Add("Email_AttachmentName", System.Type.GetType("System.String"))
                .Columns.Add("Email_AttachmentFiles", System.Type.GetType("System.String"))
                .Columns.Add("Email_EmailWho", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPEmailClient", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPEmailAddress", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPFromAddress", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPClient", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPPort", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPUserName", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPPassword", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEnableSsl", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendEmailFlds", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendToRecordManager", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendToManual", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEmailTo", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEmailcc", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEmailbcc", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendCount", System.Type.GetType("System.String"))
                .Columns.Add("Script_Name", System.Type.GetType("System.String"))
                .Columns.Add("Script_Entity", System.Type.GetType("System.String"))
                .Columns.Add("Script_Code", System.Type.GetType("System.String"))
                .Columns.Add("TotalCount", System.Type.GetType("System.Int32"))
                .Columns.Add("SentCount", System.Type.GetType("System.Int32"))
                .Columns.Add("GroupName", System.Type.GetType("System.String"))
            End With
            oDataSet.Tables.Add(oDataTable)
            oDataSet.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return oDataSet
        Catch ex As Exception
            Return oDataSet
        End Try

    End Function
#End Region
#Region "Notification"
    ''' <summary>
    ''' Notification sets use the same create-then-read pattern on Notification.xml in the entity's
    ''' shared folder, and errors are rethrown to the caller.
    ''' </summary>
    Public Function GetNotificationDataSet(ByVal EntityName As String) As DataSet
        Try
            Dim FileNameandPath As String = Me.PreferenceFolderShared & EntityName & "\Notification.xml"
            If Not System.IO.File.Exists(FileNameandPath) Then
                Dim oDataSet As DataSet = CreateNotificationDataset(FileNameandPath)
                ' Create writes first, and the save writes again after creating the entity folder,
                ' so the read below finds the file.
                SaveNotificationDataSet(oDataSet, EntityName)
            End If
            Return GetNotificationDataSet(New System.IO.FileInfo(FileNameandPath))
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Upgrade-on-read for notifications: missing columns are appended and filled in memory, and
    ''' nothing is saved here. Any exception is logged and answered with a new empty Notification
    ''' table written over fi.FullName whenever that write succeeds.
    ''' </summary>
    Public Function GetNotificationDataSet(ByVal fi As System.IO.FileInfo) As DataSet
        Try
            If Not System.IO.File.Exists(fi.FullName) Then
                Return CreateNotificationDataset(fi.FullName)
            End If

            Dim oDataSet As New DataSet
            oDataSet.ReadXml(fi.FullName, XmlReadMode.Auto)

            ' A file with no table fails at this first Tables(0) access and takes the catch path.
            If oDataSet.Tables(0).Columns("Description") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Description", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Description") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Table") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Table", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Table") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("IncomingEmail_Action") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("IncomingEmail_Action", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("IncomingEmail_Action") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("EmailHTMLBody") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("EmailHTMLBody", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("EmailHTMLBody") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Options_CreateHistory") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Options_CreateHistory", System.Type.GetType("System.Boolean"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Options_CreateHistory") = False
                Next
            End If
            ' Same stylesheet default as the automation and campaign reads.
            If oDataSet.Tables(0).Columns("Options_CSS") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Options_CSS", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Options_CSS") = "body {background-color: white;} " & ControlChars.CrLf & "p {color: black;}"
                Next
            End If

            If oDataSet.Tables(0).Columns("Options_PageColor") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Options_PageColor", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Options_PageColor") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Activity_ScheduledFor") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Activity_ScheduledFor", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Activity_ScheduledFor") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Action_Select") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Action_Select", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Action_Select") = String.Empty
                Next
            End If
            If oDataSet.Tables(0).Columns("Action_Group") Is Nothing Then
                oDataSet.Tables(0).Columns.Add("Action_Group", System.Type.GetType("System.String"))
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    oRow("Action_Group") = String.Empty
                Next
            End If
            If oDataSet.Tables.Count = 0 Then
                Return Nothing
            End If
            Return oDataSet
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GetNotificationDataSet")
            ' Same replacement rule as campaigns: a failed read can leave the file holding only an
            ' empty table.
            Return CreateNotificationDataset(fi.FullName)
        End Try

    End Function
    ''' <summary>
    ''' Same save rule as the campaign save, on Notification.xml: in-use wait, folder creation, and
    ''' errors logged rather than thrown.
    ''' </summary>
    Public Sub SaveNotificationDataSet(ByVal dataset As DataSet, ByVal Entityname As String)
        Dim FileNameandPath As String = Me.PreferenceFolderShared & Entityname & "\Notification.xml"
        Try
            Dim iCounter As Integer = 0
            ' At most 11 sleeps of 100 ms, after which the write goes ahead anyway.
            While Gallanex.Common.Utilities.Computer.FileInUse(FileNameandPath)
                Threading.Thread.Sleep(100)
                iCounter += 1
                If iCounter > 10 Then
                    Exit While
                End If
            End While
            If Not System.IO.Directory.Exists(Gallanex.Common.Utilities.Computer.JustPath(FileNameandPath)) Then
                System.IO.Directory.CreateDirectory(Gallanex.Common.Utilities.Computer.JustPath(FileNameandPath))
            End If
            dataset.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SaveNotificationDataSet")
        End Try
    End Sub
    ''' <summary>
    ''' The empty Notification table already includes Description, Table and EmailHTMLBody. On a
    ''' fresh file the read adds only Options_CreateHistory, Options_CSS and Options_PageColor.
    ''' </summary>
    Public Function CreateNotificationDataset(ByVal FileNameandPath As String) As DataSet
        Dim oDataSet As New DataSet
        Dim oDataTable As New DataTable("Notification")
        Try
            With oDataTable
                .Columns.Add("Guid", System.Type.GetType("System.Guid"))
                .Columns.Add("ID", System.Type.GetType("System.String"))
                .Columns.Add("Active", System.Type.GetType("System.Boolean"))
                .Columns.Add("Description", System.Type.GetType("System.String"))
                .Columns.Add("Table", System.Type.GetType("System.String"))
                .Columns.Add("EmailHTMLBody", System.Type.GetType("System.String"))
                .Columns.Add("Active_Schedule", System.Type.GetType("System.String"))
                .Columns.Add("Active_user", System.Type.GetType("System.String"))
                .Columns.Add("Active_pw", System.Type.GetType("System.String"))
                .Columns.Add("RunonStartup", System.Type.GetType("System.Boolean"))
                .Columns.Add("RunonShutdown", System.Type.GetType("System.Boolean"))
                .Columns.Add("Options_BeforeScript", System.Type.GetType("System.String"))
                .Columns.Add("Options_UpdateAfter", System.Type.GetType("System.Boolean"))
                .Columns.Add("Options_UpdateField", System.Type.GetType("System.String"))
                .Columns.Add("Options_UpdateValue", System.Type.GetType("System.String"))
                .Columns.Add("Options_UpdatewithToday", System.Type.GetType("System.Boolean"))
                .Columns.Add("Options_AfterScript", System.Type.GetType("System.String"))
                .Columns.Add("IncomingEmail_Action", System.Type.GetType("System.String"))
                .Columns.Add("Action_Name", System.Type.GetType("System.String"))
                .Columns.Add("Action_Active", System.Type.GetType("System.Boolean"))
                .Columns.Add("Action_Query", System.Type.GetType("System.String"))
                .Columns.Add("Action_Order", System.Type.GetType("System.Int32"))
                .Columns.Add("Action_Type", System.Type.GetType("System.String"))
                .Columns.Add("Action_Description", System.Type.GetType("System.String"))
                .Columns.Add("Action_Group", System.Type.GetType("System.String"))
                .Columns.Add("Action_Select", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Type", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Priority", System.Type.GetType("System.String"))
                .Columns.Add("Activity_AnchorField", System.Type.GetType("System.String"))
                .Columns.Add("Activity_AnchorOffset", System.Type.GetType("System.Int32"))
                .Columns.Add("Activity_AnchorMinutes", System.Type.GetType("System.Int32"))
                .Columns.Add("Activity_AnchorOffsetType", System.Type.GetType("System.String"))
                .Columns.Add("Activity_AnchorTime", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Extended", System.Type.GetType("System.Boolean"))
                .Columns.Add("Activity_Regarding", System.Type.GetType("System.String"))
                .Columns.Add("Activity_Notes", System.Type.GetType("System.String"))
                .Columns.Add("Activity_ScheduledFor", System.Type.GetType("System.String"))
                .Columns.Add("Note_Details", System.Type.GetType("System.String"))
                .Columns.Add("History_ActivityName", System.Type.GetType("System.String"))
                .Columns.Add("History_Results", System.Type.GetType("System.String"))
                .Columns.Add("History_Reguaring", System.Type.GetType("System.String"))
                .Columns.Add("History_Details", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Name", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Stage", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Process", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_AddProducts", System.Type.GetType("System.Boolean"))
                .Columns.Add("Opportunity_Product", System.Type.GetType("System.String"))
                .Columns.Add("Opportunity_Quantity", System.Type.GetType("System.Decimal"))
                .Columns.Add("Opportunity_Cost", System.Type.GetType("System.Decimal"))
                .Columns.Add("Opportunity_Price", System.Type.GetType("System.Decimal"))
                .Columns.Add("Opportunity_Discount", System.Type.GetType("System.Decimal"))
                .Columns.Add("Document_Template", System.Type.GetType("System.String"))
                .Columns.Add("Document_Action", System.Type.GetType("System.String"))
                .Columns.Add("Document_Format", System.Type.GetType("System.String"))
                .Columns.Add("Document_EmailTemplate", System.Type.GetType("System.String"))
                .Columns.Add("Document_EmailWho", System.Type.GetType("System.String"))
                .Columns.Add("Email_Subject", System.Type.GetType("System.String"))
                .Columns.Add("Email_Template", System.Type.GetType("System.String"))
                .Columns.Add("Email_Action", System.Type.GetType("System.String"))
                .Columns.Add("Email_Format", System.Type.GetType("System.String"))
                .Columns.Add("Email_AttachmentTemplate", System.Type.GetType("System.String"))
                .Columns.Add("Email_AttachmentName", System.Type.GetType("System.String"))
                .Columns.Add("Email_AttachmentFiles", System.Type.GetType("System.String"))
                .Columns.Add("Email_EmailWho", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPEmailClient", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPEmailAddress", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPFromAddress", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPClient", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPPort", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPUserName", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSMTPPassword", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEnableSsl", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendEmailFlds", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendToRecordManager", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendToManual", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEmailTo", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEmailcc", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoEmailbcc", System.Type.GetType("System.String"))
                .Columns.Add("Email_AutoSendCount", System.Type.GetType("System.String"))
                .Columns.Add("Script_Name", System.Type.GetType("System.String"))
                .Columns.Add("Script_Entity", System.Type.GetType("System.String"))
                .Columns.Add("Script_Code", System.Type.GetType("System.String"))
                .Columns.Add("TotalCount", System.Type.GetType("System.Int32"))
                .Columns.Add("SentCount", System.Type.GetType("System.Int32"))
                .Columns.Add("GroupName", System.Type.GetType("System.String"))
            End With
            oDataSet.Tables.Add(oDataTable)
            oDataSet.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema)
            Return oDataSet
        Catch ex As Exception
            Return oDataSet
        End Try

    End Function
#End Region
#Region "AvailViews"
    ''' <summary>
    ''' The per-user views file is named after the ID of the record Contacts.GetMyRecord returns,
    ''' under "&lt;workgroup&gt;\Gallanex\Impact\Users\". SaveModulesDataSet writes the same path.
    ''' </summary>
    Public Function LoadModulesDataSet(ByVal HostFramework As Act.Framework.ActFramework) As ModuleOptions.AvailViewsDataTable
        Dim UserFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
        ' This overload has no Try, so a failure to get the current user's record reaches the
        ' caller. The record ID's text becomes the file name, giving one views file per user in
        ' the workgroup.
        Dim ModulesFileName As String = UserFolder & HostFramework.Contacts.GetMyRecord.ID.ToString & ".xml"
        Return LoadModulesDataSet(HostFramework, ModulesFileName)
    End Function
    ''' <summary>
    ''' Loads a given views file with PluginMode None, which AdddDefaultACTViews handles as All.
    ''' </summary>
    Public Function LoadModulesDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal ModulesFileName As String) As ModuleOptions.AvailViewsDataTable
        Return LoadModulesDataSet(HostFramework, ModulesFileName, GallanexEnumorators.PluginMode.None)
    End Function
    ''' <summary>
    ''' Same per-user path as the parameterless overload, with an explicit plugin mode.
    ''' </summary>
    Public Function LoadModulesDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal PluginMode As GallanexEnumorators.PluginMode) As ModuleOptions.AvailViewsDataTable
        Dim UserFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
        Dim ModulesFileName As String = UserFolder & HostFramework.Contacts.GetMyRecord.ID.ToString & ".xml"
        Return LoadModulesDataSet(HostFramework, ModulesFileName, PluginMode)
    End Function
    ''' <summary>
    ''' Loads the views table from the file, fills gaps, adds the built-in rows, drops custom-table
    ''' views whose sub-entity cannot be resolved, adds rows for new custom sub-entities, and saves
    ''' the result back to the same file. The returned table always has its changes accepted. Any
    ''' failure after the start is logged and returns a new empty table.
    ''' </summary>
    Public Function LoadModulesDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal UsersViewOptionsFile As String, ByVal PluginMode As GallanexEnumorators.PluginMode) As ModuleOptions.AvailViewsDataTable
        Try
            Dim oAvailViews As New ModuleOptions.AvailViewsDataTable
            ' An empty path returns an empty table and writes nothing.
            If UsersViewOptionsFile = "" Then
                Return oAvailViews
            End If
            ' The folder is created here so the write at the end can succeed for a first-time
            ' user.
            If Not System.IO.Directory.Exists(Gallanex.Common.Utilities.Computer.JustPath(UsersViewOptionsFile)) Then
                System.IO.Directory.CreateDirectory(Gallanex.Common.Utilities.Computer.JustPath(UsersViewOptionsFile))
            End If

            If System.IO.File.Exists(UsersViewOptionsFile) Then
                ' The typed table reads with its own schema. Elements missing from the file stay
                ' DBNull, and the loop below fills them.
                oAvailViews.ReadXml(UsersViewOptionsFile)
                For Each oRow As ModuleOptions.AvailViewsRow In oAvailViews
                    ' Fills columns older files lack: the display name falls back to the table
                    ' name, flags become False and calendar texts String.Empty.
                    If oRow("ViewCustomTableDisplayName") Is System.DBNull.Value Then oRow("ViewCustomTableDisplayName") = oRow("ViewCustomTableName")
                    If oRow("MultiMonitor") Is System.DBNull.Value Then oRow("MultiMonitor") = False
                    If oRow("CalendarSwitch") Is System.DBNull.Value Then oRow("CalendarSwitch") = False
                    If oRow("CalendarDataEntryForm") Is System.DBNull.Value Then oRow("CalendarDataEntryForm") = String.Empty
                    If oRow("CalendarStartDate") Is System.DBNull.Value Then oRow("CalendarStartDate") = String.Empty
                    If oRow("CalendarEndDate") Is System.DBNull.Value Then oRow("CalendarEndDate") = String.Empty
                    If oRow("CalendarDescription") Is System.DBNull.Value Then oRow("CalendarDescription") = String.Empty
                Next
            End If
            ' Built-in rows are added before the custom-view pass and have ViewIsCustomTable
            ' False, so that pass never queues them for removal.
            AdddDefaultACTViews(oAvailViews, PluginMode)

            'Remove Custom ACT Views does not exist.
            Dim RemoveListCustomViews As New ArrayList
            For Each oRow As ModuleOptions.AvailViewsRow In oAvailViews.Rows
                ' For each custom-table row, the sub-entity manager is looked up by table name. If
                ' the lookup throws or returns Nothing, the row is queued for removal; otherwise
                ' its display name is refreshed from the entity.
                If oRow.ViewIsCustomTable Then
                    Dim oMGR As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                    Try
                        oMGR = CustomSubEntity.GetEntityManager(HostFramework, oRow.ViewCustomTableName)
                    Catch ex As Exception
                        Utilities.LogError.Write(ex, "CustomViewsAddMenus:GetSubEntityManager")
                    End Try
                    If oMGR Is Nothing Then
                        RemoveListCustomViews.Add(oRow.ViewKey)
                    Else
                        oRow.ViewCustomTableDisplayName = oMGR.ManagedEntity.DisplayName
                        ' Rows for these two display names are removed even when the entity
                        ' exists.
                        If oMGR.ManagedEntity.DisplayName = "TOOLKITEXTENDED_ACTV" Or _
                            oMGR.ManagedEntity.DisplayName = "GALLANEX_RELATION" Then
                            RemoveListCustomViews.Add(oRow.ViewKey)
                        End If
                    End If
                End If
            Next

            ' Rows are deleted outside the first loop. Each delete ends its inner loop at once, so
            ' the collection is never enumerated after a change, and AcceptChanges then removes
            ' the deleted row for good.
            For k As Integer = 0 To RemoveListCustomViews.Count - 1
                For Each oRow As ModuleOptions.AvailViewsRow In oAvailViews.Rows
                    If oRow.ViewKey = RemoveListCustomViews(k) Then
                        oRow.Delete()
                        Exit For
                    End If
                Next
                oAvailViews.AcceptChanges()
            Next
            ' This final AcceptChanges also covers the case where nothing was queued.
            oAvailViews.AcceptChanges()
            Dim LogErrorsFilename As String = GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "\LogErrors.txt"
            ' New custom sub-entities are picked up only while logged on. Offline, the table keeps
            ' just the rows from the file and the built-in rows.
            If HostFramework.IsLoggedOn Then
                For Each oFox As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                    Dim FoundSubEntity As Boolean = False
                    For Each oRow As ModuleOptions.AvailViewsRow In oAvailViews.Rows
                        ' A sub-entity already has a row when some row's key equals the
                        ' custom-view prefix joined to its name by "_".
                        If oRow.ViewKey = "Gallanex.UI.iCustomView_" & oFox.Name Then
                            FoundSubEntity = True
                            Exit For
                        End If
                    Next
                    If FoundSubEntity = False Then

                        ' Entities whose name starts with ACTData.GALLANEX_EXTENDED, and the
                        ' ACTData.GALLANEX_RELATION_ENTITY_NAME entity, get no view row.
                        If oFox.Name.ToString.StartsWith(ACTData.GALLANEX_EXTENDED) Then
                        ElseIf oFox.Name.ToString = ACTData.GALLANEX_RELATION_ENTITY_NAME Then
                            'Ignoring because no records have been linked (or created with this name)  - 1.4.2014

                        Else
                            ' All four flags start False and are switched on by the matching bits
                            ' of ParentEntity.
                            Dim ContactDetails As Boolean = False
                            Dim CompanyDetails As Boolean = False
                            Dim OppDetails As Boolean = False
                            Dim GroupDetails As Boolean = False
                            ' ParentEntity is read as bit flags: 1 sets ContactDetails, 2
                            ' GroupDetails, 4 CompanyDetails and 8 OppDetails. A value of 5 gives
                            ' contact and company details; 0 gives none.
                            If (oFox.ParentEntity And 1) = 1 Then
                                ContactDetails = True
                            End If
                            If (oFox.ParentEntity And 4) = 4 Then
                                CompanyDetails = True
                            End If
                            If (oFox.ParentEntity And 2) = 2 Then
                                GroupDetails = True
                            End If
                            If (oFox.ParentEntity And 8) = 8 Then
                                OppDetails = True
                            End If

                            ' The key must keep the "Gallanex.UI.iCustomView_" & Name form searched
                            ' above. RowsAdd skips a key that already exists.
                            RowsAdd(oAvailViews, oFox.DisplayName, "Gallanex.UI.iCustomView".ToString & "_" & oFox.Name, True, False, True, oFox.Name, oFox.DisplayName, ContactDetails, CompanyDetails, GroupDetails, OppDetails)

                        End If
                    End If
                Next
            End If
            ' Changes are accepted before writing, and WriteSchema stores the typed columns for
            ' the next load.
            oAvailViews.AcceptChanges()
            Try
                ' A failed write is only logged. The caller still gets the updated table, and the
                ' same additions are made again on the next load.
                oAvailViews.WriteXml(UsersViewOptionsFile, XmlWriteMode.WriteSchema)
            Catch ex As Exception
                Utilities.LogError.Write(ex, "LoadModulesDataSet:WriteXml")
            End Try
            Return oAvailViews
        Catch ex As Exception
            Utilities.LogError.Write(ex, "LoadModulesDataSet")
        End Try
        ' Reached only after an exception. The empty table is not saved, so the file on disk stays
        ' as it was.
        Return New ModuleOptions.AvailViewsDataTable
    End Function
    ''' <summary>
    ''' Makes sure the built-in views exist and applies the plugin mode's flags. Rows already in the
    ''' table keep their stored settings, apart from the Task row's name and the flags the mode
    ''' sets. Errors are logged and skip the remaining steps.
    ''' </summary>
    Private Sub AdddDefaultACTViews(ByVal AvailViews As ModuleOptions.AvailViewsDataTable, ByVal PluginMode As GallanexEnumorators.PluginMode)
        Try
            ' None means no particular plugin and is handled as All, which changes no flags below.
            If PluginMode = GallanexEnumorators.PluginMode.None Then
                PluginMode = GallanexEnumorators.PluginMode.All
            End If
            Dim oRow As ModuleOptions.AvailViewsRow = Nothing
            ' Rows.Find searches the table's primary key, so each check is by view key. Only a
            ' newly added row takes the ListView value passed here.
            If AvailViews.Rows.Find("Act.UI.ICalendarView") Is Nothing Then
                RowsAdd(AvailViews, "Calendar View", "Act.UI.ICalendarView", True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If
            If AvailViews.Rows.Find("Act.UI.ICompanyListView") Is Nothing Then
                RowsAdd(AvailViews, "Company List", "Act.UI.ICompanyListView", False, False, False, String.Empty, String.Empty, False, False, False, False)
            End If
            If AvailViews.Rows.Find("Act.UI.IContactListView") Is Nothing Then
                RowsAdd(AvailViews, "Contact List", "Act.UI.IContactListView", True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If
            If AvailViews.Rows.Find("Act.UI.IGroupListView") Is Nothing Then
                RowsAdd(AvailViews, "Group List", "Act.UI.IGroupListView", False, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            If AvailViews.Rows.Find("Act.UI.IHistoriesView") Is Nothing Then
                RowsAdd(AvailViews, "History List", "Act.UI.IHistoriesView", False, False, False, String.Empty, String.Empty, False, False, False, False)
            End If
            If AvailViews.Rows.Find("Act.UI.INotesListView") Is Nothing Then
                RowsAdd(AvailViews, "Note List", "Act.UI.INotesListView", False, False, False, String.Empty, String.Empty, False, False, False, False)
            End If
            If AvailViews.Rows.Find("Act.UI.IOpportunityView") Is Nothing Then
                RowsAdd(AvailViews, "Opportunity List", "Act.UI.IOpportunityView", True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If
            ' An existing Task row is renamed to "Activities / Task" on every load. A new row
            ' starts as "Task List" and gets that name on the next load.
            If AvailViews.Rows.Find("Act.UI.ITaskView") Is Nothing Then
                RowsAdd(AvailViews, "Task List", "Act.UI.ITaskView", True, False, False, String.Empty, String.Empty, False, False, False, False)
            Else
                Try
                    ' The rename has its own Try, so a failure there does not skip the remaining
                    ' built-in rows.
                    CType(AvailViews.Rows.Find("Act.UI.ITaskView"), ModuleOptions.AvailViewsRow).ViewName = "Activities / Task"
                Catch ex As Exception

                End Try
            End If
            ' Products uses a key shaped like the custom-view keys but is added as a non-custom
            ' row, so the custom-view pass never removes it.
            If AvailViews.Rows.Find("Gallanex.UI.iCustomViewProducts") Is Nothing Then
                RowsAdd(AvailViews, "Products List", "Gallanex.UI.iCustomViewProducts", True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If
            If AvailViews.Rows.Find("Act.UI.IDocumentsListView") Is Nothing Then
                RowsAdd(AvailViews, "Documents", "Act.UI.IDocumentsListView", True, False, False, String.Empty, String.Empty, False, False, False, False)
            End If

            ' Each mode turns on ListView on the matching built-in row; Opportunity, Task and
            ' ResourceSchedule also turn on the detail flags. These rows were just ensured, so
            ' Find returns a row in every case except Dashboard, which is checked first.
            Select Case PluginMode
                Case GallanexEnumorators.PluginMode.Calendar
                    CType(AvailViews.Rows.Find("Act.UI.ICalendarView"), ModuleOptions.AvailViewsRow).ListView = True
                Case GallanexEnumorators.PluginMode.Company
                    CType(AvailViews.Rows.Find("Act.UI.ICompanyListView"), ModuleOptions.AvailViewsRow).ListView = True
                Case GallanexEnumorators.PluginMode.Contact
                    CType(AvailViews.Rows.Find("Act.UI.IContactListView"), ModuleOptions.AvailViewsRow).ListView = True
                Case GallanexEnumorators.PluginMode.Dashboard
                    If AvailViews.Rows.Find("Act.UI.IDashboardView") IsNot Nothing Then CType(AvailViews.Rows.Find("Act.UI.IDashboardView"), ModuleOptions.AvailViewsRow).ListView = True
                Case GallanexEnumorators.PluginMode.Group
                    CType(AvailViews.Rows.Find("Act.UI.IGroupListView"), ModuleOptions.AvailViewsRow).ListView = True
                Case GallanexEnumorators.PluginMode.Histories
                    CType(AvailViews.Rows.Find("Act.UI.IHistoriesView"), ModuleOptions.AvailViewsRow).ListView = True
                Case GallanexEnumorators.PluginMode.Notes
                    CType(AvailViews.Rows.Find("Act.UI.INotesListView"), ModuleOptions.AvailViewsRow).ListView = True
                Case GallanexEnumorators.PluginMode.Opportunity
                    CType(AvailViews.Rows.Find("Act.UI.IOpportunityView"), ModuleOptions.AvailViewsRow).ListView = True
                    CType(AvailViews.Rows.Find("Act.UI.IOpportunityView"), ModuleOptions.AvailViewsRow).ContactDetails = True
                    CType(AvailViews.Rows.Find("Act.UI.IOpportunityView"), ModuleOptions.AvailViewsRow).CompanyDetails = True
                    CType(AvailViews.Rows.Find("Act.UI.IOpportunityView"), ModuleOptions.AvailViewsRow).GroupDetails = True

                Case GallanexEnumorators.PluginMode.Task
                    CType(AvailViews.Rows.Find("Act.UI.ITaskView"), ModuleOptions.AvailViewsRow).ListView = True
                    CType(AvailViews.Rows.Find("Act.UI.ITaskView"), ModuleOptions.AvailViewsRow).ContactDetails = True
                    CType(AvailViews.Rows.Find("Act.UI.ITaskView"), ModuleOptions.AvailViewsRow).CompanyDetails = True
                    CType(AvailViews.Rows.Find("Act.UI.ITaskView"), ModuleOptions.AvailViewsRow).GroupDetails = True

                ' ResourceSchedule combines the Calendar setting with the Task settings.
                Case GallanexEnumorators.PluginMode.ResourceSchedule
                    CType(AvailViews.Rows.Find("Act.UI.ICalendarView"), ModuleOptions.AvailViewsRow).ListView = True

                    CType(AvailViews.Rows.Find("Act.UI.ITaskView"), ModuleOptions.AvailViewsRow).ListView = True
                    CType(AvailViews.Rows.Find("Act.UI.ITaskView"), ModuleOptions.AvailViewsRow).ContactDetails = True
                    CType(AvailViews.Rows.Find("Act.UI.ITaskView"), ModuleOptions.AvailViewsRow).CompanyDetails = True
                    CType(AvailViews.Rows.Find("Act.UI.ITaskView"), ModuleOptions.AvailViewsRow).GroupDetails = True

                ' All and None set no flags, and None never arrives here because it was turned
                ' into All above.
                Case GallanexEnumorators.PluginMode.All

                Case GallanexEnumorators.PluginMode.None

            End Select
            ' Relation, Report and Dashboard rows are dropped from every loaded table, whatever
            ' the mode, so this path never saves them back to the file.
            If AvailViews.Rows.Find("Act.UI.IRelationListView") IsNot Nothing Then
                RowsRemove(AvailViews, "Act.UI.IRelationListView")
            End If
            If AvailViews.Rows.Find("Act.UI.IReportListView") IsNot Nothing Then
                RowsRemove(AvailViews, "Act.UI.IReportListView")
            End If
            If AvailViews.Rows.Find("Act.UI.IDashboardView") IsNot Nothing Then
                RowsRemove(AvailViews, "Act.UI.IDashboardView")
            End If
            ' Accepts the additions and edits so the caller sees them as unchanged rows.
            AvailViews.AcceptChanges()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "AdddDefaultACTViews")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the table to the same per-user file LoadModulesDataSet reads. The Users folder is not
    ''' created here; LoadModulesDataSet creates it when it runs. Errors are logged, not thrown.
    ''' </summary>
    Public Sub SaveModulesDataSet(ByVal HostFramework As Act.Framework.ActFramework, ByVal datatable As ModuleOptions.AvailViewsDataTable)
        Try
            Dim UserFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
            datatable.WriteXml(UserFolder & HostFramework.Contacts.GetMyRecord.ID.ToString & ".xml", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SaveModulesDataSet")
        End Try
    End Sub
    ''' <summary>
    ''' Adds one view row unless a row with ViewKey already exists, so repeated loads never
    ''' duplicate a view and the existing row's settings are kept.
    ''' </summary>
    Private Sub RowsAdd(ByVal DataTable As ModuleOptions.AvailViewsDataTable, ByVal ViewName As String, ByVal ViewKey As String, ByVal ListView As Boolean, ByVal MultiMonitor As Boolean, _
                        ByVal ViewIsCustomTable As Boolean, ByVal ViewCustomTableName As String, ByVal ViewCustomTableDisplayName As String, ByVal ContactDetails As Boolean, ByVal CompanyDetails As Boolean, _
                        ByVal GroupDetails As Boolean, ByVal OppDetails As Boolean)
        Try
            If Not DataTable.FindByViewKey(ViewKey) Is Nothing Then Exit Sub
            ' Columns not set below, such as the calendar fields, stay DBNull until the next
            ' LoadModulesDataSet fills them.
            Dim oRow As ModuleOptions.AvailViewsRow = DataTable.NewRow
            oRow.ViewName = ViewName
            oRow.ViewKey = ViewKey
            oRow.ListView = ListView
            oRow.MultiMonitor = MultiMonitor
            oRow.ViewIsCustomTable = ViewIsCustomTable
            oRow.ViewCustomTableName = ViewCustomTableName
            oRow.ViewCustomTableDisplayName = ViewCustomTableDisplayName
            oRow.ContactDetails = ContactDetails
            oRow.CompanyDetails = CompanyDetails
            oRow.GroupDetails = GroupDetails
            oRow.OppDetails = OppDetails
            ' The row is left in the Added state, and the callers accept changes after their
            ' passes.
            DataTable.Rows.Add(oRow)

        Catch ex As Exception
            Utilities.LogError.Write(ex, "RowsAdd")
        End Try
    End Sub
    ''' <summary>
    ''' Removes the row at once rather than marking it deleted, so it disappears without a call to
    ''' AcceptChanges.
    ''' </summary>
    Private Sub RowsRemove(ByVal DataTable As ModuleOptions.AvailViewsDataTable, ByVal ViewKey As String)
        Try
            If Not DataTable.FindByViewKey(ViewKey) Is Nothing Then
                DataTable.Rows.Remove(DataTable.FindByViewKey(ViewKey))
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "RowsRemove")
        End Try
    End Sub

#End Region

End Class
