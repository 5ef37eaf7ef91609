' Shows one field of an Act record as a DevExpress checked list whose items come from the field's
' picklist, and writes the ticked items back to that field as a single comma-joined string.
' Fieldname, TableType and TableTypeParent choose the table through TableTypeActive, and the
' DBFieldDescriptor getter uses that table to resolve and cache the field descriptor; the first
' successful resolution also sets isReadOnly and fills the list. RefreshUI reads the stored value
' from the current record, binding-source row, activity or related records (GetValueParent), and
' RefreshText ticks the matching items. A tick raises ItemCheck, which SetValue turns into a
' write. Addhandlers and RemoveHandlers bracket every refresh so that ticks made by RefreshText
' are not written back, and Paint draws the border that ImpactBorderStyle selects.
Imports Act.Framework
Imports Act.Framework.Utilities
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.PickLists
Imports Act.Framework.Activities
Imports Act.Framework.Database.FieldDescriptor
Imports Act.Framework.FieldAttribute
Imports Act.Shared.ComponentModel
Imports Act.UI
Imports Act.UI.LayoutDesigner
Imports Gallanex.Common.Utilities

Imports Act.Shared
Imports Act.Shared.Collections
Imports System.Reflection
Imports DevExpress.XtraEditors.Controls
Namespace CustomControls
Partial Public Class BaseControlMultiSelect
    Inherits System.Windows.Forms.UserControl
    Dim imgNotEnabled As System.Drawing.Bitmap = Nothing
    Dim imgNotVisible As System.Drawing.Bitmap = Nothing
    Dim _isEnabled As Boolean = True
    Dim _isVisible As Boolean = True
    ''' <summary>
    ''' Backing value for Fonts, starting as 10-point Tahoma; the Fonts setter pushes it onto both
    ''' the inner list and the control.
    ''' </summary>
    Dim _fonts As Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
#Region "ACT Compliant Properties"

    <System.ComponentModel.Category("Custom"), _
      System.ComponentModel.Description("Set the default font of the memo control"), _
      System.ComponentModel.Browsable(True)> _
    Public Property FontDefault() As Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

    <System.ComponentModel.Category("Appearance")>
    Public Property Fonts() As Font
        Get
            Return _fonts
        End Get
        Set(ByVal value As Font)
            'Ensure the control responds to the font change
            _fonts = value
            ' The inner list draws its own rows with its own font, so the new font is set on
            ' CheckedListBox1 as well as on the control itself.
            CheckedListBox1.Font = value
            Me.Font = _fonts
            ' In the designer the list is invalidated explicitly so that the layout shows the new
            ' font straight away.
            If Me.DesignMode Then
                CheckedListBox1.Invalidate()
            End If
            Me.Invalidate()
        End Set
    End Property


    ''' <summary>
    ''' Stored flag only; the setter does not touch the control's Enabled property.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return Me._isEnabled
        End Get
        Set(ByVal Value As Boolean)
            Me._isEnabled = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored flag only; the setter does not touch the control's Visible property.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return Me._isVisible
        End Get
        Set(ByVal Value As Boolean)
            Me._isVisible = Value
        End Set
    End Property

    <System.ComponentModel.Category("Custom"), _
     System.ComponentModel.Description("Border Style of the entire memo control."), _
     System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(System.Windows.Forms.BorderStyle.FixedSingle)> _
    Public Overloads Property Border() As BorderStyle
        Get
            Return Me.BorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            Me.BorderStyle = value
        End Set
    End Property
#End Region

#Region " Private Fields "

    ''' <summary>
    ''' Filled either from ActApplication.Instance by the parameterless constructor or from the
    ''' arguments of the longer constructor. Descriptor lookups, current-record reads and event
    ''' subscriptions go through these two.
    ''' </summary>
    Private Property HostFramework() As ActFramework
    Private Property HostApplication() As ActApplication
    Private HostApplicationType As GallanexEnumorators.HostApplicationType

    Private ApplicationMode As GallanexEnumorators.ApplicationMode
    Private PreferencesImpact As Preferences_Impact
    Private PreferencesComponent As Preferences_Component
    Private UniquePreferenceFolder As String


#End Region

#Region "App Properties"
    Private _Fieldname As String = ""
    ''' <summary>
    ''' Set by the longer constructor, but field resolution reads TableType and TableTypeParent, not
    ''' this property.
    ''' </summary>
    Public Property Tablename() As ACTData.ACTTableName
    ''' <summary>
    ''' At run time a new name only matters before DBFieldDescriptor first resolves, because the
    ''' descriptor is cached afterwards. In the designer a non-empty name is also written on the
    ''' design label through RefreshDesignUI.
    ''' </summary>
    Public Property Fieldname() As String
        Set(ByVal value As String)
            _Fieldname = value
            If value <> "" Then
                If Me.DesignMode Then RefreshDesignUI()
            End If
        End Set
        Get
            Return _Fieldname
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Design-time marker: reuses or creates lblActField, writes the field name on it in
    ''' 10.75-point Tahoma on white at (5, 5), and brings it in front of the list so the bound field
    ''' can be read on the layout. Any exception is swallowed.
    ''' </summary>
    Private Sub RefreshDesignUI()
        Try
            If lblActField Is Nothing Then lblActField = New Label()
            lblActField.Text = Fieldname
            lblActField.BackColor = System.Drawing.Color.White
            lblActField.Font = New System.Drawing.Font("Tahoma", 10.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            Me.Controls.Add(lblActField)
            lblActField.Top = 5
            lblActField.Left = 5
            lblActField.BringToFront()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs the parameterless constructor first, so InitializeComponent and the
    ''' ActApplication.Instance lookup happen before the given application and framework replace
    ''' those values; the table and field name are then stored for later lazy resolution.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal HostTableName As ACTData.ACTTableName, ByVal HostFieldname As String)
        MyClass.New()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ApplicationMode = ApplicationMode
        PreferencesImpact = PreferencesImpact
        UniquePreferenceFolder = UniquePreferenceFolder

        Tablename = HostTableName
        Fieldname = HostFieldname
        HostApplicationType = HostApplicationType
    End Sub

    ''' <summary>
    ''' Builds the child controls, sets the width to 300 and a single border, then takes the running
    ''' Act application and its framework when ActApplication.Instance is set. Any exception from
    ''' that lookup is ignored.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Width = 300
        BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Try
            If (ActApplication.Instance IsNot Nothing) Then
                HostApplication = ActApplication.Instance
                HostFramework = ActApplication.Instance.ActFramework

            End If
        Catch ex As Exception

        End Try

    End Sub
#Region "Designer Wizard"

    ''' <summary>
    ''' Run the wizard at design time only
    ''' </summary>
    ''' <value>Default True</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property RunDesignerWizard() As Boolean
        Get
            Return _runDesignerWizard
        End Get
        Set(ByVal value As Boolean)
            _runDesignerWizard = value
        End Set
    End Property
    ''' <summary>
    ''' Starts True; RunWizard and LoadPreferences clear it after the dialog has run.
    ''' </summary>
    Private _runDesignerWizard As Boolean = True
    ''' <summary>
    ''' Opens the field wizard from the designer only. RunDesignerWizard reads True while the dialog
    ''' is up and False afterwards, and errors are logged rather than raised.
    ''' </summary>
    Public Sub RunWizard()
        Try
            If Me.DesignMode Then
                RunDesignerWizard = True
                LoadPreferences()
                RunDesignerWizard = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "RunWizard:LoadPreferences")
        End Try
    End Sub
#End Region

#Region "Multi Selct"
    ''' <summary>
    ''' When False, LoadPreferences returns without showing the wizard and Addhandlers leaves
    ''' ItemCheck unhooked, so ticks in the list are never written to any record.
    ''' </summary>
    Public isBound As Boolean = True
#End Region

#Region "ACT Data Properites"
    ''' <summary>
    ''' TableType is the table the control belongs to; TableTypeParent, when it names a contact,
    ''' company, group or opportunity table or list, overrides it in TableTypeActive.
    ''' </summary>
    Private _tableType As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT
    Private _tableTypeParent As ACTData.ACTTableName = ACTData.ACTTableName.NONE
    Private _tableTypeActive As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT

    Private _entityName As String = String.Empty
    Private _entityBindingSource As System.Windows.Forms.BindingSource
    Private _entityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _activity As Act.Framework.Activities.Activity
    Private _activityTemplate As Act.Framework.Activities.ActivityTemplate
    ''' <summary>
    ''' Starts at data type value 1. SetFieldAttributes branches on this field, and with that value
    ''' the picklist branch runs.
    ''' </summary>
    Private _actFieldDataType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)

#Region "Entity and Fields"
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            ' Resolved lazily from HostFramework and EntityName on first read and then kept, so a
            ' later EntityName change does not replace a manager already fetched. GetValueParent
            ' takes its contact-only path when this returns Nothing.
            If _entityManager Is Nothing Then
                _entityManager = CustomSubEntity.GetEntityManager(HostFramework, EntityName)
            End If
            Return _entityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' Assigning a manager refreshes the ticks from the current record at once.
            _entityManager = value
            RefreshUI()
        End Set
    End Property

    Dim _DBFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor = Nothing
    ''' <summary>
    ''' Returns only what is already cached and never triggers a lookup, unlike FieldDescriptor,
    ''' which goes through the lazy DBFieldDescriptor getter.
    ''' </summary>
    Public ReadOnly Property getDBFieldDescriptor() As Act.Framework.ComponentModel.DBFieldDescriptor
        Get
            Return _DBFieldDescriptor
        End Get
    End Property

    Public ReadOnly Property FieldDescriptor() As Act.Framework.ComponentModel.DBFieldDescriptor
        Get
            Return DBFieldDescriptor
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Category("ACT!")> _
    Private Property DBFieldDescriptor() As Act.Framework.ComponentModel.DBFieldDescriptor
        Get
            ' Resolution runs only while nothing is cached and both Fieldname and TableType are
            ' set. After a success the descriptor is kept, so later changes to Fieldname or the
            ' table types have no effect until the setter replaces it. Tables without a lookup
            ' (notes, history, attachments, products, associations) leave it Nothing, so the
            ' attempt repeats on every read.
            If _DBFieldDescriptor Is Nothing _
                And Fieldname <> String.Empty And TableType <> ACTData.ACTTableName.NONE Then

                ' The switch is on TableTypeActive, not TableType: with TableType TBL_CONTACT and
                ' TableTypeParent TBL_COMPANY the field is looked up among company fields. The
                ' list and table forms of the same entity use the same lookup.
                Select Case TableTypeActive
                    Case ACTData.ACTTableName.LST_CONTACT
                        _DBFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.LST_COMPANY
                        _DBFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.LST_GROUP
                        _DBFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.LST_OPPORTUNITY
                        _DBFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Fieldname)
                    Case ACTData.ACTTableName.TBL_CONTACT
                        _DBFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.TBL_COMPANY
                        _DBFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.TBL_GROUP
                        _DBFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        _DBFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Fieldname)
                    Case ACTData.ACTTableName.TBL_CUSTOM
                        ' Custom sub-entity fields are found through EntityManager, which in turn
                        ' depends on EntityName and HostFramework.
                        _DBFieldDescriptor = CustomSubEntity.GetDBFieldDescriptorByANYString(Fieldname, EntityManager)
                    Case ACTData.ACTTableName.TBL_ACTIVITY
                        _DBFieldDescriptor = Activities.GetActivityMutableFieldDescriptor(Fieldname, HostFramework)
                    Case ACTData.ACTTableName.TBL_NOTE
                    Case ACTData.ACTTableName.TBL_HISTORY
                    Case ACTData.ACTTableName.TBL_ATTACHMENT
                    Case ACTData.ACTTableName.TBL_PRODUCTS
                    Case ACTData.ACTTableName.TBL_ASSOCIATIONS
                End Select

                ' A newly found descriptor sets isReadOnly, which makes the painted background
                ' WhiteSmoke, and fills the list from the picklist. This runs only on the read
                ' that resolves the descriptor, so the items are not appended a second time.
                If _DBFieldDescriptor IsNot Nothing Then
                    isReadOnly = _DBFieldDescriptor.IsReadOnly
                    SetFieldAttributes()
                End If
            End If
            Return _DBFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.ComponentModel.DBFieldDescriptor)
            _DBFieldDescriptor = value
        End Set
    End Property
    Dim _actCustomFieldDescriptor As CustomEntityFieldDescriptor = Nothing

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Category("ACT!")> _
    Private Property actCustomFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _actCustomFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _actCustomFieldDescriptor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property DBAttributeCollection() As Act.Framework.Database.FieldDescriptor.FieldDescriptorAttributeCollection
        Get
            ' Finds the framework field whose display name matches the resolved descriptor and
            ' returns its attribute collection. The result is Nothing when no descriptor resolves,
            ' no field matches, the table has no case, or any lookup throws.
            If DBFieldDescriptor Is Nothing Then Return Nothing
            Dim attributes As Act.Framework.Database.FieldDescriptor.FieldDescriptorAttributeCollection = Nothing
            Try
                ' The record-type numbers passed to GetFields follow the case labels: 0 for both
                ' contact forms, 1 for company, 2 for group and 3 for opportunity.
                Select Case TableTypeActive
                    Case ACTData.ACTTableName.LST_CONTACT
                        If HostFramework.Fields.GetFields(CType(0, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) IsNot Nothing Then
                            attributes = HostFramework.Fields.GetFields(CType(0, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes
                        End If
                    Case ACTData.ACTTableName.LST_COMPANY
                        If HostFramework.Fields.GetFields(CType(1, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) IsNot Nothing Then
                            attributes = HostFramework.Fields.GetFields(CType(1, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes
                        End If
                    Case ACTData.ACTTableName.LST_GROUP
                        If HostFramework.Fields.GetFields(CType(2, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) IsNot Nothing Then
                            attributes = HostFramework.Fields.GetFields(CType(2, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes
                        End If
                    Case ACTData.ACTTableName.LST_OPPORTUNITY
                        If HostFramework.Fields.GetFields(CType(3, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) IsNot Nothing Then
                            attributes = HostFramework.Fields.GetFields(CType(3, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes
                        End If
                    Case ACTData.ACTTableName.TBL_CONTACT
                        If HostFramework.Fields.GetFields(CType(0, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) IsNot Nothing Then
                            attributes = HostFramework.Fields.GetFields(CType(0, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes
                        End If
                    Case ACTData.ACTTableName.TBL_COMPANY
                        If HostFramework.Fields.GetFields(CType(1, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) IsNot Nothing Then
                            attributes = HostFramework.Fields.GetFields(CType(1, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes
                        End If
                    Case ACTData.ACTTableName.TBL_GROUP
                        If HostFramework.Fields.GetFields(CType(2, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) IsNot Nothing Then
                            attributes = HostFramework.Fields.GetFields(CType(2, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes
                        End If
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        If HostFramework.Fields.GetFields(CType(3, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName) IsNot Nothing Then
                            attributes = HostFramework.Fields.GetFields(CType(3, Act.Framework.RecordType))(DBFieldDescriptor.DisplayName).Attributes
                        End If
                    Case ACTData.ACTTableName.TBL_CUSTOM
                        ' For custom tables the framework field comes from EntityDescriptor, which
                        ' has to be set beforehand.
                        If CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, DBFieldDescriptor) IsNot Nothing Then
                            attributes = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, DBFieldDescriptor).Attributes
                        End If
                    Case ACTData.ACTTableName.TBL_ACTIVITY
                    Case ACTData.ACTTableName.TBL_NOTE
                    Case ACTData.ACTTableName.TBL_HISTORY
                    Case ACTData.ACTTableName.TBL_ATTACHMENT
                    Case ACTData.ACTTableName.TBL_PRODUCTS
                    Case ACTData.ACTTableName.TBL_ASSOCIATIONS
                End Select

            Catch ex As Exception
            End Try
            Return attributes
        End Get
    End Property

    <System.ComponentModel.Category("Act Data")> _
    Public Property TableType() As ACTData.ACTTableName
        Get
            Return _tableType
        End Get
        Set(ByVal value As ACTData.ACTTableName)
            _tableType = value
        End Set
    End Property

    <System.ComponentModel.Category("Act Data")> _
    Public Property TableTypeParent() As ACTData.ACTTableName
        Get
            Return _tableTypeParent
        End Get
        Set(ByVal Value As ACTData.ACTTableName)
            _tableTypeParent = Value
        End Set
    End Property
    <System.ComponentModel.Category("Act Data")> _
    Public ReadOnly Property TableTypeActive() As ACTData.ACTTableName
        Get
            ' Starts from TableType and lets TableTypeParent win when it names a contact, company,
            ' group or opportunity table or list. A parent of NONE, TBL_ACTIVITY or any other
            ' value keeps TableType. Example: TableType TBL_CONTACT with parent LST_GROUP gives
            ' LST_GROUP. It is computed on every call, so a change moves later reads and writes,
            ' though an already cached DBFieldDescriptor stays.
            Dim newTable As ACTData.ACTTableName = TableType
            Select Case TableTypeParent
                Case ACTData.ACTTableName.TBL_CONTACT
                    newTable = ACTData.ACTTableName.TBL_CONTACT
                Case ACTData.ACTTableName.TBL_COMPANY
                    newTable = ACTData.ACTTableName.TBL_COMPANY
                Case ACTData.ACTTableName.TBL_GROUP
                    newTable = ACTData.ACTTableName.TBL_GROUP
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    newTable = ACTData.ACTTableName.TBL_OPPORTUNITY
                Case ACTData.ACTTableName.LST_CONTACT
                    newTable = ACTData.ACTTableName.LST_CONTACT
                Case ACTData.ACTTableName.LST_COMPANY
                    newTable = ACTData.ACTTableName.LST_COMPANY
                Case ACTData.ACTTableName.LST_GROUP
                    newTable = ACTData.ACTTableName.LST_GROUP
                Case ACTData.ACTTableName.LST_OPPORTUNITY
                    newTable = ACTData.ACTTableName.LST_OPPORTUNITY
                Case ACTData.ACTTableName.TBL_ACTIVITY
            End Select
            Return newTable
        End Get
    End Property

    Public ReadOnly Property ACTTable() As String
        Get
            ' Named from TableTypeParent only, and only for the four TBL_ parents; no parent, or a
            ' LST_ parent, gives an empty string even when TableType is set.
            Select Case TableTypeParent
                Case ACTData.ACTTableName.TBL_CONTACT
                    Return "Contact"
                Case ACTData.ACTTableName.TBL_COMPANY
                    Return "Company"
                Case ACTData.ACTTableName.TBL_GROUP
                    Return "Group"
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    Return "Opportunity"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Public value 1, held apart from the private _actFieldDataType that SetFieldAttributes reads.
    ''' </summary>
    Public defaultFieldDataType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)
    Public ReadOnly Property DBFieldDataType() As String
        Get
            ' The enum name of ActFieldDataType as text.
            Return ActFieldDataType.ToString
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Private Property ActFieldDataType() As Act.Framework.Database.FieldDataType
        Get
            Return _actFieldDataType
        End Get
        Set(ByVal Value As Act.Framework.Database.FieldDataType)
            _actFieldDataType = Value
        End Set
    End Property

    Public Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            If value = String.Empty Then
                Dim msg As String = ""
            End If
            _entityName = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _entityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' Assigning a source refreshes at once. The handler cycle inside RefreshUI then hooks
            ' CurrentItemChanged on this source, so moving to another row refreshes the ticks.
            _entityBindingSource = value
            RefreshUI()
        End Set
    End Property

    ''' <summary>
    ''' Looked up by the alias ParentEntityID once an entity manager exists, then kept;
    ''' GetValueParent reads it with the ParentEntityName field below for custom parents.
    ''' </summary>
    Private Property EntityIDFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            If EntityManager IsNot Nothing Then
                If _EntityIDFieldDescriptor Is Nothing Then
                    _EntityIDFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                End If
            End If
            Return _EntityIDFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _EntityIDFieldDescriptor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Private Property EntityNameFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            If EntityManager IsNot Nothing Then
                If _EntityNameFieldDescriptor Is Nothing Then
                    _EntityNameFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                End If
            End If
            Return _EntityNameFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _EntityNameFieldDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' For TBL_ACTIVITY, both RefreshUI and SetValue use ActivityTemplate in preference to Activity
    ''' when both are set.
    ''' </summary>
    Public Property Activity() As Activity
        Get
            Return _activity
        End Get
        Set(ByVal value As Activity)
            _activity = value
        End Set
    End Property
    Public Property ActivityTemplate() As ActivityTemplate
        Get
            Return _activityTemplate
        End Get
        Set(ByVal value As ActivityTemplate)
            _activityTemplate = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property EntityDisplayName As String
        Get
            If EntityDescriptor IsNot Nothing Then
                Return EntityDescriptor.DisplayName
            End If
            Return String.Empty
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Counts of related records from the last GetValueParent read for each entity kind; set to 0
    ''' when the related list comes back Nothing.
    ''' </summary>
    Private EntityCountContact As Integer = 0
    Private EntityCountCompany As Integer = 0
    Private EntityCountGroups As Integer = 0
    Private EntityCountOpportunity As Integer = 0

#Region "Custom ACT Formating Properties"
    Private _layoutFieldText As String = ""
    Private _layoutLabelText As String = ""
    ''' <summary>
    ''' Default Fixed3D, kept in a BorderStyle-typed field and exposed through ImpactBorderStyle by
    ''' numeric casts.
    ''' </summary>
    Private _impactBorderStyle As System.Windows.Forms.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Private _fontFocusColor As Color = Color.Black
    Private _backGroundColor As Color = Color.White
    Private _borderSize As Integer = 1
    Private _cornerDiameter As Integer = 4
    Private _borderColor As Color = Color.FromArgb(141, 179, 226)
    Private _fontUnFocus As Color = Color.Black
    ''' <summary>
    ''' When True, Paint darkens the border of a focused or hovered control and the text of an idle
    ''' one by FocusColorVar.
    ''' </summary>
    Private _softenUnFocus As Boolean = True
    ''' <summary>
    ''' Set by the focus and hover handlers below; Paint reads both to pick border and text colours.
    ''' </summary>
    Private isFocused As Boolean = False
    Private isHover As Boolean = False

    Public Property LayoutFieldText() As String
        Get
            Return _layoutFieldText
        End Get
        Set(ByVal value As String)
            _layoutFieldText = value
            Me.Invalidate()
        End Set
    End Property
    Public Property LayoutLabelText() As String
        Get
            Return _layoutLabelText
        End Get
        Set(ByVal value As String)
            _layoutLabelText = value
            Me.Invalidate()
        End Set
    End Property
    <System.ComponentModel.Category("Color")> _
    Public Property BackGroundColor() As Color
        Get
            ' Once a descriptor resolves, a read-only field reports WhiteSmoke whatever colour is
            ' stored. Reading this property can itself trigger descriptor resolution and so fill
            ' the list.
            If DBFieldDescriptor IsNot Nothing Then
                If isReadOnly Then Return Color.WhiteSmoke Else Return _backGroundColor
            Else
                Return _backGroundColor
            End If
        End Get
        Set(ByVal value As Color)
            ' Transparent is stored as given, but the control's own BackColor is set to White
            ' instead.
            _backGroundColor = value
            Me.BackColor = value
            If value = Color.Transparent Then Me.BackColor = Color.White Else Me.BackColor = value
            Me.Invalidate()
        End Set
    End Property


    <System.ComponentModel.Category("Color")> _
    Public Property FontColor() As Color
        Get
            If Me.DesignMode Then Return _fontUnFocus
            ' The stored colour is returned outside the designer; in the designer the unfocused
            ' colour is used.
            Return _fontFocusColor
        End Get
        Set(ByVal value As Color)
            ' Transparent is kept in the field while ForeColor is set to Black.
            _fontFocusColor = value
            If value = Color.Transparent Then value = Color.Black
            Me.ForeColor = value
            Me.Invalidate()
        End Set
    End Property


    <System.ComponentModel.Category("Color")> _
    Public Property BorderColor() As Color
        Get
            ' A disabled control reports LightGray whatever colour is stored, and Paint draws the
            ' border with this reported colour.
            If Me.Enabled = False Then
                Return Color.LightGray
            Else
                Return _borderColor
            End If
        End Get
        Set(ByVal value As Color)
            _borderColor = value
            Me.Invalidate()
        End Set
    End Property
    <System.ComponentModel.Category("Appearance")> _
    Public Property BorderSize() As Integer
        Get
            Return _borderSize
        End Get
        Set(ByVal value As Integer)
            _borderSize = value
            Me.Invalidate()
        End Set
    End Property
    <System.ComponentModel.Category("Appearance")> _
    Public Property CornerDiameter() As Integer
        Get
            Return _cornerDiameter
        End Get
        Set(ByVal value As Integer)
            _cornerDiameter = value
            Me.Invalidate()
        End Set
    End Property
    <System.ComponentModel.Category("Appearance")> _
    Public Property LabelWidth() As Integer
        Get
            Return _labelWidth
        End Get
        Set(ByVal value As Integer)
            _labelWidth = value
            Me.Invalidate()
        End Set
    End Property
    <System.ComponentModel.Category("Appearance")> _
    Public Property SelectedColor() As Color
        Get
            Return _selectedColor
        End Get
        Set(ByVal Value As Color)
            _selectedColor = Value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")> _
    Public Property CheckStyle() As String
        Get
            If CheckedListBox1.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles) Then
                Return "Radio"
            Else
                Return "Standard"
            End If
            'CheckBoxes or RadioButton
        End Get
        Set(ByVal Value As String)
            ' Only the exact string Radio stores -1; any other string, empty included, stores -2.
            If Value = "Radio" Then
                CheckedListBox1.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
            Else
                CheckedListBox1.CheckStyle = CType(-2, DevExpress.XtraEditors.Controls.CheckStyles)
            End If
            Me.Invalidate()
        End Set
    End Property
    <System.ComponentModel.Category("Appearance")> _
    Public Property MultiColumns() As Boolean
        Get
            Return _multiColumns
        End Get
        Set(ByVal Value As Boolean)
            ' Mirrors the flag onto CheckedListBox1.MultiColumn; LoadPreferences hands it to the
            ' wizard and copies the answer back.
            _multiColumns = Value
            CheckedListBox1.MultiColumn = Value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Category("ACT!")> _
    Public Property isReadOnly() As Boolean
        Get
            Return _isReadOnly
        End Get
        Set(ByVal Value As Boolean)
            ' Set from the descriptor when it first resolves; BackGroundColor reads it to choose
            ' the painted background.
            _isReadOnly = Value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")> _
    Public Property ImpactBorderStyle() As ImpactBorderStyle
        Get
            ' The value round-trips through the BorderStyle field by number, so the default
            ' Fixed3D shows up as whichever ImpactBorderStyle member has the same number.
            Return CType(_impactBorderStyle, ImpactBorderStyle)
        End Get
        Set(ByVal Value As ImpactBorderStyle)
            _impactBorderStyle = CType(Value, System.Windows.Forms.BorderStyle)
            Me.Invalidate()
        End Set
    End Property

#End Region


#Region "Multi Select Properties"
    ''' <summary>
    ''' Written to Fieldname when the designer wizard is cancelled with no field chosen. Fieldname
    ''' then stops being empty, so Paint does not reopen the wizard on every repaint.
    ''' </summary>
    Private unSelectedFieldName As String = "__"
    Private _labelWidth As Integer = 90
    Private _multiColumns As Boolean = False
    ''' <summary>
    ''' Background for ticked rows, applied in the DrawItem handler.
    ''' </summary>
    Private _selectedColor As Color = Color.FromArgb(CInt((CType(255, Byte))), CInt((CType(224, Byte))), CInt((CType(192, Byte))))
    Private _isReadOnly As Boolean = False
#End Region

#Region "Component Preferences"

    ''' <summary>
    ''' Opens the field wizard seeded with the active table, entity, field name, columns, colour and
    ''' check style, and copies the choices back on OK. Returns True after the dialog or when
    ''' isBound is False; after a logged exception Exit Function leaves the default result False.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
        Try
            If isBound = False Then Return True
            Dim ofrm As New wzdSelectMultiSelectField(HostFramework, TableTypeActive, EntityName, _
                                                 Fieldname, MultiColumns, SelectedColor, CheckStyle)

            Dim result As DialogResult = ofrm.ShowDialog(Me)
            If result = System.Windows.Forms.DialogResult.OK Then
                ' In the designer the Fieldname setter already redraws the design label, and
                ' RefreshDesignUI runs again below; Text also takes the new field name.
                Fieldname = ofrm.GetFieldName
                SelectedColor = ofrm.GetSelectedColor
                CheckStyle = ofrm.GetCheckStyle
                MultiColumns = ofrm.GetMultiColumns
                Text = Fieldname
            Else
                ' A cancel keeps any existing field; only an empty name gets the placeholder, and
                ' the control turns LightGray to mark it as unbound.
                If Fieldname = String.Empty Then Fieldname = unSelectedFieldName : Me.BackColor = Color.LightGray
            End If

            RefreshDesignUI()
            RunDesignerWizard = False
            Return True
        Catch ex As Exception
            LogError.Write(ex, "CompanyTextBox:LoadPreferences")
            Exit Function
        End Try
        Return False


    End Function
    ''' <summary>
    ''' Fills the list from the field's picklist for data type values 1, 2, 3, 4 and 17; every other
    ''' listed value leaves the list as it is. Items are appended without clearing, so the single
    ''' call made when DBFieldDescriptor first resolves is what keeps duplicates out. Skipped in the
    ''' designer; errors are logged.
    ''' </summary>
    Private Sub SetFieldAttributes()
        Try
            If Me.DesignMode Then Exit Sub
            Select Case ActFieldDataType
                Case CType(13, Act.Framework.Database.FieldDataType)
                Case CType(15, Act.Framework.Database.FieldDataType)
                Case CType(1, Act.Framework.Database.FieldDataType), CType(2, Act.Framework.Database.FieldDataType), CType(3, Act.Framework.Database.FieldDataType), CType(4, Act.Framework.Database.FieldDataType), CType(17, Act.Framework.Database.FieldDataType)

                    Dim pl As Act.Framework.PickLists.PickList
                    ' The picklist is looked up by the descriptor in the framework's picklist
                    ' collection, and a field without one adds nothing. Each item goes in as its
                    ' ToString text, which RefreshText later matches against the stored value.
                    pl = HostFramework.PickLists.GetPickLists()(_DBFieldDescriptor)
                    If pl IsNot Nothing Then
                        For Each plItem As Act.Framework.PickLists.PickListItem In pl.Items
                            CheckedListBox1.Items.Add(plItem.ToString)
                        Next
                    End If
                Case CType(8, Act.Framework.Database.FieldDataType)
                Case CType(10, Act.Framework.Database.FieldDataType)
                Case CType(12, Act.Framework.Database.FieldDataType)
                Case CType(9, Act.Framework.Database.FieldDataType)
                Case CType(16, Act.Framework.Database.FieldDataType)
                Case CType(5, Act.Framework.Database.FieldDataType)
                Case CType(7, Act.Framework.Database.FieldDataType)
                Case CType(14, Act.Framework.Database.FieldDataType)
                Case CType(11, Act.Framework.Database.FieldDataType)
                Case CType(102, Act.Framework.Database.FieldDataType)
                Case CType(6, Act.Framework.Database.FieldDataType)

            End Select
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:SetFieldAttributes")
        End Try
    End Sub
    ''' <summary>
    ''' Wires or unwires the control by visibility: in the designer handlers always come off, a
    ''' visible control is hooked and refreshed, and a hidden one is unhooked so that record changes
    ''' no longer refresh it.
    ''' </summary>
    Private Sub UpdateUI()
        If Me.DesignMode Then RemoveHandlers() : Exit Sub
        If Me.Visible Then Addhandlers() : RefreshUI() Else RemoveHandlers()
    End Sub
    ''' <summary>
    ''' Reads the field's current value from the record that matches TableTypeActive and hands it to
    ''' RefreshText. Handlers come off first because RefreshText changes check states, which would
    ''' raise ItemCheck and write the value straight back through SetValue. They go back on at the
    ''' end, on the early exit and after a logged exception.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            RemoveHandlers()
            ' With no descriptor nothing is read and the existing ticks stay as they are.
            If DBFieldDescriptor Is Nothing Then Addhandlers() : Exit Sub

            Select Case TableTypeActive
                Case ACTData.ACTTableName.LST_CONTACT
                    If EntityBindingSource IsNot Nothing Then
                        ' List forms read from the binding source's current row; with no binding
                        ' source, Nothing is passed, which unticks everything.
                        RefreshText(DBFieldDescriptor.GetValue(EntityBindingSource.Current))
                    Else
                        RefreshText(Nothing)
                    End If
                Case ACTData.ACTTableName.LST_COMPANY
                    If EntityBindingSource IsNot Nothing Then
                        RefreshText(DBFieldDescriptor.GetValue(EntityBindingSource.Current))
                    Else
                        RefreshText(Nothing)
                    End If
                ' For contact, company, group and opportunity tables the value comes from the
                ' host's current record when TableType is that same table. Otherwise the field
                ' belongs to a related parent, GetValueParent builds the text, and the cursor
                ' becomes a hand. Example: TableType TBL_CONTACT with parent TBL_COMPANY goes
                ' through GetValueParent.
                Case ACTData.ACTTableName.TBL_CONTACT
                    If TableType = ACTData.ACTTableName.TBL_CONTACT Then
                        RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact))
                    Else
                        RefreshText(GetValueParent(ACTData.ACTTableName.TBL_CONTACT))
                        Me.Cursor = Cursors.Hand
                    End If
                Case ACTData.ACTTableName.LST_GROUP
                    ' The group and opportunity list forms are matched against the TBL_ form of
                    ' TableType and read from the host's current group or opportunity.
                    If TableType = ACTData.ACTTableName.TBL_GROUP Then
                        RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup))
                    Else
                        RefreshText(GetValueParent(ACTData.ACTTableName.TBL_GROUP))
                        Me.Cursor = Cursors.Hand
                    End If
                Case ACTData.ACTTableName.LST_OPPORTUNITY
                    If TableType = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                        ' With no current opportunity RefreshText is not called, so the ticks from
                        ' the previous refresh remain.
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity))
                        End If
                    Else
                        RefreshText(GetValueParent(ACTData.ACTTableName.TBL_OPPORTUNITY))
                        Me.Cursor = Cursors.Hand

                    End If
                Case ACTData.ACTTableName.TBL_COMPANY
                    If TableType = ACTData.ACTTableName.TBL_COMPANY Then
                        RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany))
                    Else
                        RefreshText(GetValueParent(ACTData.ACTTableName.TBL_COMPANY))
                        Me.Cursor = Cursors.Hand

                    End If
                Case ACTData.ACTTableName.TBL_GROUP
                    If TableType = ACTData.ACTTableName.TBL_GROUP Then
                        RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup))
                    Else
                        RefreshText(GetValueParent(ACTData.ACTTableName.TBL_GROUP))
                        Me.Cursor = Cursors.Hand

                    End If
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    If TableType = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity))
                        End If
                    Else
                        RefreshText(GetValueParent(ACTData.ACTTableName.TBL_OPPORTUNITY))
                        Me.Cursor = Cursors.Hand

                    End If
                Case ACTData.ACTTableName.TBL_CUSTOM
                    If DBFieldDescriptor IsNot Nothing Then
                        ' Custom rows come from the binding source; with no source every item is
                        ' unticked.
                        If EntityBindingSource IsNot Nothing Then
                            RefreshText(DBFieldDescriptor.GetValue(EntityBindingSource.Current))
                        Else
                            RefreshText(Nothing)
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_ACTIVITY
                    If DBFieldDescriptor IsNot Nothing Then
                        If EntityBindingSource IsNot Nothing Then
                            ' With a binding source present, a template is read in preference to
                            ' an activity.
                            If ActivityTemplate IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(ActivityTemplate))
                            ElseIf Activity IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(Activity))
                            Else
                                ' With neither a template nor an activity set, the activity is
                                ' read from the host form. This requires that form to be
                                ' frmSubEntityItemEditGallanexActivities. Any other form makes the
                                ' cast throw, and the exception is logged by the catch below.
                                Dim activityItem As Act.Framework.Activities.Activity = DirectCast(Me.FindForm, frmSubEntityItemEditGallanexActivities).GetActivity
                                RefreshText(DBFieldDescriptor.GetValue(activityItem))
                            End If


                        Else
                            RefreshText(Nothing)
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_NOTE
                Case ACTData.ACTTableName.TBL_HISTORY
                Case ACTData.ACTTableName.TBL_ATTACHMENT
                Case ACTData.ACTTableName.TBL_PRODUCTS
                Case ACTData.ACTTableName.TBL_ASSOCIATIONS
            End Select
            ' Clears the selection so that no row shows as selected after a refresh.
            CheckedListBox1.SelectedIndex = -1
            Addhandlers()
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:GetValue")
            Addhandlers()
        End Try
    End Sub

    Private _EntityIDFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
    Private _EntityNameFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' Builds display text for a field of related records, for RefreshUI. Without an entity manager
    ''' it serves the contact case only; with one it reads the records linked to the current custom
    ''' sub-entity row and joins their field values. Any outer exception is logged and the function
    ''' returns Nothing, which RefreshText treats as untick all.
    ''' </summary>
    Private Function GetValueParent(ByVal parentTable As ACTData.ACTTableName) As String
        Try

            If EntityManager Is Nothing Then
                If TableType = ACTData.ACTTableName.TBL_CONTACT Then
                    If TableTypeActive = ACTData.ACTTableName.TBL_COMPANY Then
                        If HostApplication.ApplicationState.CurrentContact.CompanyID.ToString <> "00000000-0000-0000-0000-000000000000" Then
                            Dim comp As Act.Framework.Companies.Company = Companies.GetCompanyByGuid(HostFramework, HostApplication.ApplicationState.CurrentContact.CompanyID)
                            ' When the company lookup finds a record, its field value is returned;
                            ' in every other case control falls through to the current contact's
                            ' Company text.
                            If comp IsNot Nothing Then
                                Return DBFieldDescriptor.GetValue(comp)
                            End If
                        End If
                    End If
                End If
                Return HostApplication.ApplicationState.CurrentContact.Company
            Else
                ' Enables the control on the sub-entity path. No binding source, no current row,
                ' or a row of another type gives an empty string.
                Me.Enabled = True
                If EntityBindingSource Is Nothing Then Return ""
                If EntityBindingSource.Current Is Nothing Then Return String.Empty
                If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then
                    Try
                        Select Case parentTable
                            Case ACTData.ACTTableName.TBL_GROUP
                                ' Related groups are sorted descending by the group name field,
                                ' found by data member or else by display name, so the joined text
                                ' runs from Z to A by name.
                                Dim sortCriteriaEntity As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                                If sortCriteriaEntity Is Nothing Then
                                    sortCriteriaEntity = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
                                End If

                                Dim sortCriterias(0) As Act.Shared.Collections.SortCriteria
                                sortCriterias(0) = New Act.Shared.Collections.SortCriteria(sortCriteriaEntity, System.ComponentModel.ListSortDirection.Descending)

                                Dim GroupsModule As Act.Framework.Groups.GroupList = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(sortCriterias)
                                If GroupsModule IsNot Nothing Then
                                    EntityCountGroups = GroupsModule.Count
                                    Dim retVal As String = String.Empty
                                    Dim groupItem As Act.Framework.Groups.Group
                                    For Each groupItem In GroupsModule
                                        ' Values after the first are preceded by a comma and a
                                        ' space: groups Zeta and Alpha give Zeta, Alpha.
                                        ' RefreshText removes the space after each comma before
                                        ' matching items, so the joined text still ticks both.
                                        retVal = retVal + IIf(retVal = String.Empty, "", ", ") & String.Concat(DBFieldDescriptor.GetValue(groupItem))
                                    Next
                                    Return retVal
                                Else
                                    EntityCountGroups = 0
                                    Return String.Empty
                                End If

                            Case ACTData.ACTTableName.TBL_COMPANY
                                ' Related companies are likewise sorted descending by the company
                                ' name field, found by data member or else by display name.
                                Dim sortCriteriaEntity As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
                                If sortCriteriaEntity Is Nothing Then
                                    sortCriteriaEntity = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
                                End If
                                Dim sortCriterias(0) As Act.Shared.Collections.SortCriteria
                                sortCriterias(0) = New Act.Shared.Collections.SortCriteria(sortCriteriaEntity, System.ComponentModel.ListSortDirection.Descending)

                                Dim companiesModule As Act.Framework.Companies.CompanyList = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(sortCriterias)
                                If companiesModule IsNot Nothing Then
                                    EntityCountCompany = companiesModule.Count
                                    Dim retVal As String = String.Empty
                                    Dim companyItem As Act.Framework.Companies.Company
                                    For Each companyItem In companiesModule
                                        retVal = retVal + IIf(retVal = String.Empty, "", ", ") & String.Concat(DBFieldDescriptor.GetValue(companyItem))

                                    Next
                                    Return retVal
                                Else
                                    EntityCountCompany = 0
                                    Return String.Empty
                                End If
                            Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                Dim sortCriterias(0) As Act.Shared.Collections.SortCriteria
                                ' Related opportunities are sorted ascending by the field found
                                ' under the display name OPPORTUNITY NAME.
                                sortCriterias(0) = New Act.Shared.Collections.SortCriteria(Opportunities.GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, "OPPORTUNITY NAME"), System.ComponentModel.ListSortDirection.Ascending)

                                Dim Opportunitylist As Act.Framework.Opportunities.OpportunityList = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(sortCriterias)
                                If Opportunitylist IsNot Nothing Then
                                    EntityCountOpportunity = Opportunitylist.Count
                                    Dim retVal As String = String.Empty
                                    Dim opportunityItem As Act.Framework.Opportunities.Opportunity
                                    For Each opportunityItem In Opportunitylist
                                        retVal = retVal + IIf(retVal = String.Empty, "", ", ") & String.Concat(DBFieldDescriptor.GetValue(opportunityItem))
                                    Next
                                    Return retVal
                                Else
                                    EntityCountOpportunity = 0
                                    Return String.Empty
                                End If

                            Case ACTData.ACTTableName.TBL_CONTACT
                                Dim sortCriterias(0) As Act.Shared.Collections.SortCriteria
                                ' Related contacts are sorted ascending by the last-name field;
                                ' with no descriptor the count is reset and an empty string
                                ' returned.
                                sortCriterias(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                If DBFieldDescriptor IsNot Nothing Then
                                    Dim contactModule As Act.Framework.Contacts.ContactList = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(sortCriterias)

                                    If contactModule IsNot Nothing Then
                                        EntityCountContact = contactModule.Count
                                        Dim retVal As String = String.Empty
                                        Dim contactItem As Act.Framework.Contacts.Contact
                                        For Each contactItem In contactModule
                                            retVal = retVal + IIf(retVal = String.Empty, "", ", ") & String.Concat(DBFieldDescriptor.GetValue(contactItem))
                                        Next
                                        Return retVal
                                    Else
                                        EntityCountContact = 0
                                        Return String.Empty
                                    End If
                                Else
                                    EntityCountContact = 0
                                    Return String.Empty
                                End If
                            Case ACTData.ACTTableName.TBL_CUSTOM
                                If actCustomFieldDescriptor IsNot Nothing Then
                                    Dim parentEntityID As String = String.Empty
                                    Dim parentEntityName As String = String.Empty
                                    ' A missing value converts to Nothing, which VB treats as
                                    ' equal to String.Empty, so either a missing or an empty
                                    ' parent ID or name returns an empty string.
                                    parentEntityID = CType(EntityIDFieldDescriptor.GetValue(EntityBindingSource.Current), String)
                                    parentEntityName = CType(EntityNameFieldDescriptor.GetValue(EntityBindingSource.Current), String)
                                    If parentEntityID = String.Empty Or parentEntityName = String.Empty Then Return String.Empty
                                    Dim parentEntity As CustomSubEntityGallanex = Nothing
                                    If parentEntity IsNot Nothing Then
                                        If actCustomFieldDescriptor IsNot Nothing Then
                                            If actCustomFieldDescriptor.GetValue(parentEntity) IsNot Nothing Then
                                                Return actCustomFieldDescriptor.GetValue(parentEntity).ToString
                                            Else
                                                'no value in the record
                                                Return String.Empty
                                            End If
                                        End If
                                    End If
                                Else
                                    Return String.Empty
                                End If

                            Case ACTData.ACTTableName.TBL_ACTIVITY
                        End Select

                    Catch ex As Exception
                        ' Failures while reading related records return an empty string without
                        ' logging, which unticks every item.
                        Return String.Empty
                    End Try
                Else
                    Return String.Empty
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "AttachedTo:RefreshUI")
        End Try
    End Function

    ''' <summary>
    ''' Each click repaints the list and sends a Tab keystroke to the active window, which moves
    ''' focus off the list.
    ''' </summary>
    Private Sub CheckedListBox1_MouseClick() Handles CheckedListBox1.MouseClick
        CheckedListBox1.Invalidate()
        SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Hooked by Addhandlers only when isBound is True; every tick or untick rewrites the whole
    ''' checked set through SetValue.
    ''' </summary>
    Private Sub checkedListBoxControl1_ItemCheck(sender As Object, e As EventArgs)
        SetValue()
    End Sub

    Private Sub CheckedListBoxControl1_DrawItem(sender As Object, e As DevExpress.XtraEditors.ListBoxDrawItemEventArgs) Handles CheckedListBox1.DrawItem
        ' Ticked rows get SelectedColor as their background; unticked rows keep the list's own
        ' appearance.
        If CheckedListBox1.GetItemChecked(e.Index) Then
            e.Appearance.BackColor = SelectedColor
        End If
    End Sub
    ''' <summary>
    ''' All items are unticked first, then each item whose whole text stands between commas in the
    ''' value is ticked, a space after a comma aside. For example, "Red,Blue" ticks "Red" and
    ''' "Blue" but not "Blu", and "Smith, Jones" ticks the item "Smith, Jones". Nothing leaves every
    ''' item unticked.
    ''' </summary>
    Private Sub RefreshText(ByVal value As Object)

        Try
            Dim lstCheckedItems As DevExpress.XtraEditors.Controls.CheckedListBoxItem
            For Each lstCheckedItems In CheckedListBox1.Items
                lstCheckedItems.CheckState = CheckState.Unchecked
            Next

            If value IsNot Nothing Then
                Dim li As DevExpress.XtraEditors.Controls.CheckedListBoxItem
                For Each li In CheckedListBox1.Items
                    If ("," & value.ToString.Replace(", ", ",") & ",").Contains("," & CType(li, CheckedListBoxItem).Value.ToString.Replace(", ", ",") & ",") Then CType(li, CheckedListBoxItem).CheckState = CheckState.Checked
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:RefreshText")
        End Try
    End Sub

    ''' <summary>
    ''' Joins the values of all ticked items with a bare comma, in list order, and writes the string
    ''' into the record chosen by TableTypeActive. Example: ticked Red and Blue give Red,Blue, and
    ''' no ticks give an empty string, which clears the field. Only the LST_CONTACT and LST_COMPANY
    ''' branches also call Update on the entity; the others only set the value. Errors are logged.
    ''' </summary>
    Private Sub SetValue()
        Try

            'Prevent a loop condition about a checkbox listbox selection is highlighted when not suppose to
            CheckedListBox1.AppearanceSelected.Options.UseBackColor = True

            'Obtain the current value
            If Me.DesignMode Then Exit Sub
            ' The value is built from CheckedItems, so clearing the selection here does not change
            ' what is written.
            CheckedListBox1.SelectedIndex = -1
            Dim strValue As String = ""
            Dim li As DevExpress.XtraEditors.Controls.CheckedListBoxItem
            For Each li In CheckedListBox1.CheckedItems
                strValue = strValue & (IIf(strValue = String.Empty, "", ",")) & li.Value.ToString
            Next


            Select Case TableTypeActive
                Case ACTData.ACTTableName.LST_CONTACT
                    If DBFieldDescriptor IsNot Nothing Then
                        If EntityBindingSource.Current IsNot Nothing Then
                            DBFieldDescriptor.SetValue(EntityBindingSource.Current, strValue)
                            DirectCast(EntityBindingSource.Current, MutableEntity).Update()
                        End If
                    End If
                Case ACTData.ACTTableName.LST_COMPANY
                    If DBFieldDescriptor IsNot Nothing Then
                        DBFieldDescriptor.SetValue(EntityBindingSource.Current, strValue)
                        DirectCast(EntityBindingSource.Current, MutableEntity).Update()
                    End If
                Case ACTData.ACTTableName.LST_GROUP
                    ' LST_GROUP writes to the host's current group, not to the binding-source row,
                    ' but still requires the source to have a current row.
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                        If EntityBindingSource.Current IsNot Nothing Then
                            DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, strValue)
                        End If
                    End If
                Case ACTData.ACTTableName.LST_OPPORTUNITY
                    If DBFieldDescriptor IsNot Nothing Then
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, strValue)
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_CONTACT
                    If DBFieldDescriptor IsNot Nothing Then
                        If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                            DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, strValue)
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_COMPANY
                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                        ' A company or group is written when there is no binding source, or when
                        ' the source has a current row.
                        If EntityBindingSource Is Nothing OrElse EntityBindingSource.Current IsNot Nothing Then
                            DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, strValue)
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_GROUP
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                        If EntityBindingSource Is Nothing OrElse EntityBindingSource.Current IsNot Nothing Then
                            DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, strValue)
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    If DBFieldDescriptor IsNot Nothing Then
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, strValue)
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_CUSTOM
                    If DBFieldDescriptor IsNot Nothing Then
                        If EntityBindingSource.Current IsNot Nothing Then
                            DBFieldDescriptor.SetValue(EntityBindingSource.Current, strValue)
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_ACTIVITY
                    If DBFieldDescriptor IsNot Nothing Then
                        ' Unlike RefreshUI, nothing is written when neither a template nor an
                        ' activity is set.
                        If ActivityTemplate IsNot Nothing Then
                            DBFieldDescriptor.SetValue(ActivityTemplate, strValue)
                        ElseIf Activity IsNot Nothing Then
                            DBFieldDescriptor.SetValue(Activity, strValue)
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_NOTE
                Case ACTData.ACTTableName.TBL_HISTORY
                Case ACTData.ACTTableName.TBL_ATTACHMENT
                Case ACTData.ACTTableName.TBL_PRODUCTS
                Case ACTData.ACTTableName.TBL_ASSOCIATIONS
            End Select
            Me.Invalidate()
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:SetValue")
        End Try
    End Sub

    ''' <summary>
    ''' The refresh delegates are created once and kept in fields, so AddHandler and RemoveHandler
    ''' receive the same objects; VisibleEventHandler wraps UpdateUI in the same way.
    ''' </summary>
    Private RefreshContacEventHandler As Act.Framework.MutableEntities.MutableEntity.UpdatedEventHandler = New Act.Framework.MutableEntities.MutableEntity.UpdatedEventHandler(AddressOf RefreshUI)
    Private RefreshListDetailsEventHandler As System.EventHandler = New System.EventHandler(AddressOf RefreshUI)
    Private VisibleEventHandler As System.EventHandler = New System.EventHandler(AddressOf UpdateUI)
    ''' <summary>
    ''' The contact whose Updated event was hooked. RemoveHandlers unhooks this exact object, which
    ''' still works after the host has moved to another current contact.
    ''' </summary>
    Private _updatedContact As Act.Framework.Contacts.Contact = Nothing

    ''' <summary>
    ''' Removes every subscription first, so repeated calls from RefreshUI and UpdateUI do not stack
    ''' handlers from earlier calls. Hooks log-off, ItemCheck when bound, the host's current-record
    ''' change events for TableType, layout changes and the binding source's CurrentItemChanged.
    ''' Skipped in the designer; errors are logged.
    ''' </summary>
    Private Sub Addhandlers()
        If Me.DesignMode Then Exit Sub
        RemoveHandlers()
        Try
            AddHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
            If isBound Then
                If CheckedListBox1 IsNot Nothing Then AddHandler CheckedListBox1.ItemCheck, AddressOf checkedListBoxControl1_ItemCheck
            End If

            If HostApplication IsNot Nothing Then
                If TableType = ACTData.ACTTableName.TBL_CONTACT Then
                    AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    If TableTypeParent = ACTData.ACTTableName.TBL_CONTACT Then
                        ' The current contact's own Updated event is hooked only when
                        ' TableTypeParent is TBL_CONTACT as well, and that contact is remembered
                        ' for unhooking.
                        AddHandler HostApplication.ApplicationState.CurrentContact.Updated, RefreshContacEventHandler
                        _updatedContact = HostApplication.ApplicationState.CurrentContact
                    End If
                End If

                If TableType = ACTData.ACTTableName.TBL_COMPANY Then
                    AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                End If
                If TableType = ACTData.ACTTableName.TBL_GROUP Then
                    AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                End If
                If TableType = ACTData.ACTTableName.TBL_OPPORTUNITY Then

                    ' CurrentOpportunityChanged is subscribed twice here and removed twice in
                    ' RemoveHandlers, so a change runs RefreshUI twice; the two counts need to
                    ' stay paired.
                    AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                    AddHandler HostApplication.CurrentOpportunityChanging, RefreshListDetailsEventHandler
                    AddHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshListDetailsEventHandler
                    AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

                End If
                AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
                If EntityBindingSource IsNot Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:Addhandlers")
        End Try
    End Sub
    ''' <summary>
    ''' Unhooks every event Addhandlers can hook, whatever TableType is, because removing a handler
    ''' that was never added has no effect. If HostApplication is Nothing, the first line throws and
    ''' the error is logged, leaving the remaining events as they were.
    ''' </summary>
    Private Sub RemoveHandlers()
        Try
            RemoveHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff

            If CheckedListBox1 IsNot Nothing Then RemoveHandler CheckedListBox1.ItemCheck, AddressOf checkedListBoxControl1_ItemCheck
            If _updatedContact IsNot Nothing Then RemoveHandler _updatedContact.Updated, RefreshContacEventHandler : _updatedContact = Nothing
            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler


            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler


            RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler


            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentOpportunityChanging, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler


            RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging

            If EntityBindingSource IsNot Nothing Then
                RemoveHandler EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
            End If

        Catch ex As Exception
            LogError.Write(ex, "BaseControl:RemoveHandlers")
        End Try
    End Sub
    ''' <summary>
    ''' Drops every subscription when the user logs off, so no refresh runs against the ending
    ''' session.
    ''' </summary>
    Friend Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As EventArgs)
        Try

            RemoveHandlers()

        Catch ex As Exception
            LogError.Write(ex, "BaseControl:ACTAppState_LayoutChanging")
        End Try
    End Sub
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "BaseControl:ACTAppState_LayoutChanging")
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' The four handlers below feed Paint's isFocused and isHover flags. Senders of type LookUpEdit
    ''' are ignored, and a repaint is requested only when a flag actually changes.
    ''' </summary>
    Private Sub me_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        If TypeOf sender Is DevExpress.XtraEditors.LookUpEdit Then Exit Sub
        If isFocused = True Then Exit Sub
        isFocused = True
        Me.Invalidate()
    End Sub
    Private Sub me_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        If TypeOf sender Is DevExpress.XtraEditors.LookUpEdit Then Exit Sub
        If isFocused = False Then Exit Sub
        isFocused = False
        Me.Invalidate()
    End Sub
    Private Sub me_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

        If TypeOf sender Is DevExpress.XtraEditors.LookUpEdit Then Exit Sub
        If isHover = True Then Exit Sub
        isHover = True
        Me.Invalidate()
    End Sub
    Private Sub me_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is DevExpress.XtraEditors.LookUpEdit Then Exit Sub
        If isHover = False Then Exit Sub
        isHover = False
        Me.Invalidate()
    End Sub

    <System.ComponentModel.Category("Color")> _
    Public Property SoftenUnFocus() As Boolean
        Get
            Return _softenUnFocus
        End Get
        Set(ByVal value As Boolean)
            _softenUnFocus = value
        End Set
    End Property
    <System.ComponentModel.Category("Appearance")> _
    Public ReadOnly Property FocusColorVar() As Double
        Get
            ' Passed to Lighten, which adds 255 times this amount to each channel; at -0.1 that
            ' takes 25.5 off each channel, so the softened colour is darker.
            Return -0.1
        End Get
    End Property


    ''' <summary>
    ''' Draws the whole background and border itself. In the designer an empty Fieldname reopens the
    ''' wizard from here, which is why a cancelled wizard stores a placeholder name. The pen starts
    ''' from BorderColor and BorderSize, and focus, hover, SoftenUnFocus and ImpactBorderStyle then
    ''' decide its colour and shape.
    ''' </summary>
    Private Sub BaseControl_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        If Me.DesignMode Then
            If Fieldname = String.Empty Then LoadPreferences()
        End If
        Me.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        ' Fills with BackGroundColor, so a read-only field paints WhiteSmoke; this read may
        ' resolve the descriptor and fill the list.
        Dim backBrush As New SolidBrush(BackGroundColor)
        Dim rectTextBox As New Rectangle(0, 0, Me.Width, Me.Height)
        e.Graphics.FillRectangle(backBrush, rectTextBox)
        backBrush.Dispose()
        Using borderPen As New Pen(BorderColor, BorderSize)

        borderPen.Alignment = Drawing2D.PenAlignment.Inset
        ' The native border is turned off on every paint so that only the drawn outline shows.
        Me.Border = BorderStyle.None
        ' Focused or hovered: the border is darkened when SoftenUnFocus is set and text uses
        ' FontColor. Otherwise the border keeps BorderColor and the text is darkened when
        ' SoftenUnFocus is set.
        If isFocused = True Or isHover = True Then
            If SoftenUnFocus Then borderPen.Color = Lighten(BorderColor, FocusColorVar)
            Me.ForeColor = FontColor
        Else
            borderPen.Color = BorderColor
            If SoftenUnFocus Then
                Me.ForeColor = Lighten(FontColor, FocusColorVar)
            Else
                Me.ForeColor = FontColor
            End If

        End If
        ' Underline draws only a line along the bottom edge, in the pressed-border colour when
        ' focused, DarkRed on hover, and the earlier pen colour otherwise.
        If Me.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Underline Then
            If isFocused = True Then
                borderPen.Color = ProfessionalColors.ButtonPressedBorder
            Else
                If isHover = True Then
                    borderPen.Color = Color.DarkRed
                Else

                End If
            End If
            e.Graphics.DrawLine(borderPen, 0, Me.Height - 1, Me.Width, Me.Height - 1)

        ElseIf Me.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Classic Then
            ' Classic always draws a gray rectangle, whatever the focus, hover or BorderColor.
            borderPen.Color = Color.Gray

            e.Graphics.DrawRectangle(borderPen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)
            Return

        ElseIf Me.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Indicator Then
            ' Indicator draws no border at all; only the background fill shows.
            Return
        ElseIf Me.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded Then
            ' The parent's background colour is drawn around the edge first to cover the square
            ' corners outside the arcs; this style requires the control to have a parent.
            Dim ccc As New Pen(Me.Parent.BackColor, 2)
            e.Graphics.DrawRectangle(ccc, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)
            ccc.Dispose()

            Dim rc As Rectangle = Me.ClientRectangle
            rc.X = rc.X
            rc.Y = rc.Y
            ' Width and height shrink by one so that the path's right and bottom edges stay inside
            ' the client area.
            rc.Width -= 1
            rc.Height -= 1

            Using gpath As Drawing2D.GraphicsPath = Me.GetPath(rc, Me.CornerDiameter)
                If isFocused = True Then
                    borderPen.Color = ProfessionalColors.ButtonPressedBorder
                Else
                    If isHover = True Then
                        borderPen.Color = Color.DarkRed
                    Else

                    End If
                End If
                ' The rounded path is stroked with BorderSize at high-quality smoothing, in the
                ' pen colour chosen for focus or hover.
                Using pthBrush As New SolidBrush(borderPen.Color)
                    rc.Inflate(-1, -1)
                    e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    Using pthPen As New Pen(pthBrush, Me.BorderSize)
                        e.Graphics.DrawPath(pthPen, gpath)
                    End Using

                End Using
            End Using
            Exit Sub
        ElseIf Me.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Colorfull Then

            If isFocused = True Then
                borderPen.Color = ProfessionalColors.ButtonPressedBorder
            Else
                If isHover = True Then
                    borderPen.Color = Color.DarkRed
                Else

                End If
            End If
            e.Graphics.DrawRectangle(borderPen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)
        ElseIf Me.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.NoBorder Then
            ' NoBorder draws a rectangle only while focused; hover changes the pen colour but
            ' nothing is drawn with it.
            If isFocused = True Then
                borderPen.Color = ProfessionalColors.ButtonPressedBorder
                e.Graphics.DrawRectangle(borderPen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)
            Else
                If isHover = True Then
                    borderPen.Color = Color.DarkRed
                Else

                End If
            End If
        Else
            ' Any other style draws a plain rectangle in the pen colour chosen above.
            e.Graphics.DrawRectangle(borderPen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)
        End If
        End Using
    End Sub


    ''' <summary>
    ''' Builds a closed rounded rectangle from four quarter arcs, traced clockwise from the top-left
    ''' corner. The shift doubles r, which is then capped at the height and width. Example:
    ''' CornerDiameter 4 on a 299 by 24 rectangle gives 8 by 8 arc boxes; on a 6-pixel-high
    ''' rectangle they shrink to 6. A value of 0 or less gives a plain rectangle.
    ''' </summary>
    Protected Function GetPath(ByVal rc As Rectangle, ByVal r As Integer) As Drawing2D.GraphicsPath
        Dim x As Integer = rc.X
        Dim y As Integer = rc.Y
        Dim w As Integer = rc.Width
        Dim h As Integer = rc.Height

        r = r << 1
        'shape the corners
        Dim gpath As New Drawing2D.GraphicsPath
        If r > 0 Then

            If r > h Then
                r = h
            End If
            If r > w Then
                r = w
            End If

            gpath.AddArc(x, y, r, r, 180, 90)
            gpath.AddArc(x + w - r, y, r, r, 270, 90)
            gpath.AddArc(x + w - r, y + h - r, r, r, 0, 90)
            gpath.AddArc(x, y + h - r, r, r, 90, 90)


            gpath.CloseFigure()
        Else
            gpath.AddRectangle(rc)
        End If
        Return gpath
    End Function

    ''' <summary>
    ''' Adds 255 times inAmount to each channel, caps at 255, raises negatives to 0 and keeps alpha.
    ''' With FocusColorVar -0.1, BorderColor (141, 179, 226) becomes (116, 154, 200), because each
    ''' .5 result is rounded to the even integer when stored, and black stays black. An exception is
    ''' logged and the colour returned unchanged.
    ''' </summary>
    Private Function Lighten(ByVal inColor As Color, ByVal inAmount As Double) As System.Drawing.Color

        Try
            Dim red As Integer = System.Math.Min(255, inColor.R + (255 * inAmount))
            Dim green As Integer = System.Math.Min(255, inColor.G + (255 * inAmount))
            Dim blue As Integer = System.Math.Min(255, inColor.B + (255 * inAmount))
            Return Color.FromArgb(inColor.A, IIf(red > 0, red, 0), IIf(green > 0, green, 0), IIf(blue > 0, blue, 0))
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:Lighten")
            Return inColor
        End Try

    End Function

#Region "Component Initialization"
    ''' <summary>
    ''' The Boolean argument is not read; this overload does exactly what the parameterless one
    ''' does.
    ''' </summary>
    Public Sub CustomizedInitializeComponent(ByVal RefreshOptionsUI As Boolean)
        CustomizedInitializeComponent()
    End Sub
    ''' <summary>
    ''' Runs the designer's InitializeComponent only when CheckedListBox1 has not been created yet,
    ''' so calling this on a built control changes nothing; errors are logged.
    ''' </summary>
    Friend Sub CustomizedInitializeComponent()
        Dim bWasReadOnly As Boolean = False
        Try
            If Me.DesignMode And bWasReadOnly Then CheckedListBox1 = Nothing : Exit Sub
            Try
                If Me.CheckedListBox1 Is Nothing Then InitializeComponent()
            Catch ex As Exception
                LogError.Write(ex, "CustomizedInitializeComponent:InitializeComponent")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "ursRTFEditor:CustomizedInitializeComponent")
        End Try
    End Sub
#End Region
End Class
End Namespace
