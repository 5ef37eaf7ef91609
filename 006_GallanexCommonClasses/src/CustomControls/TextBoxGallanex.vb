' A masked text box that shows and edits one field of the host application's contact, company,
' group, opportunity or custom sub-entity records. Setting TableName and then FieldName resolves a
' field descriptor and subscribes to the host's current-record events. Those events run RefreshUI,
' which fills Text from the current record, and Math_CurrentContactChanged, which hooks field
' edits on the new record so they run RefreshUI again. For sub-entities, assigning EntityManager
' or EntityBindingSource runs RefreshUI(sender), which resolves ACTFieldDescriptor by alias and
' passes it to SetAttributes.ei. SetMaxLength derives the input mask from that descriptor's type,
' Value converts Text to the type chosen by ValueType, and SetErrorProvider flags a required field
' left empty.
Imports Act
Imports ACTData
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports System.Drawing.Design ' This namespace is REQ'd for sub property editor only
Imports System.IO
Imports System.Drawing
Imports DevExpress.XtraSpellChecker

Namespace CustomControls
''' <summary>
''' Derives from MaskedTextBox so the Mask built in SetMaxLength governs typing, and implements
''' IHostControlBoundComponent so the host can treat the box as a bound field control.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class TextBoxGallanex
    Inherits System.Windows.Forms.MaskedTextBox
    Implements Act.Shared.ComponentModel.IHostControlBoundComponent

#Region "shared region "

    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String Implements Act.Shared.ComponentModel.IHostControlBoundComponent.ACTPropertyName
        Get
            ' The host binds through this control's Text property, so values arrive and leave as
            ' strings.
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' Builds the input mask from the bound field's type, repeating one mask character ilength
    ''' times. For example, ilength 5 on an Integer field gives "#####", five optional digit
    ''' positions that also accept a sign or space. An ilength of 0 gives an empty mask, which
    ''' removes masking. Nothing happens when ACTFieldDescriptor is Nothing.
    ''' </summary>
    Public Sub SetMaxLength(ByVal ilength As Integer) Implements Act.Shared.ComponentModel.IHostControlBoundComponent.SetMaxLength
        If (Not ACTFieldDescriptor Is Nothing) Then
            ' The descriptor must be a MutableEntityFieldDescriptor: the cast throws otherwise,
            ' and this method has no handler, so the exception reaches the caller.
            Select Case DirectCast(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                Case Framework.Database.FieldDataType.Date,
                  Framework.Database.FieldDataType.DateTime,
                  Framework.Database.FieldDataType.Time
                    ' Date-like fields ignore ilength and always get a fixed day/month/year-style
                    ' pattern. ValidatingType makes the box try to parse the text as a DateTime
                    ' when it validates.
                    Me.Mask = "00/00/0000"
                    ValidatingType = GetType(System.DateTime)

                Case Framework.Database.FieldDataType.Identifier
                    ' Identifiers get the same optional-digit mask as Integer fields.
                    Me.Mask = "".PadLeft(ilength, "#"c)

                Case Framework.Database.FieldDataType.String,
                    Framework.Database.FieldDataType.Note,
                    Framework.Database.FieldDataType.Phone,
                    Framework.Database.FieldDataType.Boolean
                    ' '&' makes every one of the ilength positions a required character that
                    ' accepts any non-control character.
                    Me.Mask = "".PadLeft(ilength, "&"c)

                Case Framework.Database.FieldDataType.Integer,
                    Framework.Database.FieldDataType.Number
                    Me.Mask = "".PadLeft(ilength, "#"c)

                Case Framework.Database.FieldDataType.Double,
                    Framework.Database.FieldDataType.Decimal,
                    Framework.Database.FieldDataType.SDouble
                    ' 'C' accepts any character and may be left blank, so a decimal separator
                    ' can be typed.
                    Me.Mask = "".PadLeft(ilength, "C"c)

                ' Lowercase, uppercase, URL, reference, user and unknown types keep whatever mask
                ' is already set. Case conversion for the two text-case types happens per
                ' keystroke in text_KeyPress.
                Case Framework.Database.FieldDataType.TextLowercase

                Case Framework.Database.FieldDataType.TextUpperCase

                Case Framework.Database.FieldDataType.URL

                Case Framework.Database.FieldDataType.Reference

                Case Framework.Database.FieldDataType.User

                Case Framework.Database.FieldDataType.Unknown

            End Select
        End If


    End Sub


#End Region


#Region "dataBound values"

    ''' <summary>
    ''' Target types for the Value getter. Numbering starts at 1, so a ValueType of 0 matches no
    ''' case, and the getter falls off its end and returns Nothing.
    ''' </summary>
    Enum ValueTypes
        _Byte = 1
        _Decimal = 2
        _Double = 3
        _Int16 = 4
        _Int32 = 5
        _Int64 = 6
        _SByte = 7
        _Single = 8
        _UInt16 = 9
        _UInt32 = 10
        _UInt64 = 11
    End Enum


    ''' <summary>
    ''' The getter converts Text to the type named by ValueType. The first six types test with
    ''' TryParse and return DBNull.Value when the text does not parse; for example, "12a" with
    ''' _Int32 gives DBNull. The other five convert directly, so bad text throws and the Catch
    ''' returns Nothing.
    ''' </summary>
    Public Property Value() As Object
        Get
            ' Empty text gives Nothing, not DBNull, so callers can receive either for "no value".
            If Text = String.Empty Then Return Nothing

            Try
                Select Case Me.ValueType

                    Case TextBoxGallanex.ValueTypes._Byte
                        If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value

                        ' The TryParse result argument is the literal 0, so only the success flag
                        ' is used and the text is converted a second time by Convert. Both steps
                        ' use the current culture.
                        If Byte.TryParse(Text, 0) Then
                            Return Convert.ToByte(Me.Text)
                        Else
                            Return DBNull.Value
                        End If

                    Case TextBoxGallanex.ValueTypes._Decimal
                        If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value

                        ' Decimal.TryParse accepts group separators and the culture's decimal
                        ' point, so "1,234.5" becomes 1234.5 under an English culture.
                        If Decimal.TryParse(Text, 0) Then
                            Return Convert.ToDecimal(Me.Text)
                        Else
                            Return DBNull.Value
                        End If


                    Case TextBoxGallanex.ValueTypes._Double
                        If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value

                        If Double.TryParse(Text, 0) Then
                            Return Convert.ToDouble(Me.Text)
                        Else
                            Return DBNull.Value
                        End If


                    Case TextBoxGallanex.ValueTypes._Int16
                        If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value

                        If Int16.TryParse(Text, 0) Then
                            Return Convert.ToInt16(Me.Text)
                        Else
                            Return DBNull.Value
                        End If


                    Case TextBoxGallanex.ValueTypes._Int32
                        If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value

                        If Int32.TryParse(Text, 0) Then
                            Return Convert.ToInt32(Me.Text)
                        Else
                            Return DBNull.Value
                        End If


                    Case TextBoxGallanex.ValueTypes._Int64
                        If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value

                        If Int64.TryParse(Text, 0) Then
                            Return Convert.ToInt64(Me.Text)
                        Else
                            Return DBNull.Value
                        End If


                    Case TextBoxGallanex.ValueTypes._SByte

                        ' There is no range pre-check here. Text outside -128 to 127, such as
                        ' "200", throws, and the Catch turns that into Nothing.
                        Return Convert.ToSByte(Me.Text)

                    Case TextBoxGallanex.ValueTypes._Single

                        Return Convert.ToSingle(Me.Text)

                    Case TextBoxGallanex.ValueTypes._UInt16


                        Return Convert.ToUInt16(Me.Text)

                    Case TextBoxGallanex.ValueTypes._UInt32

                        Return Convert.ToUInt32(Me.Text)

                    Case TextBoxGallanex.ValueTypes._UInt64

                        Return Convert.ToUInt64(Me.Text)
                End Select

            Catch ex As Exception
                ' Any conversion failure yields Nothing, which differs from the DBNull returned by
                ' the TryParse branches.
                Return Nothing
            End Try

        End Get
        Set(ByVal value As Object)


            ' Nothing leaves Text unchanged rather than clearing it. Any other value is shown
            ' through ToString, and the current Mask governs which characters stay.
            If Not value Is Nothing Then Me.Text = value.ToString()

            ' SetErrorProvider needs all three objects, because it builds its custom field
            ' descriptor from the framework, the entity descriptor and the field descriptor.
            If Not Me.HostFramework Is Nothing And Not Me.EntityDescriptor Is Nothing And Not Me.ACTFieldDescriptor Is Nothing Then SetErrorProvider()


        End Set
    End Property

    ''' <summary>
    ''' Decimal is the default, so an unconfigured box returns Decimal values from Value.
    ''' </summary>
    Private _ValueType As ValueTypes = ValueTypes._Decimal

    Public Property ValueType() As ValueTypes
        Get
            Return _ValueType
        End Get
        Set(ByVal value As ValueTypes)
            _ValueType = value

            ' Changing the type re-runs the empty-required-field check, under the same conditions
            ' as the Value setter.
            If Not Me.HostFramework Is Nothing And Not Me.EntityDescriptor Is Nothing And Not Me.ACTFieldDescriptor Is Nothing Then SetErrorProvider()
        End Set
    End Property

#End Region

    <Browsable(True), Category("Data"), Description("Set the format of the date field")> _
    Public Property FormatString() As String
        Get
            Return Me._FormatString
        End Get
        Set(ByVal value As String)
            Me._FormatString = value
        End Set
    End Property
    Private _FormatString As String

    ''' <summary>
    ''' Table bound to 
    ''' </summary>
    <Browsable(True), Category("Data")> _
    Public Property TableName() As ACTTableName Implements Act.Shared.ComponentModel.IHostControlBoundComponent.TableName
        Get
            Return Me._TableName
        End Get
        Set(ByVal value As ACTTableName)
            Me._TableName = value
        End Set
    End Property
    ''' <summary>
    ''' SelectActField can overwrite this when it is TBL_CONTACT, replacing it with the table that
    ''' matches the host's current view.
    ''' </summary>
    Private _TableName As ACTTableName

    ''' <summary>
    ''' Get and set the field name which is bound to
    ''' </summary>
    <Browsable(True), Category("Data"), Description("Set the ACT! table to bind to"), TypeConverter(GetType(ACTTableDateFieldList))> _
    Public Property FieldName() As String Implements Act.Shared.ComponentModel.IHostControlBoundComponent.FieldName
        Get
            Return Me._FieldName
        End Get
        Set(ByVal value As String)
            Me._FieldName = value

            Try
                ' Descriptors are resolved and handlers added only while all four descriptors are
                ' still Nothing. The first FieldName assignment that finds one wins; each handler is removed
                ' before it is added, so a repeat never adds it twice. TableName must be set before FieldName
                ' because it picks the branch.
                If Me.ContactFieldDescriptor Is Nothing And Me.CompanyFieldDescriptor Is Nothing And Me.GroupFieldDescriptor Is Nothing And Me.OpportunityFieldDescriptor Is Nothing Then

                    Select Case TableName
                        Case ACTData.ACTTableName.TBL_CONTACT
                            ' The descriptor is looked up from the new field name and the host
                            ' framework. RefreshListDetailsEventHandler refreshes Text when the
                            ' current contact changes. RefreshDetailsEventHandler hooks field
                            ' edits on the new current contact.
                            Me.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(value, Me.HostFramework)
                            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                            RemoveHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
                            AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
                        Case ACTData.ACTTableName.TBL_COMPANY
                            Me.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(value, Me.HostFramework)
                            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler

                        Case ACTData.ACTTableName.TBL_GROUP
                            Me.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(value, Me.HostFramework)
                            RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                            RemoveHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler
                            AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler

                            AddHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler

                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                            ' This lookup takes the framework first and the name second. Only the
                            ' refresh handler is attached in this branch;
                            ' Math_CurrentContactChanged is not subscribed for opportunities here.
                            Me.OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, value)
                            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

                    End Select
                    ' A new delegate over the same method and target compares equal to an earlier
                    ' one, so each RemoveHandler detaches a previous layout subscription before
                    ' the matching AddHandler.
                    RemoveHandler HostApplication.ApplicationState.LayoutChanged, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutChanged)
                    RemoveHandler HostApplication.ApplicationState.LayoutChanging, New Act.UI.ActApplicationState.LayoutChangingHandler(AddressOf ACTAppState_LayoutChanging)
                    RemoveHandler HostApplication.ApplicationState.LayoutLoaded, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutLoaded)
                    RemoveHandler HostApplication.ApplicationState.LayoutLoading, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutLoading)
                    AddHandler HostApplication.ApplicationState.LayoutChanged, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutChanged)
                    AddHandler HostApplication.ApplicationState.LayoutChanging, New Act.UI.ActApplicationState.LayoutChangingHandler(AddressOf ACTAppState_LayoutChanging)
                    AddHandler HostApplication.ApplicationState.LayoutLoaded, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutLoaded)
                    AddHandler HostApplication.ApplicationState.LayoutLoading, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutLoading)

                End If

            Catch ex As Exception
                ' Failures are logged, not rethrown, and _FieldName keeps the new value. One such
                ' failure is HostApplication being Nothing because the constructor could not reach
                ' the host.
                LogError.Write(ex, "AgeLabel:SET_FieldName")
            End Try


        End Set
    End Property

    Private _FieldName As String

    ''' <summary>
    ''' FieldName fills the descriptor chosen by TableName, and Master_FieldChanged can also fill
    ''' the contact one. RefreshUI and Master_FieldChanged pick among these four by the host's
    ''' current view name.
    ''' </summary>
    Private ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
    Private CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
    Private GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
    Private OpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor

    ''' <summary>
    ''' Each delegate is created once per instance, so RemoveHandler and AddHandler in FieldName
    ''' receive the same object. VB's relaxed delegate conversion lets the parameterless RefreshUI()
    ''' act as an EventHandler.
    ''' </summary>
    Private RefreshListDetailsEventHandler As System.EventHandler = New System.EventHandler(AddressOf Me.RefreshUI)
    Private RefreshDetailsEventHandler As System.EventHandler = New System.EventHandler(AddressOf Me.Math_CurrentContactChanged)

    ''' <summary>
    ''' Both are captured in the constructor and stay Nothing if reading ActApplication.Instance
    ''' throws.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Shows the bound field of the current record only for date, datetime or time fields. Any
    ''' other field type, or a value that compares equal to Nothing, clears Text. A view name not
    ''' listed below leaves Text unchanged.
    ''' </summary>
    Private Sub RefreshUI()

        Try
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    If Not ContactFieldDescriptor Is Nothing Then
                        ' Comparing an Object with Nothing by = is late-bound. Nothing is treated
                        ' as the other operand's default, so an empty string or a zero value also
                        ' counts as empty.
                        If DirectCast(ContactFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentContact) = Nothing Then
                            Me.Text = String.Empty
                        Else
                            Select Case DirectCast(ContactFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                                Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateTime, Act.Framework.Database.FieldDataType.Time
                                    ' Assigning the Object to Text converts the date through the
                                    ' current culture's format. The mask set by SetMaxLength then
                                    ' decides which characters fit.
                                    Me.Text = DirectCast(ContactFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentContact)
                                Case Else
                                    Me.Text = String.Empty
                            End Select
                        End If

                    End If

                Case "Act.UI.ICompanyDetailView"
                    If Not CompanyFieldDescriptor Is Nothing Then
                        If DirectCast(CompanyFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentCompany) = Nothing Then
                            Me.Text = String.Empty
                        Else
                            Select Case DirectCast(CompanyFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                                Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateTime, Act.Framework.Database.FieldDataType.Time
                                    Me.Text = DirectCast(CompanyFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentCompany)
                                Case Else
                                    Me.Text = String.Empty
                            End Select
                        End If
                    End If

                Case "Act.UI.IGroupDetailView"
                    If Not GroupFieldDescriptor Is Nothing Then
                        If DirectCast(GroupFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentGroup) = Nothing Then
                            Me.Text = String.Empty
                        Else
                            Select Case DirectCast(GroupFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                                Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateTime, Act.Framework.Database.FieldDataType.Time
                                    Me.Text = DirectCast(GroupFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(HostApplication.ApplicationState.CurrentGroup)
                                Case Else
                                    Me.Text = String.Empty
                            End Select
                        End If
                    End If

                ' Opportunity views also clear Text when there is no current opportunity, and they
                ' treat a stored value equal to #12/31/9999# as empty.
                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    If Not OpportunityFieldDescriptor Is Nothing Then
                        If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then

                            If OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity) = Nothing Then
                                Me.Text = String.Empty
                            Else
                                If OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity) = #12/31/9999# Then
                                    Me.Text = String.Empty
                                Else
                                    Select Case OpportunityFieldDescriptor.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateTime, Act.Framework.Database.FieldDataType.Time
                                            If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                                                Me.Text = OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity)
                                            Else
                                                Me.Text = String.Empty

                                            End If

                                        Case Else
                                            Me.Text = String.Empty
                                    End Select
                                End If
                            End If
                        Else
                            Me.Text = String.Empty
                        End If
                    End If

                Case Else

            End Select


        Catch ex As Exception
            LogError.Write(ex, "AgeLabel:RefreshUI")
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the current record changes and subscribes Master_FieldChanged to that record's
    ''' Fields.FieldChanged, so edits to it refresh the box. The handler is removed before it is
    ''' added, so a repeated event for the same record does not double it. If there is no current
    ''' record, the member access throws and the error is logged.
    ''' </summary>
    Private Sub Math_CurrentContactChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    RemoveHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged
                    AddHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged
                Case "Act.UI.ICompanyDetailView"
                    RemoveHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
                    AddHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
                Case "Act.UI.IGroupDetailView"
                    RemoveHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
                    AddHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    RemoveHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged
                    AddHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged
            End Select


        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentContactChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes only when the edited field is this box's field. The incoming name is upper-cased
    ''' and trimmed and then compared exactly with the descriptor's Name, so "first name " becomes
    ''' "FIRST NAME" and matches only an upper-case Name.
    ''' </summary>
    Private Sub Master_FieldChanged(ByVal fieldName As String)
        Try

            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    ' Contact views resolve a missing descriptor from ACTField. Reading ACTField
                    ' can itself open the field picker when it is empty. In the other views a
                    ' Nothing descriptor throws, and the error is logged.
                    If ContactFieldDescriptor Is Nothing Then ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(Me.ACTField, HostFramework)
                    If fieldName.ToUpper.Trim = ContactFieldDescriptor.Name Then
                        RefreshUI()
                    End If
                Case "Act.UI.ICompanyDetailView"
                    If fieldName.ToUpper.Trim = CompanyFieldDescriptor.Name Then
                        RefreshUI()

                    End If
                Case "Act.UI.IGroupDetailView"
                    If fieldName.ToUpper.Trim = GroupFieldDescriptor.Name Then
                        RefreshUI()

                    End If
                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    If fieldName.ToUpper.Trim = OpportunityFieldDescriptor.Name Then
                        RefreshUI()
                    End If
            End Select

        Catch ex As Exception
            LogError.Write(ex, "AGELABEL:Math_FieldChanged")
        End Try

    End Sub

    ''' <summary>
    ''' The host lookup sits in a Try so the box can still be constructed when the host instance
    ''' cannot be read. HostApplication and HostFramework then stay Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

#Region "1.1.0.0"

        Try
            HostApplication = Act.UI.ActApplication.Instance
            HostFramework = Act.UI.ActApplication.Instance.ActFramework
        Catch ex As Exception

        End Try

#End Region

#Region "Errorprovider"

        ' A space prompt character shows unfilled mask positions as blanks instead of the default
        ' underscore.
        PromptChar = " "

        ' Each box owns one ErrorProvider. Its icon sits to the right of the box and always
        ' blinks, at an interval of 1000 ms.
        _ErrorProvider = New ErrorProvider

        _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        _ErrorProvider.BlinkRate = 1000
        _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
        AddHandler MyBase.VisibleChanged, New EventHandler(AddressOf Label_VisibleChanged)

#End Region

    End Sub

    Private Sub Label_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub SetVisibleControls()

    End Sub

    Private Sub meHidden() Handles MyBase.VisibleChanged
        Dim q As String = ""
    End Sub

#Region "Preferences"


    ''' <summary>
    ''' Backing field that caches the preferences object after its first creation.
    ''' </summary>
    Private _preferences As Preferences_Impact

    ''' <summary>
    ''' Built lazily on first read. When the framework is logged on, it uses the workgroup path and
    ''' the current database name; otherwise Path stays empty and the name is "_Startup". The base
    ''' folder joins GallanexEnumorators.GetPreferencePath, GallanexSupportFolder and a toolkit
    ''' subfolder.
    ''' </summary>
    Private Property Preferences() As Preferences_Impact
        Get
            If _preferences Is Nothing Then
                Dim Path As String = String.Empty
                Dim DatabaseName As String = "_Startup"

                ' A Nothing HostFramework throws here. SelectActField, the reader in this class,
                ' catches and logs it.
                If Me.HostFramework.IsLoggedOn = True Then
                    Path = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    DatabaseName = Me.HostFramework.CurrentDatabase
                End If

                _preferences = New Preferences_Impact(Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath() + "\" + Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder + "Gallanex.UI.Toolkit\", Path, DatabaseName)
                _preferences.CurrentDatabaseName = DatabaseName
            End If
            Return _preferences
        End Get
        Set(ByVal Value As Preferences_Impact)
            _preferences = Value
        End Set
    End Property

#End Region


#Region "Sub Entities"

    ''' <summary>
    ''' RefreshUI(sender), EntityManager and text_KeyPress compare this case-sensitively with
    ''' "CONTACT", while the ACTField getter upper-cases it first.
    ''' </summary>
    Private _EntityName As String = String.Empty


    <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String Implements Act.Shared.ComponentModel.IHostControlBoundComponent.EntityName
        Get
            Return Me._EntityName
        End Get
        Set(ByVal value As String)
            Me._EntityName = value
        End Set
    End Property

    ''' <summary>
    ''' Used when building the field descriptors in LostFocus and SetErrorProvider, and required by
    ''' EntityDisplayName.
    ''' </summary>
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor

    <Browsable(True)> _
  Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return Me._EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            Me._EntityDescriptor = value
        End Set
    End Property

    Private _EntityManager As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Assigning a manager runs the sub-entity RefreshUI. For EntityName "CONTACT" it runs even
    ''' when the manager is Nothing; RefreshUI then exits if ACTField is empty and otherwise logs an
    ''' error. For other entities it runs only for a non-Nothing manager.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = value

            Select Case EntityName

                Case "CONTACT"
                    RefreshUI(Nothing)

                Case Else
                    If Not value Is Nothing Then

                        RefreshUI(Nothing)
                    End If
            End Select
        End Set
    End Property

    Private _EntityBindingSource As BindingSource

    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' Detaches EntityChanged from the old source before the swap, so only the current
            ' source's item changes re-run RefreshUI(sender).
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Me._EntityBindingSource = value
            If Not value Is Nothing Then
                ' Removing first means assigning the same source twice still leaves a single
                ' subscription.
                RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If Not Me._EntityBindingSource Is Nothing Then
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Requires EntityDescriptor to be set; otherwise the read throws.
    ''' </summary>
    <Browsable(False)> ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property


    Private _EntityIcon As System.Drawing.Icon
    <Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Get

            Return Me._EntityIcon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            Me._EntityIcon = value
        End Set
    End Property


    Private _EntityBitMap As System.Drawing.Bitmap
    <Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return Me._EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            Me._EntityBitMap = value

        End Set
    End Property

#End Region


#Region "ACT! Stuff"
    ' Variables
    Private _ACTField As String = String.Empty

    ''' <summary>
    ''' Filled by RefreshUI(sender) from ACTField through the entity manager. Once it is set,
    ''' RefreshUI(sender) returns at once, so it is resolved a single time. SetMaxLength, LostFocus,
    ''' SetErrorProvider and text_KeyPress all cast it to MutableEntityFieldDescriptor.
    ''' </summary>
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    ''' <summary>
    ''' Stored separately from the descriptor's own ACTFieldType, which is what SetMaxLength,
    ''' LostFocus and text_KeyPress switch on.
    ''' </summary>
    Private _ACTFieldType As Framework.Database.FieldDataType = Framework.Database.FieldDataType.String

    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True

    Private _ACTSecurity As String = String.Empty

    ' Functions & Subs

    <Browsable(True), Category("ACT!"), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))> _
   Public Property ACTField() As String Implements Act.Shared.ComponentModel.IHostControlBoundComponent.ACTField
        Get
            ' Reading ACTField while it is empty and EntityName is CONTACT, COMPANY, GROUP or
            ' OPPORTUNITY calls SelectActField, which can open a modal field-picker dialog. On
            ' success the chosen field name is stored in _ACTField, so later reads do not run it again.
            If _ACTField = String.Empty Then
                If EntityName.ToUpper = "CONTACT" Or EntityName.ToUpper = "COMPANY" Or EntityName.ToUpper = "GROUP" Or EntityName.ToUpper = "OPPORTUNITY" Then
                    ' SelectActField writes FieldName before it is copied here. That assignment
                    ' can also resolve a table descriptor and subscribe to host events.
                    If SelectActField() Then _ACTField = Me.FieldName
                End If
            End If
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    ''' <summary>
    ''' Edited in the designer through myFormPropertyEditor; this class only stores the string.
    ''' </summary>
    <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property


    <Browsable(False)> _
    Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor Implements Act.Shared.ComponentModel.IHostControlBoundComponent.ACTFieldDescriptor
        Get
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            Me._ACTFieldDescriptor = value

        End Set
    End Property

    <Browsable(False)> _
    Public Property ACTFieldType() As Framework.Database.FieldDataType Implements Act.Shared.ComponentModel.IHostControlBoundComponent.ACTFieldType
        Get
            Return Me._ACTFieldType
        End Get
        Set(ByVal value As Framework.Database.FieldDataType)
            Me._ACTFieldType = value
        End Set
    End Property

    Private _SpellCheckMode As SpellCheckMode = SpellCheckMode.AsYouType

    <Category("Custom"), DefaultValue(SpellCheckMode.AsYouType), Browsable(True)> _
    Public Property SpellCheckMode() As SpellCheckMode
        Get
            Return _SpellCheckMode
        End Get
        Set(ByVal value As SpellCheckMode)
            _SpellCheckMode = value
        End Set
    End Property


    ''' <summary>
    '''  Is this control bindable to an ACT! field
    ''' </summary>
    <Browsable(False), Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean Implements Act.Shared.ComponentModel.IHostControlBoundComponent.ACTBindable
        Get
            Return Me._ACTBindable
        End Get
        Set(ByVal value As Boolean)
            Me._ACTBindable = value
        End Set
    End Property

    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing

    ''' <summary>
    ''' Reads the same descriptor as ACTFieldDescriptor, and assignments here are ignored, so
    ''' ACTFieldDescriptor is the one to set.
    ''' </summary>
    <Browsable(False)> Public Property FieldDescriptor() As Framework.CustomEntities.CustomEntityFieldDescriptor Implements Act.Shared.ComponentModel.IHostControlBoundComponent.FieldDescriptor
        Get
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal value As Framework.CustomEntities.CustomEntityFieldDescriptor)


        End Set
    End Property

    Private _isEnabled As Boolean = True

    <Browsable(False)> _
    Public Property isEnabled() As Boolean Implements Act.Shared.ComponentModel.IHostControlBoundComponent.isEnabled
        Get
            Return Me._isEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Changes only the look; the box's Enabled state is untouched. False takes the
            ' parent's BackColor, which throws when there is no Parent, and True turns the box
            ' white.
            Me._isEnabled = value
            If Not value Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    Private _isVisible As Boolean = True

    <Browsable(False)> _
    Public Property isVisible() As Boolean Implements Act.Shared.ComponentModel.IHostControlBoundComponent.isVisible
        Get
            Return Me._isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Stores the flag and repaints; the box's Visible state is unaffected.
            Me._isVisible = value
            Me.Invalidate()

        End Set
    End Property

    Private _tooltip As String = String.Empty

    <Browsable(True), Category("Custom")> _
    Public Property Tooltip() As String Implements Act.Shared.ComponentModel.IHostControlBoundComponent.Tooltip
        Get
            Return Me._tooltip

        End Get

        Set(ByVal value As String)

            Me._tooltip = value
            Me.Invalidate()

        End Set
    End Property

    ''' <summary>
    ''' The backing field is typed Object but holds a Boolean. The property converts it back on each
    ''' read.
    ''' </summary>
    Private _SelectFieldOnEntry As Object = False

    <Category("Custom"), DefaultValue(False), Browsable(True)> _
    Public Property SelectFieldOnEntry() As Boolean
        Get
            Return _SelectFieldOnEntry
        End Get
        Set(ByVal value As Boolean)
            _SelectFieldOnEntry = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "IHostControlBoundComponent"

    ''' <summary>
    ''' Always reports this box itself as the host control; assignments are ignored.
    ''' </summary>
    Public Property HostControl() As Windows.Forms.Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
        Get
            Return Me

        End Get
        Set(ByVal value As Windows.Forms.Control)

        End Set
    End Property
#End Region


#Region "Test"

    Private Sub Me_Validating() Handles MyBase.Validating
        Dim q As String = ""
    End Sub
    Private Sub Me_Validated() Handles MyBase.Validated
        Dim q As String = ""
    End Sub
#End Region


#Region "Errorprovider"
    ''' <summary>
    ''' Built once, on the first LostFocus with a bound descriptor, from the descriptor's display
    ''' name, the entity descriptor and its field type.
    ''' </summary>
    Private _FieldDescriptor As Framework.Database.FieldDescriptor

    ''' <summary>
    ''' Cached by SetErrorProvider; its AllowEmpty flag decides whether an empty box is an error.
    ''' </summary>
    Private _CustomFieldDescriptor As Framework.Database.FieldDescriptor
    Private _ErrorProvider As ErrorProvider

    ''' <summary>
    ''' On focus loss, builds _FieldDescriptor if needed. It runs the required-field check only when
    ''' the box sits on a frmSubEntityItemEditGallanex form; with no form, FindForm returns Nothing
    ''' and the TypeOf test fails.
    ''' </summary>
    Private Sub TextBoxGallanex_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.LostFocus

        Try

            If Not ACTFieldDescriptor Is Nothing Then

                If _FieldDescriptor Is Nothing Then
                    If DirectCast(ACTFieldDescriptor, Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = Framework.Database.FieldDataType.Boolean Then
                        _FieldDescriptor = New Framework.Database.FieldDescriptor(DirectCast(ACTFieldDescriptor, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName, DirectCast(ACTFieldDescriptor, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName, Me.EntityDescriptor, Framework.Database.FieldDataType.Boolean)

                    Else
                        _FieldDescriptor = New Framework.Database.FieldDescriptor(DirectCast(ACTFieldDescriptor, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName, DirectCast(ACTFieldDescriptor, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName, Me.EntityDescriptor, DirectCast(ACTFieldDescriptor, Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType)

                    End If
                End If

                If TypeOf Me.FindForm() Is frmSubEntityItemEditGallanex Then
                    SetErrorProvider()
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "TextBoxGallanex_LostFocus")
        End Try


    End Sub
    ''' <summary>
    ''' Clears any earlier error first, so a corrected field loses its icon, then sets "Field can
    ''' not be empty." for a required field with no content. With a mask it tests
    ''' MaskedTextProvider.ToString(False, False), which drops prompts and literals. So a date box
    ''' showing only separators and blanks counts as empty.
    ''' </summary>
    Private Sub SetErrorProvider()
        Try

            _ErrorProvider.SetError(Me, String.Empty)


            ' The lookup is cached once it returns a descriptor; a Nothing result is retried on
            ' every call.
            If _CustomFieldDescriptor Is Nothing Then _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)

            If Not _CustomFieldDescriptor Is Nothing Then
                If _CustomFieldDescriptor.AllowEmpty = False And If(Me.MaskedTextProvider Is Nothing, Me.Text, Me.MaskedTextProvider.ToString(False, False)).Trim = "" Then
                    _ErrorProvider.SetError(Me, "Field can not be empty.")
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "TextBoxGallanex_SetErrorProvider")
        End Try
    End Sub
#End Region

    Private Sub Me_Changed() Handles MyBase.TextChanged
        Try

            Dim t As String = ""

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sub-entity path: resolves ACTFieldDescriptor from ACTField by alias through EntityManager,
    ''' then lets SetAttributes.ei apply it to the control. It returns at once if the descriptor is
    ''' already resolved, returns quietly with no manager and no field, and logs an error when a
    ''' field is named without a manager.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)

        Try
            If Not Me.ACTFieldDescriptor Is Nothing Then

                Exit Sub

            End If

            If Me.EntityManager Is Nothing Then
                If Me.ACTField = String.Empty Then
                    Exit Sub
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If

            End If
            Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

            ' An unresolved field keeps a CONTACT box enabled and visible. For other entities it
            ' hides and disables the box, unless the field name starts with "ACTIVITY " or
            ' "TBL_ACTIVITY ".
            If Me.ACTFieldDescriptor Is Nothing Then

                If Me.EntityName = "CONTACT" Then
                    Me.Enabled = True
                    Me.Visible = True

                Else
                    If Me.ACTField.StartsWith("ACTIVITY ") = False And Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
                Exit Sub
            End If

            SetAttributes.ei(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
            SetVisibleControls()

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" + Me.ACTField)
        End Try

    End Sub

    ''' <summary>
    ''' Bound to the binding source's CurrentItemChanged, so a new current item re-runs the
    ''' sub-entity refresh.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)

        RefreshUI(sender)

    End Sub

#Region "Focus and CopyNPaste"
    ''' <summary>
    ''' On entry, either selects all text when SelectFieldOnEntry is set or puts the caret at the
    ''' end. For Text "abc" the caret goes to index 3.
    ''' </summary>
    Private Sub maskedTextBox1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        If Me.DesignMode Then Exit Sub

        Me.Focus()
        If Me.SelectFieldOnEntry Then
            Me.SelectionStart = 0
            Me.SelectionLength = Me.Text.Length
        Else
            Me.SelectionStart = Me.Text.Length
        End If

    End Sub
    ''' <summary>
    ''' After a click, keeps the select-all behaviour when SelectFieldOnEntry is set. Otherwise it
    ''' only pulls a caret beyond the end of Text back to the end, which covers clicks in the
    ''' unfilled mask positions.
    ''' </summary>
    Private Sub maskedTextBox1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        If Me.DesignMode Then Exit Sub

        Me.Focus()
        If Me.SelectFieldOnEntry Then
            Me.SelectionStart = 0
            Me.SelectionLength = Me.Text.Length
        Else
            If Me.SelectionStart > Text.Length Then
                Me.SelectionStart = Me.Text.Length
            End If

        End If

    End Sub

    ''' <summary>
    ''' A double-click always selects the whole text, whatever SelectFieldOnEntry says.
    ''' </summary>
    Private Sub maskedTextBox1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DoubleClick
        If Me.DesignMode Then Exit Sub


        Me.Focus()
        Me.SelectionStart = 0
        Me.SelectionLength = Me.Text.Length

    End Sub

    ''' <summary>
    ''' Only the two case types change input: TextLowercase lowers and TextUpperCase raises each
    ''' typed letter before the box receives it. Other types pass keys through. CONTACT boxes skip
    ''' this, and a Nothing descriptor throws inside the Try, leaving the key unchanged.
    ''' </summary>
    Private Sub text_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try


            If Me.EntityName = "CONTACT" Then
                Exit Sub
            End If

            Select Case DirectCast(Me.ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateTime, Act.Framework.Database.FieldDataType.Time

                Case Act.Framework.Database.FieldDataType.Identifier

                Case Act.Framework.Database.FieldDataType.String,
                    Act.Framework.Database.FieldDataType.Note,
                    Act.Framework.Database.FieldDataType.Phone,
                    Act.Framework.Database.FieldDataType.Boolean

                Case Act.Framework.Database.FieldDataType.Integer,
                     Act.Framework.Database.FieldDataType.Double,
                     Act.Framework.Database.FieldDataType.Decimal,
                     Act.Framework.Database.FieldDataType.Number,
                    Framework.Database.FieldDataType.SDouble

                Case Act.Framework.Database.FieldDataType.TextLowercase
                    ' The String result converts back to Char by taking its first character.
                    If Char.IsUpper(e.KeyChar) Then e.KeyChar = e.KeyChar.ToString.ToLower

                Case Act.Framework.Database.FieldDataType.TextUpperCase
                    If Char.IsLower(e.KeyChar) Then e.KeyChar = e.KeyChar.ToString.ToUpper

                Case Act.Framework.Database.FieldDataType.URL

                Case Act.Framework.Database.FieldDataType.Reference

                Case Act.Framework.Database.FieldDataType.User

                Case Act.Framework.Database.FieldDataType.Unknown

            End Select

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Try

            If Me.DesignMode Then
                ' In the designer every key-up is marked handled and nothing else runs.
                e.Handled = True
                Exit Sub

            End If

            ' Modifiers must equal Control exactly, so Ctrl+Shift+V is not handled here. The box
            ' has already pasted at the caret, replacing any selection, so the text is left as it is.
            If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                e.Handled = True

            End If


            ' Ctrl+C copies only a non-empty selection, because Clipboard.SetText throws for an
            ' empty string.
            If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then

                If Not Me.SelectedText = String.Empty Then
                    Clipboard.SetText(SelectedText)
                End If

                e.Handled = True
            End If

            ' Ctrl+X copies, removes the selected range from Text, and restores the caret to the
            ' old selection start. For example, "abcdef" with "cd" selected becomes "abef" with
            ' the caret at 2. Setting Text moves the caret, which is why the position is saved
            ' first.
            If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then

                If SelectedText <> String.Empty Then Clipboard.SetText(SelectedText)
                Dim sellocation As Integer = SelectionStart

                If Not SelectedText.Length = 0 Then
                    Text = Text.Remove(SelectionStart, SelectionLength)
                End If

                Me.SelectionStart = sellocation
                e.Handled = True
            End If


        Catch ex As Exception
            LogError.Write(ex, "Text_KeyUp")
        End Try


    End Sub

#End Region


#Region "ACTiVITY DETAILS"


    ''' <summary>
    ''' Opens wzdSelectCustomField modally over the host window and writes the chosen field to
    ''' FieldName. A TBL_CONTACT TableName is first replaced by the table matching the current view.
    ''' A cancelled dialog greys the box and returns False. An empty Name skips the dialog and
    ''' returns True, and any exception is logged and returns False.
    ''' </summary>
    Friend Function SelectActField() As Boolean

        Try

            If Me.Name <> String.Empty Then

                If TableName = ACTTableName.TBL_CONTACT Then
                    Select Case HostApplication.CurrentViewName
                        Case "Act.UI.IContactDetailView"
                            TableName = ACTTableName.TBL_CONTACT

                        Case "Act.UI.ICompanyDetailView"
                            TableName = ACTTableName.TBL_COMPANY

                        Case "Act.UI.IGroupDetailView"
                            TableName = ACTTableName.TBL_GROUP

                        Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                            TableName = ACTTableName.TBL_OPPORTUNITY
                    End Select
                End If

                ' The table is passed both as a byte and as the enum. CByte throws for an enum
                ' value above 255, which lands in the Catch.
                Dim odialog As New wzdSelectCustomField(Me.HostFramework, Me.Preferences, ACTTableName.TBL_ACTIVITY, CByte(TableName), TableName, Me.FieldName)
                If odialog.ShowDialog(HostApplication) = DialogResult.OK Then Me.FieldName = DirectCast(odialog, wzdSelectCustomField).GetFieldName Else : Me.BackColor = Color.Gray : Return False
            End If
            ' In the designer the box shows the chosen field name as its text.
            If Me.DesignMode Then Me.Text = Me.FieldName

            Return True
        Catch ex As Exception
            LogError.Write(ex, "CompanyTextBox:LoadPreferences")
        End Try

        Return False
    End Function

#End Region

#Region "Layout Management"

    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)

        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try

    End Sub

    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)


        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try


    End Sub

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)


        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoading")
        End Try


    End Sub

    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)


        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanged")
        End Try


    End Sub

#End Region

End Class
End Namespace
