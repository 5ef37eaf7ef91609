' Provides a WinForms control for editing a start date, a start time and a duration, where the end
' is the start plus the duration, and binds the start, end and duration to Act database fields
' named by column strings. The private DBField properties turn those names into field descriptors
' once, choosing the lookup by TableTypeActive, and cache them. GetValueStart and GetValueEnd read
' the current record into StartDateTime and EndDateTime; that record is the Act current contact,
' company, group or opportunity, or the binding source's current item. SetValueStart and
' SetValueEnd write those values back, but the editor change handlers only recompute
' StartDateTime, EndDateTime and the end-time label, so writes happen only through
' StartTimeChanged and EndTimeChanged. Assigning a non-null EntityManager runs UpdateUI and
' attaches the editor and Act application handlers; layout changes and disposal detach the Act
' handlers, and a timer can count the duration up second by second.
Option Strict Off
Imports ACTData
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Act.Shared.ComponentModel
Imports Act.Shared.Entities
Imports Act.UI
Imports Act.UI.CustomEntities
Imports Act.UI.LayoutDesigner
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Diagnostics
Imports System.IO

''' <summary>
''' Exposes itself as its own host control through IHostControlBoundComponent; all Act access goes
''' through the lazily resolved HostApplication and HostFramework below.
''' </summary>
Public Class usrDateTimeRange

    Implements IHostControlBoundComponent

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' The getter always returns this control and the setter discards its value, so the host cannot
    ''' swap in another control.
    ''' </summary>
    Public Property HostControl() As System.Windows.Forms.Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
        Get
            Return Me
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' Resolves the framework from ActApplication.Instance on first read and caches it; while no
    ''' application instance exists, as in the designer, the result is Nothing and the lookup is
    ''' tried again on every read.
    ''' </summary>
    Private Property HostFramework() As Act.Framework.ActFramework
        Get
            If _HostFramework Is Nothing Then
                If Act.UI.ActApplication.Instance IsNot Nothing Then
                    HostFramework = Act.UI.ActApplication.Instance.ActFramework
                End If
            End If
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property
    ''' <summary>
    ''' Same lazy pattern as HostFramework: cached after the first read that finds an
    ''' ActApplication.Instance, Nothing until then. The value methods and AddhandlersACT reach the
    ''' current contact, company, group and opportunity through it.
    ''' </summary>
    Private Property HostApplication() As Act.UI.ActApplication
        Get
            If _HostApplication Is Nothing Then
                If Act.UI.ActApplication.Instance IsNot Nothing Then
                    HostApplication = Act.UI.ActApplication.Instance
                End If
            End If
            Return _HostApplication
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            _HostApplication = value
        End Set
    End Property

    ''' <summary>
    ''' Public access to the private HostApplication, so callers get the same lazy resolution and
    ''' may receive Nothing when no application instance exists yet.
    ''' </summary>
    Public Function GetHostApplication() As ActApplication
        Return HostApplication
    End Function

#End Region
    ''' <summary>
    ''' Name of the custom sub-entity; EntityManager uses it for its lookup and LoadPreferences
    ''' passes it to the wizard. Changing it after EntityManager has been created does not replace
    ''' the cached manager.
    ''' </summary>
    Public Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal Value As String)
            _entityName = Value
        End Set
    End Property
    ''' <summary>
    ''' Shadows the base Font; setting it applies the one Font object to the control, bcStartDate,
    ''' bcStartTime and cboDurationValue, then repaints. The getter returns the stored value, which
    ''' starts as the 9.5 point font in _fonts.
    ''' </summary>
    <Category("Appearance")>
    Public Shadows Property Fonts() As Font
        Get
            Return _fonts
        End Get
        Set(ByVal Value As Font)
            _fonts = Value
            Me.Font = _fonts
            Me.bcStartDate.Font = _fonts
            Me.bcStartTime.Font = _fonts
            Me.cboDurationValue.Font = _fonts
            MyBase.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Stores the border style and invalidates, so the new value is in place for the next paint;
    ''' the getter returns the stored value unchanged.
    ''' </summary>
    <Category("Appearance")>
    Public Property ImpactBorderStyle() As Gallanex.Common.Classes.CustomControls.ImpactBorderStyle
        Get
            Return _impactBorderStyle
        End Get
        Set(ByVal Value As Gallanex.Common.Classes.CustomControls.ImpactBorderStyle)
            _impactBorderStyle = Value
            MyBase.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' While the control is disabled the getter reports LightGray instead of the stored color; the
    ''' stored color is kept and is returned again once Enabled is true.
    ''' </summary>
    <Category("Color")>
    Public Property BorderColor() As Color
        Get
            If Not Me.Enabled Then
                Return Color.LightGray
            Else
                Return _borderColor
            End If
        End Get
        Set(ByVal Value As Color)
            _borderColor = Value
            MyBase.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Looks up the ParentEntityID field by alias through EntityManager and caches the first
    ''' non-null result. Reading EntityManager here may itself create the manager; if it stays
    ''' Nothing, the cached value, Nothing at first, is returned.
    ''' </summary>
    <Browsable(False)>
    Private Property EntityIDFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            If EntityManager IsNot Nothing Then
                If _EntityIDFieldDescriptor Is Nothing Then
                    _EntityIDFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager)
                End If
            End If
            Return _EntityIDFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _EntityIDFieldDescriptor = Value
        End Set
    End Property
    ''' <summary>
    ''' Same as EntityIDFieldDescriptor for the ParentEntityName alias: resolved through
    ''' EntityManager once, then served from _EntityNameFieldDescriptor.
    ''' </summary>
    <Browsable(False)>
    Private Property EntityNameFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            If EntityManager IsNot Nothing Then
                If _EntityNameFieldDescriptor Is Nothing Then
                    _EntityNameFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager)
                End If
            End If
            Return _EntityNameFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _EntityNameFieldDescriptor = Value
        End Set
    End Property
    ''' <summary>
    ''' Always reports True and ignores assignments, so designer or code settings have no effect on
    ''' what it returns.
    ''' </summary>
    <Description("Open the picker form with no contacts selected. ( Contact picker only.)")>
    Public Property OpenPickerEmpty() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Descriptor supplied by the caller; it is not resolved here and only feeds EntityDisplayName.
    ''' </summary>
    <Browsable(False)>
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _entityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            _entityDescriptor = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter creates the manager from HostFramework and EntityName on the first read and keeps
    ''' retrying while the lookup yields Nothing. Only the setter wires the control: a manager
    ''' created by the getter does not run UpdateUI or attach any handlers.
    ''' </summary>
    <Browsable(False)>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If _entityManager Is Nothing Then
                _entityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.EntityName)
            End If
            Return _entityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _entityManager = Value
            ' Assigning Nothing only clears the field, and handlers attached earlier stay
            ' attached. For a real manager, UpdateUI loads both values when the control is
            ' visible, then the Act events are hooked, then AddHandlers leaves one subscription on
            ' each editor.
            If Not Value Is Nothing Then
                UpdateUI()
                AddhandlersACT()
                Me.AddHandlers()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts True through _runDesignerWizard; RunWizard sets it around the wizard call and
    ''' LoadPreferences clears it after a confirmed selection.
    ''' </summary>
    Public Property RunDesignerWizard() As Boolean
        Get
            Return _runDesignerWizard
        End Get
        Set(ByVal Value As Boolean)
            _runDesignerWizard = Value
        End Set
    End Property
    ''' <summary>
    ''' Opens the field-selection wizard only in design mode; at run time it does nothing. Errors
    ''' from the wizard are logged, not rethrown.
    ''' </summary>
    Public Sub RunWizard()
        Try
            If Me.DesignMode Then
                RunDesignerWizard = True
                LoadPreferences()
                ' Cleared here as well as inside LoadPreferences, so after a normal return the
                ' flag is False whether the wizard was confirmed or cancelled.
                RunDesignerWizard = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "RunWizard:LoadPreferences")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the preference store on first read and caches it. When the framework is logged on it
    ''' uses the workgroup path and current database name; otherwise the path is empty and the
    ''' database name is "_Startup".
    ''' </summary>
    Private Property Preferences() As Preferences_Impact
        Get
            If _preferences Is Nothing Then
                Dim strWorkgroupPath As String = String.Empty
                Dim strCurrentUserDB As String = "_Startup"
                If Me.HostFramework.IsLoggedOn Then
                    strWorkgroupPath = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    strCurrentUserDB = Me.HostFramework.CurrentDatabase
                End If
                ' The preference folder is GetPreferencePath, a backslash,
                ' GallanexSupportFolder, then "Gallanex.UI.Toolkit\".
                _preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", strWorkgroupPath, strCurrentUserDB)
                _preferences.CurrentDatabaseName = strCurrentUserDB
            End If
            Return _preferences
        End Get
        Set(ByVal Value As Preferences_Impact)
            _preferences = Value
        End Set
    End Property
    ''' <summary>
    ''' Shows the field wizard modally, seeded with the entity name and the three current column
    ''' names. On OK it copies back the start, end and duration names and returns True; on Cancel
    ''' nothing changes and it returns False; an exception is logged and also gives False. The Using
    ''' block disposes the form on every path.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
        Try
            ' The wizard always receives TBL_CUSTOM as the table, whatever TableType holds.
            Using frm As New wzdSelectDateRange(Me.HostFramework, Preferences, ACTTableName.TBL_CUSTOM, Me.EntityName,
                Me.ColumnNameStart, Me.ColumnNameEnd, Me.ColumnNameDuration)

                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' These setters update lblStartDate and lblDuration but do not clear
                    ' _DBFieldStart, _DBFieldEnd or _DBFieldDuration, so descriptors resolved
                    ' before the change keep being used.
                    ColumnNameStart = frm.GetFieldStart
                    ColumnNameEnd = frm.GetFieldEnd
                    ColumnNameDuration = frm.GetFieldDuration
                Else
                    Return False
                End If
            End Using

            RunDesignerWizard = False

            Return True
        Catch ex As Exception
            LogError.Write(ex, "ccccc:LoadPreferences")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Returns the cached _DBFieldDuration directly, without running the lazy lookup in the private
    ''' DBFieldDuration, so it stays Nothing until that property has been read with a resolvable
    ''' name. The same holds for getDBFieldStart and getDBFieldrEnd.
    ''' </summary>
    Public ReadOnly Property getDBFieldDuration() As DBFieldDescriptor
        Get
            Return _DBFieldDuration
        End Get
    End Property
    Public ReadOnly Property getDBFieldStart() As DBFieldDescriptor
        Get
            Return _DBFieldStart
        End Get
    End Property
    Public ReadOnly Property getDBFieldrEnd() As DBFieldDescriptor
        Get
            Return _DBFieldEnd
        End Get
    End Property
    ''' <summary>
    ''' Record type the control is bound to, TBL_CUSTOM by default. It decides which Act
    ''' current-record events AddhandlersACT attaches and is the fallback for TableTypeActive; while
    ''' it is NONE the DBField lookups are skipped.
    ''' </summary>
    <Category("Act Data")>
    Public Property TableType() As ACTTableName
        Get
            Return _tableType
        End Get
        Set(ByVal Value As ACTTableName)
            _tableType = Value
        End Set
    End Property
    ''' <summary>
    ''' Name of the start field as the wizard returns it; the setter also shows it in lblStartDate.
    ''' For TBL_CUSTOM the lookup falls back to matching it as a display name.
    ''' </summary>
    <Browsable(False)>
    Public Property ColumnNameStart() As String
        Get
            Return _columnNameStart
        End Get
        Set(ByVal Value As String)
            _columnNameStart = Value
            lblStartDate.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Name of the end field; unlike the other two names it is not shown in a label.
    ''' </summary>
    <Browsable(False)>
    Public Property ColumnNameEnd() As String
        Get
            Return _columnNameEnd
        End Get
        Set(ByVal Value As String)
            _columnNameEnd = Value
        End Set
    End Property
    ''' <summary>
    ''' The label text set here is later overwritten, because UpdateDuration writes the end time
    ''' into the same lblDuration.
    ''' </summary>
    <Browsable(False)>
    Public Property ColumnNameDuration() As String
        Get
            Return _columnNameDuration
        End Get
        Set(ByVal Value As String)
            _columnNameDuration = Value
            lblDuration.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Parent record type; the field default is TBL_CONTACT but the constructor sets NONE. When it
    ''' names one of the types mapped in TableTypeActive it overrides TableType for lookups, reads
    ''' and writes, and it also selects the ACTTable string.
    ''' </summary>
    <Category("Act Data")>
    Public Property TableTypeParent() As ACTTableName
        Get
            Return _tableTypeParent
        End Get
        Set(ByVal Value As ACTTableName)
            _tableTypeParent = Value
        End Set
    End Property
    ''' <summary>
    ''' Whether the start field is read-only, copied from the descriptor when DBFieldStart resolves;
    ''' the end and duration descriptors do not change it.
    ''' </summary>
    <Browsable(False), Category("ACT!")>
    Public Property isReadOnly() As Boolean
        Get
            Return _isReadOnly
        End Get
        Set(ByVal Value As Boolean)
            _isReadOnly = Value
        End Set
    End Property
    ''' <summary>
    ''' Each listed parent type maps to itself; TBL_ACTIVITY and every unlisted value, NONE
    ''' included, fall through to TableType. With the constructor's NONE parent and the default
    ''' TBL_CUSTOM table the result is TBL_CUSTOM; with parent TBL_COMPANY it is TBL_COMPANY
    ''' whatever TableType holds.
    ''' </summary>
    <Category("Act Data")>
    Public ReadOnly Property TableTypeActive() As ACTTableName
        Get
            Dim activeTableType As ACTTableName = Me.TableType
            Select Case TableTypeParent
                Case ACTTableName.TBL_CONTACT
                    activeTableType = ACTTableName.TBL_CONTACT
                Case ACTTableName.TBL_COMPANY
                    activeTableType = ACTTableName.TBL_COMPANY
                Case ACTTableName.TBL_GROUP
                    activeTableType = ACTTableName.TBL_GROUP
                Case ACTTableName.TBL_OPPORTUNITY
                    activeTableType = ACTTableName.TBL_OPPORTUNITY
                Case ACTTableName.LST_CONTACT
                    activeTableType = ACTTableName.LST_CONTACT
                Case ACTTableName.LST_COMPANY
                    activeTableType = ACTTableName.LST_COMPANY
                Case ACTTableName.LST_GROUP
                    activeTableType = ACTTableName.LST_GROUP
                Case ACTTableName.LST_OPPORTUNITY
                    activeTableType = ACTTableName.LST_OPPORTUNITY
                Case ACTTableName.TBL_CUSTOMPARENT
                    activeTableType = ACTTableName.TBL_CUSTOMPARENT
                ' An activity parent leaves the TableType value in place.
                Case ACTTableName.TBL_ACTIVITY

            End Select
            Return activeTableType
        End Get
    End Property
    ''' <summary>
    ''' Maps only the four detail parent types to their names; list types, custom, activity and NONE
    ''' all give an empty string.
    ''' </summary>
    Public ReadOnly Property ACTTable() As String
        Get
            Select Case TableTypeParent
                Case ACTTableName.TBL_CONTACT
                    Return "Contact"
                Case ACTTableName.TBL_COMPANY
                    Return "Company"
                Case ACTTableName.TBL_GROUP
                    Return "Group"
                Case ACTTableName.TBL_OPPORTUNITY
                    Return "Opportunity"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' String form of ActFieldDataType, which stays Date until DBFieldStart resolves a descriptor
    ''' and copies its type.
    ''' </summary>
    Public ReadOnly Property DBFieldDataType As String
        Get
            Return ActFieldDataType.ToString
        End Get
    End Property
    ''' <summary>
    ''' Returns the public defaultFieldDataType, DateTime unless changed, not the type read from the
    ''' start descriptor.
    ''' </summary>
    Public ReadOnly Property ACTFieldType As Act.Framework.Database.FieldDataType
        Get
            Return defaultFieldDataType
        End Get
    End Property
    <Browsable(False)>
    Private Property ActFieldDataType As FieldDataType
        Get
            Return _actFieldDataType
        End Get
        Set(ByVal Value As FieldDataType)
            _actFieldDataType = Value
        End Set
    End Property
    ''' <summary>
    ''' Resolves the start descriptor lazily and caches it. No lookup is tried while the name is
    ''' empty or TableType is NONE; otherwise TableTypeActive chooses the lookup function. A type
    ''' with no branch, such as TBL_CUSTOMPARENT, leaves the cache Nothing, so the lookup repeats on
    ''' every read.
    ''' </summary>
    <Browsable(False), Category("ACT!")>
    Private Property DBFieldStart() As DBFieldDescriptor
        Get
            If _DBFieldStart Is Nothing And ColumnNameStart <> String.Empty And TableType <> ACTTableName.NONE Then
                Select Case TableTypeActive
                    Case ACTTableName.LST_CONTACT
                        _DBFieldStart = Contacts.GetContactFieldDescriptorByANY(ColumnNameStart, Me.HostFramework)
                    Case ACTTableName.LST_COMPANY
                        _DBFieldStart = Companies.GetCompanyFieldDescriptorByANY(ColumnNameStart, Me.HostFramework)
                    Case ACTTableName.LST_GROUP
                        _DBFieldStart = Groups.GetGroupFieldDescriptorByANY(ColumnNameStart, Me.HostFramework)
                    Case ACTTableName.LST_OPPORTUNITY
                        ' Opportunity lookups take the framework first and the name second, the
                        ' reverse order of the contact, company and group lookups.
                        _DBFieldStart = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, ColumnNameStart)
                    Case ACTTableName.TBL_CONTACT
                        _DBFieldStart = Contacts.GetContactFieldDescriptorByANY(ColumnNameStart, Me.HostFramework)
                    Case ACTTableName.TBL_COMPANY
                        _DBFieldStart = Companies.GetCompanyFieldDescriptorByANY(ColumnNameStart, Me.HostFramework)
                    Case ACTTableName.TBL_GROUP
                        _DBFieldStart = Groups.GetGroupFieldDescriptorByANY(ColumnNameStart, Me.HostFramework)
                    Case ACTTableName.TBL_OPPORTUNITY
                        _DBFieldStart = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, ColumnNameStart)
                    Case ACTTableName.TBL_PRODUCTS
                        ' Only the start field has a products lookup; DBFieldEnd and
                        ' DBFieldDuration leave TBL_PRODUCTS unresolved.
                        _DBFieldStart = Opportunities.GetProductFieldDescriptorByColumnName(Me.HostFramework, ColumnNameStart)
                    Case ACTTableName.TBL_CUSTOM
                        ' Custom sub-entity fields are looked up through EntityManager, first by
                        ' any matching name string and then, if that finds nothing, by display
                        ' name.
                        _DBFieldStart = CustomSubEntity.GetDBFieldDescriptorByANYString(ColumnNameStart, Me.EntityManager)
                        If _DBFieldStart Is Nothing And ColumnNameStart <> "" Then
                            _DBFieldStart = CustomSubEntity.GetFieldDescriptorByDisplayName(ColumnNameStart, Me.EntityManager)
                        End If
                    Case ACTTableName.TBL_CUSTOMPARENT

                    Case ACTTableName.TBL_ACTIVITY
                        ' Names beginning with ACTIVITY and a space, in any letter case once
                        ' upper-cased, are treated as activity fields; any other name is looked up
                        ' as a custom sub-entity field.
                        If ColumnNameStart.ToUpper.StartsWith("ACTIVITY ") Then
                            _DBFieldStart = Activities.GetActivityMutableFieldDescriptor(ColumnNameStart, Me.HostFramework)
                        Else
                            _DBFieldStart = CustomSubEntity.GetDBFieldDescriptorByANYString(ColumnNameStart, Me.EntityManager)
                        End If

                End Select

                ' On success the start descriptor also sets isReadOnly and ActFieldDataType; a
                ' mutable-entity descriptor supplies its own ACTFieldType, any other
                ' DBFieldDescriptor its base one.
                If _DBFieldStart IsNot Nothing Then
                    isReadOnly = _DBFieldStart.IsReadOnly
                    If TypeOf _DBFieldStart Is MutableEntityFieldDescriptor Then
                        ActFieldDataType = DirectCast(_DBFieldStart, MutableEntityFieldDescriptor).ACTFieldType
                    ElseIf TypeOf _DBFieldStart Is DBFieldDescriptor Then
                        ActFieldDataType = _DBFieldStart.ACTFieldType
                    Else
                        ActFieldDataType = FieldDataType.Date
                    End If
                End If
            End If
            Return _DBFieldStart
        End Get
        Set(ByVal Value As DBFieldDescriptor)
            _DBFieldStart = Value
        End Set
    End Property
    ''' <summary>
    ''' Same lazy lookup and caching as DBFieldStart for the end name, except that a found
    ''' descriptor does not change isReadOnly or ActFieldDataType.
    ''' </summary>
    <Browsable(False), Category("ACT!")>
    Private Property DBFieldEnd() As DBFieldDescriptor
        Get
            If _DBFieldEnd Is Nothing And ColumnNameEnd <> String.Empty And TableType <> ACTTableName.NONE Then
                Select Case TableTypeActive
                    Case ACTTableName.LST_CONTACT
                        _DBFieldEnd = Contacts.GetContactFieldDescriptorByANY(ColumnNameEnd, Me.HostFramework)
                    Case ACTTableName.LST_COMPANY
                        _DBFieldEnd = Companies.GetCompanyFieldDescriptorByANY(ColumnNameEnd, Me.HostFramework)
                    Case ACTTableName.LST_GROUP
                        _DBFieldEnd = Groups.GetGroupFieldDescriptorByANY(ColumnNameEnd, Me.HostFramework)
                    Case ACTTableName.LST_OPPORTUNITY
                        _DBFieldEnd = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, ColumnNameEnd)
                    Case ACTTableName.TBL_CONTACT
                        _DBFieldEnd = Contacts.GetContactFieldDescriptorByANY(ColumnNameEnd, Me.HostFramework)
                    Case ACTTableName.TBL_COMPANY
                        _DBFieldEnd = Companies.GetCompanyFieldDescriptorByANY(ColumnNameEnd, Me.HostFramework)
                    Case ACTTableName.TBL_GROUP
                        _DBFieldEnd = Groups.GetGroupFieldDescriptorByANY(ColumnNameEnd, Me.HostFramework)
                    Case ACTTableName.TBL_OPPORTUNITY
                        _DBFieldEnd = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, ColumnNameEnd)
                    Case ACTTableName.TBL_CUSTOM
                        _DBFieldEnd = CustomSubEntity.GetDBFieldDescriptorByANYString(ColumnNameEnd, Me.EntityManager)
                        If _DBFieldEnd Is Nothing And ColumnNameEnd <> "" Then
                            _DBFieldEnd = CustomSubEntity.GetFieldDescriptorByDisplayName(ColumnNameEnd, Me.EntityManager)
                        End If
                    Case ACTTableName.TBL_ACTIVITY
                        If ColumnNameEnd.ToUpper.StartsWith("ACTIVITY ") Then
                            _DBFieldEnd = Activities.GetActivityMutableFieldDescriptor(ColumnNameEnd, Me.HostFramework)
                        Else
                            _DBFieldEnd = CustomSubEntity.GetDBFieldDescriptorByANYString(ColumnNameEnd, Me.EntityManager)
                        End If
                    ' These table types have no lookup here, so the end descriptor stays Nothing
                    ' and GetValueEnd and SetValueEnd leave the end untouched.
                    Case ACTTableName.TBL_NOTE
                    Case ACTTableName.TBL_HISTORY
                    Case ACTTableName.TBL_ATTACHMENT
                    Case ACTTableName.TBL_PRODUCTS
                    Case ACTTableName.TBL_ASSOCIATIONS
                End Select
            End If
            Return _DBFieldEnd
        End Get
        Set(ByVal Value As DBFieldDescriptor)
            _DBFieldEnd = Value
        End Set
    End Property
    ''' <summary>
    ''' Same lazy lookup for the duration name. The duration descriptor is written only by the
    ''' TBL_CUSTOM branches of SetValueStart and SetValueEnd, which set it to 0 when they clear a
    ''' date.
    ''' </summary>
    <Browsable(False), Category("ACT!")>
    Private Property DBFieldDuration() As DBFieldDescriptor
        Get
            If _DBFieldDuration Is Nothing And ColumnNameDuration <> String.Empty And TableType <> ACTTableName.NONE Then
                Select Case TableTypeActive
                    Case ACTTableName.LST_CONTACT
                        _DBFieldDuration = Contacts.GetContactFieldDescriptorByANY(ColumnNameDuration, Me.HostFramework)
                    Case ACTTableName.LST_COMPANY
                        _DBFieldDuration = Companies.GetCompanyFieldDescriptorByANY(ColumnNameDuration, Me.HostFramework)
                    Case ACTTableName.LST_GROUP
                        _DBFieldDuration = Groups.GetGroupFieldDescriptorByANY(ColumnNameDuration, Me.HostFramework)
                    Case ACTTableName.LST_OPPORTUNITY
                        _DBFieldDuration = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, ColumnNameDuration)
                    Case ACTTableName.TBL_CONTACT
                        _DBFieldDuration = Contacts.GetContactFieldDescriptorByANY(ColumnNameDuration, Me.HostFramework)
                    Case ACTTableName.TBL_COMPANY
                        _DBFieldDuration = Companies.GetCompanyFieldDescriptorByANY(ColumnNameDuration, Me.HostFramework)
                    Case ACTTableName.TBL_GROUP
                        _DBFieldDuration = Groups.GetGroupFieldDescriptorByANY(ColumnNameDuration, Me.HostFramework)
                    Case ACTTableName.TBL_OPPORTUNITY
                        _DBFieldDuration = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, ColumnNameDuration)
                    Case ACTTableName.TBL_CUSTOM
                        _DBFieldDuration = CustomSubEntity.GetDBFieldDescriptorByANYString(ColumnNameDuration, Me.EntityManager)
                        If _DBFieldDuration Is Nothing And ColumnNameDuration <> "" Then
                            _DBFieldDuration = CustomSubEntity.GetFieldDescriptorByDisplayName(ColumnNameDuration, Me.EntityManager)
                        End If
                    Case ACTTableName.TBL_ACTIVITY
                        If ColumnNameDuration.ToUpper.StartsWith("ACTIVITY ") Then
                            _DBFieldDuration = Activities.GetActivityMutableFieldDescriptor(ColumnNameDuration, Me.HostFramework)
                        Else
                            _DBFieldDuration = CustomSubEntity.GetDBFieldDescriptorByANYString(ColumnNameDuration, Me.EntityManager)
                        End If
                    Case ACTTableName.TBL_NOTE
                    Case ACTTableName.TBL_HISTORY
                    Case ACTTableName.TBL_ATTACHMENT
                    Case ACTTableName.TBL_PRODUCTS
                    Case ACTTableName.TBL_ASSOCIATIONS
                End Select
            End If

            Return _DBFieldDuration
        End Get
        Set(ByVal Value As DBFieldDescriptor)
            _DBFieldDuration = Value
        End Set
    End Property
    ''' <summary>
    ''' Binding source whose Current item is the record for list and custom tables. The setter only
    ''' reattaches the editor handlers; CurrentItemChanged is hooked by AddhandlersACT, so this must
    ''' be set before EntityManager for list changes to trigger a refresh.
    ''' </summary>
    <Browsable(False)>
    Public Overloads Property EntityBindingSource() As BindingSource
        Get
            Return _entityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            _entityBindingSource = Value
            AddHandlers()
        End Set
    End Property
    ''' <summary>
    ''' Display name from EntityDescriptor, or an empty string when none has been assigned.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName() As String
        Get
            If Not EntityDescriptor Is Nothing Then
                Return EntityDescriptor.DisplayName
            Else
                Return String.Empty
            End If
        End Get
    End Property
    ''' <summary>
    ''' Design mode always leaves the editors detached. At run time a visible control reattaches the
    ''' editor handlers and reloads start and end from the record; a hidden one only detaches them,
    ''' so its editors keep their last values.
    ''' </summary>
    Private Sub UpdateUI()
        If Me.DesignMode Then
            Me.RemoveHandlers()
            Return
        End If
        If Me.Visible Then
            Me.AddHandlers()
            GetValuesBoth()
        Else
            Me.RemoveHandlers()
        End If
    End Sub
    ''' <summary>
    ''' Order matters: GetValueStart detaches the editor handlers and leaves them detached, and
    ''' GetValueEnd reattaches them on both of its normal exits. The record-refresh delegates point
    ''' here, so each current-record change reloads both values.
    ''' </summary>
    Private Sub GetValuesBoth()
        GetValueStart()
        GetValueEnd()
    End Sub
    ''' <summary>
    ''' Writes StartDateTime to the start field of the current record. It does nothing in design
    ''' mode, when no start descriptor resolves, or when that field is read-only. Editor handlers
    ''' are detached for the write and reattached after it; an exception shows a message box, is
    ''' logged, and skips the reattach.
    ''' </summary>
    Private Sub SetValueStart()
        Try
            If Me.DesignMode Then Exit Sub
            Me.RemoveHandlers()
            ' The value written is StartDateTime, which the edit handlers build from the
            ' DevExpress date and time editors. This local shadows
            ' the field of the same name.
            Dim dteStartDate As DateTime = StartDateTime
            ' Reading DBFieldStart here may run the lazy lookup, so the first write can also be
            ' the first resolution.
            If DBFieldStart IsNot Nothing AndAlso DBFieldStart.IsReadOnly = False Then

                ' List contacts and companies come from the binding source and are saved with
                ' Update; the other records come from the Act application state and are set
                ' without an Update call; TBL_ACTIVITY writes nothing.
                Select Case TableTypeActive
                    Case ACTTableName.LST_CONTACT
                        If DBFieldStart IsNot Nothing Then
                            If Me.EntityBindingSource.Current IsNot Nothing Then
                                DBFieldStart.SetValue(Me.EntityBindingSource.Current, dteStartDate)
                                CType(Me.EntityBindingSource.Current, MutableEntity).Update()
                            End If
                        End If
                    Case ACTTableName.LST_COMPANY
                        If DBFieldStart IsNot Nothing Then
                            If Me.EntityBindingSource.Current IsNot Nothing Then
                                DBFieldStart.SetValue(Me.EntityBindingSource.Current, dteStartDate)
                                CType(Me.EntityBindingSource.Current, MutableEntity).Update()
                            End If
                        End If
                    Case ACTTableName.LST_GROUP
                        If DBFieldStart IsNot Nothing Then
                            ' LST_GROUP and LST_OPPORTUNITY write to the application's current
                            ' group or opportunity rather than the binding source, like the detail
                            ' cases below.
                            DBFieldStart.SetValue(Me.HostApplication.ApplicationState.CurrentGroup, dteStartDate)
                        End If
                    Case ACTTableName.LST_OPPORTUNITY
                        If DBFieldStart IsNot Nothing Then
                            DBFieldStart.SetValue(Me.HostApplication.ApplicationState.CurrentOpportunity, dteStartDate)
                        End If
                    Case ACTTableName.TBL_CONTACT
                        If DBFieldStart IsNot Nothing Then
                            DBFieldStart.SetValue(Me.HostApplication.ApplicationState.CurrentContact, dteStartDate)
                        End If
                    Case ACTTableName.TBL_COMPANY
                        If DBFieldStart IsNot Nothing Then
                            DBFieldStart.SetValue(Me.HostApplication.ApplicationState.CurrentCompany, dteStartDate)
                        End If
                    Case ACTTableName.TBL_GROUP
                        If DBFieldStart IsNot Nothing Then
                            DBFieldStart.SetValue(Me.HostApplication.ApplicationState.CurrentGroup, dteStartDate)
                        End If
                    Case ACTTableName.TBL_OPPORTUNITY
                        If DBFieldStart IsNot Nothing Then
                            DBFieldStart.SetValue(Me.HostApplication.ApplicationState.CurrentOpportunity, dteStartDate)
                        End If
                    Case ACTTableName.TBL_CUSTOM
                        If DBFieldStart IsNot Nothing Then
                            If Me.EntityBindingSource.Current IsNot Nothing Then
                                ' An empty start (MinValue) clears the start field and
                                ' sets the duration to 0 when a duration field
                                ' resolves.
                                If dteStartDate = Date.MinValue Then
                                    DBFieldStart.SetValue(Me.EntityBindingSource.Current, Nothing)
                                    If DBFieldDuration IsNot Nothing Then DBFieldDuration.SetValue(Me.EntityBindingSource.Current, 0)
                                Else
                                    DBFieldStart.SetValue(Me.EntityBindingSource.Current, dteStartDate)
                                    If DBFieldDuration IsNot Nothing Then
                                    End If
                                End If
                            End If
                        End If
                    Case ACTTableName.TBL_ACTIVITY
                End Select
            End If

            Me.AddHandlers()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in SetValuesStart: " & ex.Message)
            LogError.Write(ex, "BaseControl:SetValue")
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of SetValueStart for the end field: same guards, same target record for each table
    ''' type, same handler detach and reattach, and the same message box and log entry on failure.
    ''' </summary>
    Private Sub SetValueEnd()
        Try
            If Me.DesignMode Then Exit Sub
            Me.RemoveHandlers()
            ' This local takes EndDateTime and is the value passed to every branch
            ' below. In the TBL_CUSTOM branch an empty end (MinValue) takes the clearing path.
            Dim dteStartDate As DateTime = EndDateTime
            If DBFieldEnd IsNot Nothing AndAlso DBFieldEnd.IsReadOnly = False Then

                Select Case TableTypeActive
                    Case ACTTableName.LST_CONTACT
                        If DBFieldEnd IsNot Nothing Then
                            If Me.EntityBindingSource.Current IsNot Nothing Then
                                DBFieldEnd.SetValue(Me.EntityBindingSource.Current, dteStartDate)
                                CType(Me.EntityBindingSource.Current, MutableEntity).Update()
                            End If
                        End If
                    Case ACTTableName.LST_COMPANY
                        If DBFieldEnd IsNot Nothing Then
                            If Me.EntityBindingSource.Current IsNot Nothing Then
                                DBFieldEnd.SetValue(Me.EntityBindingSource.Current, dteStartDate)
                                CType(Me.EntityBindingSource.Current, MutableEntity).Update()
                            End If
                        End If
                    Case ACTTableName.LST_GROUP
                        If DBFieldEnd IsNot Nothing Then
                            DBFieldEnd.SetValue(Me.HostApplication.ApplicationState.CurrentGroup, dteStartDate)
                        End If
                    Case ACTTableName.LST_OPPORTUNITY
                        If DBFieldEnd IsNot Nothing Then
                            DBFieldEnd.SetValue(Me.HostApplication.ApplicationState.CurrentOpportunity, dteStartDate)
                        End If
                    Case ACTTableName.TBL_CONTACT
                        If DBFieldEnd IsNot Nothing Then
                            DBFieldEnd.SetValue(Me.HostApplication.ApplicationState.CurrentContact, dteStartDate)
                        End If
                    Case ACTTableName.TBL_COMPANY
                        If DBFieldEnd IsNot Nothing Then
                            DBFieldEnd.SetValue(Me.HostApplication.ApplicationState.CurrentCompany, dteStartDate)
                        End If
                    Case ACTTableName.TBL_GROUP
                        If DBFieldEnd IsNot Nothing Then
                            DBFieldEnd.SetValue(Me.HostApplication.ApplicationState.CurrentGroup, dteStartDate)
                        End If
                    Case ACTTableName.TBL_OPPORTUNITY
                        If DBFieldEnd IsNot Nothing Then
                            DBFieldEnd.SetValue(Me.HostApplication.ApplicationState.CurrentOpportunity, dteStartDate)
                        End If
                    Case ACTTableName.TBL_CUSTOM
                        If DBFieldEnd IsNot Nothing Then
                            If Me.EntityBindingSource.Current IsNot Nothing Then
                                If dteStartDate = Date.MinValue Then
                                    DBFieldEnd.SetValue(Me.EntityBindingSource.Current, Nothing)
                                    If DBFieldDuration IsNot Nothing Then DBFieldDuration.SetValue(Me.EntityBindingSource.Current, 0)
                                Else
                                    DBFieldEnd.SetValue(Me.EntityBindingSource.Current, dteStartDate)
                                    If DBFieldDuration IsNot Nothing Then
                                    End If
                                End If
                            End If
                        End If
                    Case ACTTableName.TBL_ACTIVITY
                End Select
            End If

            Me.AddHandlers()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in SetValue: " & ex.Message)
            LogError.Write(ex, "BaseControl:SetValue")
        End Try

    End Sub
    ''' <summary>
    ''' Loads StartDateTime from the current record and shows it in both start editors. It returns
    ''' early, before touching handlers, when the control is disposed or not yet on a form; once it
    ''' has detached the handlers it does not reattach them and leaves that to GetValueEnd.
    ''' </summary>
    Private Sub GetValueStart()
        Try
            If Me.IsDisposed Then Exit Sub
            If Me.ParentForm Is Nothing Then Exit Sub
            Me.RemoveHandlers()

            ' Without a start descriptor the method stops here, with the editor handlers still
            ' detached and the editors showing their previous values.
            If DBFieldStart Is Nothing Then Exit Sub
            ' A detail type is read only when TableType names the same table; otherwise the start
            ' is MinValue. For example, parent TBL_COMPANY with TableType TBL_CUSTOM gives active
            ' type TBL_COMPANY, the types differ, and StartDateTime becomes MinValue. List types
            ' and TBL_ACTIVITY leave StartDateTime as it was.
            Select Case TableTypeActive
                Case ACTTableName.TBL_CONTACT
                    If TableType = ACTTableName.TBL_CONTACT Then
                        ' GetValue returns an Object that Option Strict Off converts to DateTime;
                        ' a Nothing value becomes the DateTime default, which equals
                        ' Date.MinValue.
                        Me.StartDateTime = DBFieldStart.GetValue(HostApplication.ApplicationState.CurrentContact)
                    Else
                        Me.StartDateTime = Date.MinValue
                    End If
                    Exit Select
                Case ACTTableName.TBL_COMPANY
                    If TableType = ACTTableName.TBL_COMPANY Then
                        Me.StartDateTime = DBFieldStart.GetValue(Me.HostApplication.ApplicationState.CurrentCompany)
                    Else
                        Me.StartDateTime = Date.MinValue
                    End If
                    Exit Select
                Case ACTTableName.TBL_GROUP
                    If TableType = ACTTableName.TBL_GROUP Then
                        Me.StartDateTime = DBFieldStart.GetValue(Me.HostApplication.ApplicationState.CurrentGroup)
                    Else
                        Me.StartDateTime = Date.MinValue
                    End If
                    Exit Select
                Case ACTTableName.TBL_OPPORTUNITY
                    If TableType = ACTTableName.TBL_OPPORTUNITY Then
                        Me.StartDateTime = DBFieldStart.GetValue(Me.HostApplication.ApplicationState.CurrentOpportunity)
                    Else
                        Me.StartDateTime = Date.MinValue
                    End If
                    Exit Select
                ' Custom records are read from the binding source's Current item; with no binding
                ' source the start is MinValue.
                Case ACTTableName.TBL_CUSTOM
                    If DBFieldStart IsNot Nothing Then
                        If Me.EntityBindingSource Is Nothing = False Then
                            Me.StartDateTime = DBFieldStart.GetValue(Me.EntityBindingSource.Current)
                            Me.StartDateTime = DBFieldStart.GetValue(Me.EntityBindingSource.Current)
                        Else
                            Me.StartDateTime = Date.MinValue
                            Me.StartDateTime = Date.MinValue
                        End If
                    End If
                Case ACTTableName.TBL_ACTIVITY

            End Select
            ' Both editors get the full value; the handlers are detached at this point, so these
            ' assignments do not recompute StartDateTime or EndDateTime.
            dteStartDate.DateTime = StartDateTime
            dteStartTime.DateTime = StartDateTime
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:GetValueStart")
        End Try
    End Sub
    ''' <summary>
    ''' Loads EndDateTime the same way GetValueStart loads the start, then updates the end-time
    ''' label and reattaches the editor handlers. The duration editor is not recalculated from the
    ''' loaded start and end.
    ''' </summary>
    Private Sub GetValueEnd()
        Try
            If Me.IsDisposed Then Exit Sub
            If Me.ParentForm Is Nothing Then Exit Sub
            Me.RemoveHandlers()

            ' With no end field, the editor handlers are attached again before the method
            ' returns.
            If DBFieldEnd Is Nothing Then Me.AddHandlers() : Exit Sub
            Select Case TableTypeActive
                Case ACTTableName.TBL_CONTACT
                    If TableType = ACTTableName.TBL_CONTACT Then
                        Me.EndDateTime = DBFieldEnd.GetValue(Me.HostApplication.ApplicationState.CurrentContact)
                    Else
                        Me.EndDateTime = Date.MinValue
                    End If
                    Exit Select
                Case ACTTableName.TBL_COMPANY
                    If TableType = ACTTableName.TBL_COMPANY Then
                        Me.EndDateTime = DBFieldEnd.GetValue(Me.HostApplication.ApplicationState.CurrentCompany)
                    Else
                        Me.EndDateTime = Date.MinValue
                    End If
                    Exit Select
                Case ACTTableName.TBL_GROUP
                    If TableType = ACTTableName.TBL_GROUP Then
                        Me.EndDateTime = DBFieldEnd.GetValue(Me.HostApplication.ApplicationState.CurrentGroup)
                    Else
                        Me.EndDateTime = Date.MinValue
                    End If
                    Exit Select
                Case ACTTableName.TBL_OPPORTUNITY
                    If TableType = ACTTableName.TBL_OPPORTUNITY Then
                        Me.EndDateTime = DBFieldEnd.GetValue(Me.HostApplication.ApplicationState.CurrentOpportunity)
                    Else
                        Me.EndDateTime = Date.MinValue
                    End If
                    Exit Select
                Case ACTTableName.TBL_CUSTOM
                    If DBFieldEnd IsNot Nothing Then
                        If Me.EntityBindingSource Is Nothing = False Then
                            Me.EndDateTime = DBFieldEnd.GetValue(Me.EntityBindingSource.Current)
                            Me.EndDateTime = DBFieldEnd.GetValue(Me.EntityBindingSource.Current)
                        Else
                            Me.EndDateTime = Date.MinValue
                            Me.EndDateTime = Date.MinValue
                        End If
                    End If
                Case ACTTableName.TBL_ACTIVITY

            End Select
            ' lblDuration now shows the loaded end time.
            UpdateDuration()
            Me.AddHandlers()
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:GetValue")
        End Try
    End Sub
    ''' <summary>
    ''' Before logoff only the editor handlers are removed; the Act application subscriptions remain
    ''' until a layout change or disposal.
    ''' </summary>
    Friend Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            Me.RemoveHandlers()

        Catch ex As Exception
            LogError.Write(ex, "BaseControl:ACTAppState_LayoutChanging")
        End Try
    End Sub
    ''' <summary>
    ''' Attaches the Act application events for the current TableType. Removing everything first
    ''' means repeated calls, such as one per EntityManager assignment, never stack duplicate
    ''' subscriptions. Design mode skips the whole method, and any error is logged.
    ''' </summary>
    Private Sub AddhandlersACT()
        If Me.DesignMode Then Exit Sub
        Me.RemoveHandlersACT()

        Try
            If Not Me.HostApplication Is Nothing Then
                AddHandler Me.HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff

                If TableType = ACTTableName.TBL_CONTACT Then
                    ' Both delegates fire on a contact change; RefreshListDetailsEventHandler
                    ' reloads both values, while RefreshDetailsEventHandler targets
                    ' Math_CurrentContactChanged, whose body is empty.
                    AddHandler Me.HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    AddHandler Me.HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
                    ' This hooks Updated on the contact object that is current right now, and a
                    ' later contact change moves the subscription to the new contact.
                    If Me.TableTypeParent = ACTTableName.TBL_COMPANY Then
                        HookCurrentContactUpdated()
                        AddHandler Me.HostApplication.CurrentContactChanged, AddressOf ACTAPP_CurrentContactChanged
                    End If
                End If
                If TableType = ACTTableName.TBL_COMPANY Then
                    AddHandler Me.HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                    AddHandler Me.HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler
                End If
                If TableType = ACTTableName.TBL_GROUP Then
                    AddHandler Me.HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                    AddHandler Me.HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler
                End If
                If TableType = ACTTableName.TBL_OPPORTUNITY Then
                    AddHandler Me.HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                    AddHandler Me.HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler
                End If
                ' The layout hook is attached for every TableType, so a layout change can detach
                ' both handler sets.
                AddHandler Me.HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
                ' Attached only if a binding source has already been set at this point.
                If Me.EntityBindingSource IsNot Nothing Then
                    AddHandler Me.EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "baseControl:Addhandlers:HostApplication")
        End Try
    End Sub
    ''' <summary>
    ''' Removes every subscription AddhandlersACT can make, whatever TableType is now, so a
    ''' TableType change between the two calls still leaves nothing attached. Removing a delegate
    ''' that was never attached has no effect.
    ''' </summary>
    Private Sub RemoveHandlersACT()
        Try
            If Not Me.HostApplication Is Nothing Then
                RemoveHandler Me.HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
                ' The Updated handler is removed from the contact it was added to.
                If _hookedContact IsNot Nothing Then
                    RemoveHandler _hookedContact.Updated, RefreshContacEventHandler
                    _hookedContact = Nothing
                End If
                RemoveHandler Me.HostApplication.CurrentContactChanged, AddressOf ACTAPP_CurrentContactChanged
                RemoveHandler Me.HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                RemoveHandler Me.HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
                RemoveHandler Me.HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                RemoveHandler Me.HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler
                RemoveHandler Me.HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                RemoveHandler Me.HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler
                RemoveHandler Me.HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                RemoveHandler Me.HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler
                RemoveHandler Me.HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
            End If
            ' The binding source handler is removed even when no application instance exists.
            If EntityBindingSource IsNot Nothing Then RemoveHandler EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
        Catch ex As Exception
            LogError.Write(ex, "baseControl:RemoveHandlers:HostApplication")
        End Try
    End Sub
    ''' <summary>
    ''' Moves the Updated subscription from the previously hooked contact to the application's
    ''' current contact. TryCast gives Nothing when there is no current contact or it is not a
    ''' MutableEntity, and then nothing is hooked.
    ''' </summary>
    Private Sub HookCurrentContactUpdated()
        If _hookedContact IsNot Nothing Then RemoveHandler _hookedContact.Updated, RefreshContacEventHandler
        _hookedContact = TryCast(Me.HostApplication.ApplicationState.CurrentContact, MutableEntity)
        If _hookedContact IsNot Nothing Then AddHandler _hookedContact.Updated, RefreshContacEventHandler
    End Sub
    ''' <summary>
    ''' Runs on each current-contact change and keeps the Updated subscription on whichever contact
    ''' is current; errors are logged.
    ''' </summary>
    Private Sub ACTAPP_CurrentContactChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            HookCurrentContactUpdated()
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:ACTAPP_CurrentContactChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Detaching the Act events on disposal stops the application from calling back into a disposed
    ''' control.
    ''' </summary>
    Private Sub usrDateTimeRange_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        Me.RemoveHandlersACT()
    End Sub
    ''' <summary>
    ''' On a layout change both the editor and the Act subscriptions are dropped; the cancel
    ''' arguments are not touched, so the layout change is never cancelled here.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As LayoutFileInfo, ByVal cea As CancelEventArgs)
        Try
            Me.RemoveHandlers()
            Me.RemoveHandlersACT()
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:ACTAppState_LayoutChanging")
        End Try
    End Sub
    ''' <summary>
    ''' Target of RefreshDetailsEventHandler; its body is empty, so that subscription does not
    ''' change any value.
    ''' </summary>
    Private Sub Math_CurrentContactChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Public entry point that writes StartDateTime to the start field. Its EventHandler signature
    ''' lets it be attached to an event; the editor change handlers in this class do not call it.
    ''' </summary>
    Public Sub StartTimeChanged(ByVal sender As Object, ByVal e As EventArgs)
        SetValueStart()
    End Sub
    ''' <summary>
    ''' Writes EndDateTime to the end field through SetValueEnd.
    ''' </summary>
    Public Sub EndTimeChanged(ByVal sender As Object, ByVal e As EventArgs)
        SetValueEnd()
    End Sub
    ''' <summary>
    ''' None is 0 and Top is 2; ShowLabel only stores the value.
    ''' </summary>
    Public Enum LabelPostions
        None
        Top = 2
    End Enum
    ''' <summary>
    ''' Stores the label position without changing the layout; defaults to Top.
    ''' </summary>
    Public Property ShowLabel As LabelPostions
        Get
            Return Me._LabelPostions
        End Get
        Set(ByVal Value As LabelPostions)
            Me._LabelPostions = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored only; this property changes nothing on screen by itself.
    ''' </summary>
    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the Use All Day Banner")>
    Public Property ShowUseBanner() As Boolean
        Get
            Return Me._ShowUseBanner
        End Get
        Set(ByVal Value As Boolean)
            Me._ShowUseBanner = Value
        End Set
    End Property
    ''' <summary>
    ''' Shows or hides the duration combo and its label at once.
    ''' </summary>
    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the duration field")>
    Public Property ShowDuration() As Boolean
        Get
            Return Me._ShowDuration
        End Get
        Set(ByVal Value As Boolean)
            Me._ShowDuration = Value
            cboDurationValue.Visible = Value
            lblDuration.Visible = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored only; the setter does not show or hide any editor.
    ''' </summary>
    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the end date and time fields")>
    Public Property ShowEndDate() As Boolean
        Get
            Return Me._ShowEndDate
        End Get
        Set(ByVal Value As Boolean)
            Me._ShowEndDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Working start value shared by the editor handlers, the timer, GetValueStart and
    ''' SetValueStart.
    ''' </summary>
    Private StartDateTime As DateTime
    ''' <summary>
    ''' Working end value, kept equal to StartDateTime plus the duration editor's minutes by the
    ''' editor handlers and the timer, or loaded from the end field by GetValueEnd.
    ''' </summary>
    Private EndDateTime As DateTime
    Private LastTimeSpan As TimeSpan = New TimeSpan()
    Private TotalTimeSpan As TimeSpan = New TimeSpan()
    Private RunningTotalSpan As TimeSpan = New TimeSpan()
    Private RunningTotalSpanRounded As TimeSpan = New TimeSpan()
    Public numRoundTime As Integer = 0
    ''' <summary>
    ''' Each record-refresh delegate is created once and held in a field, so RemoveHandler passes
    ''' the same instance AddHandler attached. Relaxed delegate conversion lets the parameterless
    ''' GetValuesBoth serve both the Updated and EventHandler signatures.
    ''' </summary>
    Private RefreshContacEventHandler As MutableEntity.UpdatedEventHandler = AddressOf Me.GetValuesBoth
    Private RefreshListDetailsEventHandler As EventHandler = AddressOf Me.GetValuesBoth
    Private RefreshDetailsEventHandler As EventHandler = AddressOf Me.Math_CurrentContactChanged
    ''' <summary>
    ''' Contact whose Updated event is currently subscribed, kept so the handler can later be
    ''' removed from that same object.
    ''' </summary>
    Private _hookedContact As MutableEntity
    Private _HostApplication As Act.UI.ActApplication
    Private _HostFramework As ActFramework
    Dim _EntityIDFieldDescriptor As CustomEntityFieldDescriptor = Nothing
    Dim _EntityNameFieldDescriptor As CustomEntityFieldDescriptor = Nothing
    Dim _entityName As String = String.Empty
    Private _entityDescriptor As CustomEntityDescriptor
    Dim _entityBindingSource As BindingSource
    Dim _entityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Dim _entityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Default returned by Fonts; it reaches the child editors only when the Fonts setter runs.
    ''' </summary>
    Private _fonts As Font = New Font("Microsoft Sans Serif", 9.5, FontStyle.Regular, GraphicsUnit.Point, 0)
    ''' <summary>
    ''' True until the wizard has been confirmed or RunWizard finishes.
    ''' </summary>
    Dim _runDesignerWizard As Boolean = True
    Dim _preferences As Preferences_Impact
    Private _isReadOnly As Boolean = False
    Dim _DBFieldStart As DBFieldDescriptor = Nothing
    Dim _DBFieldEnd As DBFieldDescriptor = Nothing
    Dim _DBFieldDuration As DBFieldDescriptor = Nothing
    Private _columnNameStart As String = String.Empty
    Private _columnNameEnd As String = String.Empty
    Private _columnNameDuration As String = String.Empty
    ''' <summary>
    ''' TBL_CUSTOM by default, so without further setup the field lookups go through EntityManager.
    ''' </summary>
    Private _tableType As ACTTableName = ACTTableName.TBL_CUSTOM
    Private _tableTypeParent As ACTTableName = ACTTableName.TBL_CONTACT 'for display formatting
    Public isBound As Boolean = True
    ''' <summary>
    ''' Date until DBFieldStart copies the resolved field's type.
    ''' </summary>
    Private _actFieldDataType As FieldDataType = FieldDataType.Date
    ''' <summary>
    ''' Public value reported by ACTFieldType; nothing in this class changes it.
    ''' </summary>
    Public defaultFieldDataType As FieldDataType = FieldDataType.DateTime
    Private _impactBorderStyle As Gallanex.Common.Classes.CustomControls.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
    ''' <summary>
    ''' An alpha of 100 out of 255 makes the border colour partly transparent.
    ''' </summary>
    Private _borderColor As Color = Color.FromArgb(100, 198, 217, 240)
    Private _ShowUseBanner As Boolean = True
    Private _ShowDuration As Boolean = True
    Private _ShowEndDate As Boolean = True
    Private _LabelPostions As LabelPostions = LabelPostions.Top
    ''' <summary>
    ''' InitializeComponent must run first because everything below uses the child editors. No
    ''' editor handlers are attached yet, so setting the editors here fires none of the change
    ''' handlers.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        Try
            ' NONE makes TableTypeActive fall back to TableType until a parent is set.
            TableTypeParent = ACTTableName.NONE

            ' Start is now and end is fifteen minutes later, while the duration editor shows 13
            ' minutes; the first edit recomputes the end from the editor, so a 09:00 start has end
            ' 09:15 here and 09:13 after an edit.
            StartDateTime = Now
            EndDateTime = Now.AddMinutes(15)
            dteStartDate.DateTime = StartDateTime
            dteStartTime.DateTime = StartDateTime
            TimeSpanEdit1.TimeSpan = New TimeSpan(0, 13, 0)

            ' The date mask uses the standard short-date pattern d, and the time mask uses the
            ' current culture's short-time pattern.
            dteStartDate.Properties.MaskSettings.Set("mask", "d")
            dteStartTime.Properties.MaskSettings.Set("mask", System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
            dteStartTime.Properties.UseMaskAsDisplayFormat = True
            dteStartTime.Properties.CalendarTimeProperties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
            ' The duration is entered as hours and minutes between zero and 24 hours, with days
            ' disabled.
            TimeSpanEdit1.Properties.Mask.EditMask = "hh:mm"
            TimeSpanEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
            TimeSpanEdit1.Properties.MinValue = New TimeSpan(0, 0, 0)
            TimeSpanEdit1.Properties.MaxValue = New TimeSpan(24, 0, 0)
            TimeSpanEdit1.Properties.AllowEditDays = False

            ' Buffered firing with a 1000 ms delay raises EditValueChanged once the value has
            ' stopped changing for that delay, rather than on every keystroke.
            dteStartDate.Properties.EditValueChangedDelay = 1000
            dteStartDate.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
            dteStartTime.Properties.EditValueChangedDelay = 1000
            dteStartTime.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered

            TimeSpanEdit1.Properties.EditValueChangedDelay = 1000
            TimeSpanEdit1.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered

            ' Shows the initial end time in lblDuration.
            UpdateDuration()
            Me.cboDurationValue.ValueMember = "Value"
            Me.cboDurationValue.DisplayMember = "Name"
            ' Each item pairs a minute count with a label from getDurationItem, from 0 minutes up
            ' to 43200 minutes, which is 30 days.
            cboDurationValue.Items.Add(getDurationItem(0))
            cboDurationValue.Items.Add(getDurationItem(5))
            cboDurationValue.Items.Add(getDurationItem(10))
            cboDurationValue.Items.Add(getDurationItem(15))
            cboDurationValue.Items.Add(getDurationItem(20))
            cboDurationValue.Items.Add(getDurationItem(30))
            cboDurationValue.Items.Add(getDurationItem(45))
            cboDurationValue.Items.Add(getDurationItem(60))
            cboDurationValue.Items.Add(getDurationItem(120))
            cboDurationValue.Items.Add(getDurationItem(180))
            cboDurationValue.Items.Add(getDurationItem(240))
            cboDurationValue.Items.Add(getDurationItem(1440))
            cboDurationValue.Items.Add(getDurationItem(2880))
            cboDurationValue.Items.Add(getDurationItem(4320))
            cboDurationValue.Items.Add(getDurationItem(5760))
            cboDurationValue.Items.Add(getDurationItem(7200))
            cboDurationValue.Items.Add(getDurationItem(8640))
            cboDurationValue.Items.Add(getDurationItem(10080))
            cboDurationValue.Items.Add(getDurationItem(11520))
            cboDurationValue.Items.Add(getDurationItem(12960))
            cboDurationValue.Items.Add(getDurationItem(14400))
            cboDurationValue.Items.Add(getDurationItem(15840))
            cboDurationValue.Items.Add(getDurationItem(17280))
            cboDurationValue.Items.Add(getDurationItem(18720))
            cboDurationValue.Items.Add(getDurationItem(21600))
            cboDurationValue.Items.Add(getDurationItem(43200))

            ' A transparent background lets the parent show through around the editors.
            Me.BackColor = Color.Transparent

        Catch ex As Exception
            LogError.Write(ex, "New usrDateTimePickerRange")
        End Try
    End Sub
    ''' <summary>
    ''' Removing first leaves one subscription per editor however many times this is called.
    ''' </summary>
    Public Sub AddHandlers()
        Me.RemoveHandlers()
        AddHandler dteStartDate.EditValueChanged, AddressOf dteStartDate_EditValueChanged
        AddHandler dteStartTime.EditValueChanged, AddressOf dteStartTime_EditValueChanged
        AddHandler TimeSpanEdit1.EditValueChanged, AddressOf TimeSpanEdit1_EditValueChanged
    End Sub
    ''' <summary>
    ''' Has no effect on an editor whose handler is already detached, so callers may call it at any
    ''' time before AddHandlers.
    ''' </summary>
    Public Sub RemoveHandlers()
        RemoveHandler dteStartDate.EditValueChanged, AddressOf dteStartDate_EditValueChanged
        RemoveHandler dteStartTime.EditValueChanged, AddressOf dteStartTime_EditValueChanged
        RemoveHandler TimeSpanEdit1.EditValueChanged, AddressOf TimeSpanEdit1_EditValueChanged
    End Sub
    ''' <summary>
    ''' Rounds up using the minute field only and keeps the seconds: 09:07 with 15 gives 7 Mod 15 =
    ''' 7, plus 8 minutes, so 09:15; 09:58 gives 13, plus 2, so 10:00; 09:30 is returned unchanged.
    ''' A minute argument of 0 makes the Mod throw DivideByZeroException.
    ''' </summary>
    Function RoundUpToNearestMinutes(ByVal dateTime As DateTime, ByVal minute As Integer) As DateTime
        Dim i As Integer = dateTime.Minute
        Dim nop As Object = i Mod minute
        If nop > 0 Then
            dateTime = dateTime.AddMinutes(minute - nop)
        End If
        Return dateTime
    End Function
    ''' <summary>
    ''' Starts or stops the counting timer. Stopping restores the earlier mask, a white background
    ''' and the Start image; starting switches to an hours, minutes and seconds mask and ticks every
    ''' 1000 ms. Errors are shown in a message box.
    ''' </summary>
    Private Sub ToggleTimer()
        Try
            If Timer1.Enabled = True Then

                Timer1.Stop()
                TimeSpanEdit1.Properties.Mask.EditMask = "hh:mm HM"
                TimeSpanEdit1.Properties.Mask.UseMaskAsDisplayFormat = True
                TimeSpanEdit1.BackColor = Color.White
                UiBtnPlay.ImageKey = "Start"
            Else
                TimeSpanEdit1.Properties.Mask.EditMask = "hh:mm:ss"
                TimeSpanEdit1.Properties.Mask.UseMaskAsDisplayFormat = False
                Timer1.Interval = 1000
                Timer1.Start()
                UiBtnPlay.ImageKey = "Stop"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick adds one second to the duration and moves the end with it: 00:13:00 is 780
    ''' seconds, CInt(781) gives 00:13:01. Exceptions are swallowed, so the next tick runs as usual.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            TimeSpanEdit1.TimeSpan = New TimeSpan(0, 0, CInt(TimeSpanEdit1.TimeSpan.TotalSeconds + 1))

            ' The date comes from the date editor and the time of day from the time editor. The end
            ' is that value plus the fractional minutes: 09:00 plus 00:13:30 gives 09:13:30.
            StartDateTime = dteStartDate.DateTime.Date + dteStartTime.DateTime.TimeOfDay
            EndDateTime = StartDateTime.AddMinutes(TimeSpanEdit1.TimeSpan.TotalMinutes)
            UpdateDuration()
            ' Alternating white and pale yellow on each tick makes the running duration blink;
            ' ToggleTimer sets it back to white on stop.
            If TimeSpanEdit1.BackColor = Color.White Then
                TimeSpanEdit1.BackColor = Color.FromArgb(255, 240, 190)
            Else
                TimeSpanEdit1.BackColor = Color.White
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The play button switches the timer on and off.
    ''' </summary>
    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles UiBtnPlay.Click
        ToggleTimer()
    End Sub
    ''' <summary>
    ''' Shows the end time, not the span, as a culture-specific short time; an end of 14:45 shows as
    ''' 2:45 PM under en-US. A failure is shown in a message box.
    ''' </summary>
    Private Sub UpdateDuration()
        Try
            Me.lblDuration.Text = EndDateTime.ToShortTimeString
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the date from the date editor with the hour and minute from the time editor,
    ''' dropping seconds, then adds the duration: time 09:05:40 and duration 00:30 give start 09:05
    ''' and end 09:35. Nothing is written to the record here.
    ''' </summary>
    Private Sub dteStartDate_EditValueChanged(sender As Object, e As EventArgs)
        StartDateTime = New DateTime(dteStartDate.DateTime.Year, dteStartDate.DateTime.Month, dteStartDate.DateTime.Day, dteStartTime.DateTime.Hour, dteStartTime.DateTime.Minute, 0)
        EndDateTime = StartDateTime.AddMinutes(TimeSpanEdit1.TimeSpan.TotalMinutes)
        UpdateDuration()
    End Sub

    ''' <summary>
    ''' Same recomputation when the time editor changes, so either editor yields the same start.
    ''' </summary>
    Private Sub dteStartTime_EditValueChanged(sender As Object, e As EventArgs)
        StartDateTime = New DateTime(dteStartDate.DateTime.Year, dteStartDate.DateTime.Month, dteStartDate.DateTime.Day, dteStartTime.DateTime.Hour, dteStartTime.DateTime.Minute, 0)
        EndDateTime = StartDateTime.AddMinutes(TimeSpanEdit1.TimeSpan.TotalMinutes)
        UpdateDuration()
    End Sub

    ''' <summary>
    ''' Spans under a minute count as zero, so 00:00:45 makes the end equal the start; longer spans
    ''' keep their fractional minutes, so 00:01:30 adds 1.5 minutes.
    ''' </summary>
    Private Sub TimeSpanEdit1_EditValueChanged(sender As Object, e As EventArgs)
        StartDateTime = New DateTime(dteStartDate.DateTime.Year, dteStartDate.DateTime.Month, dteStartDate.DateTime.Day, dteStartTime.DateTime.Hour, dteStartTime.DateTime.Minute, 0)
        If TimeSpanEdit1.TimeSpan.TotalMinutes < 1 Then
            EndDateTime = StartDateTime.AddMinutes(0)
        Else
            EndDateTime = StartDateTime.AddMinutes(TimeSpanEdit1.TimeSpan.TotalMinutes)
        End If
        UpdateDuration()
    End Sub
    ''' <summary>
    ''' Builds a combo item from a minute count by splitting the span into days, hours and minutes
    ''' and naming each non-zero part: 90 gives 1 hours 30 minutes, 1500 gives 1 days 1 hours with a
    ''' trailing space, and 0 gives 0 minutes. The return type is Object under Option Strict Off,
    ''' and the result is Nothing after a logged error.
    ''' </summary>
    Private Function getDurationItem(ByVal minutes As Integer)
        Try
            Dim durationValue As New TimeSpan(0, minutes, 0)
            Dim durationName As String = String.Empty
            If durationValue.Days > 0 Then
                durationName &= durationValue.Days.ToString & " days "
            End If
            If durationValue.Hours > 0 Then
                durationName &= durationValue.Hours.ToString & " hours "
            End If
            If durationValue.Minutes > 0 Then
                durationName &= durationValue.Minutes.ToString & " minutes"
            End If
            If durationName = String.Empty Then durationName = "0 minutes"
            Return New Objects.ObjectNamed(minutes, durationName)
        Catch ex As Exception
            LogError.Write(ex, "getDurationItem")
        End Try
        Return Nothing
    End Function
End Class
