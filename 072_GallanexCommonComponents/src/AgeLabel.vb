' Displays, as the label's text, an age computed from a date field of the contact, company, group
' or opportunity that is current in the host application. Setting FieldName looks up a field
' descriptor for the table in TableName and subscribes to that table's current-record event. From
' then on, each record change redraws the text through RefreshUI and, through
' Math_CurrentContactChanged, hooks Master_FieldChanged onto the new record so that edits to the
' field redraw it too. RefreshUI picks the descriptor by the current view name and passes the date
' to Age, which maps FormatString to an interval for CalculateAge. At design time RunWizard opens
' a field picker that sets TableName, FieldName and FormatString in that order, and the converters
' at the end fill the property grid's drop-down lists.
Imports Act.Shared.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Act.UI

Imports System.ComponentModel
Imports Act.UI.LayoutDesigner
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData


<CustomControl(False), LayoutToolboxItemFriendlyName()> _
Public Class AgeLabel
    Inherits Label
    Implements IHostControlBoundComponent


    ''' <summary>
    ''' Both host references are taken once per instance from the shared ActApplication instance.
    ''' Every descriptor lookup and every event subscription below goes through them.
    ''' </summary>
    Dim HostApplication As ActApplication = ActApplication.Instance
    Dim HostFramework As Act.Framework.ActFramework = ActApplication.Instance.ActFramework
    Private _RunDesignerWizard As Boolean = True

    Public Property RunDesignerWizard() As Boolean
        Get
            Return _RunDesignerWizard
        End Get
        Set(ByVal Value As Boolean)
            _RunDesignerWizard = Value
        End Set
    End Property
    ''' <summary>
    ''' Acts only in design mode, so at run time the call does nothing. LoadPreferences catches all
    ''' its own exceptions, so RunDesignerWizard is always reset to False afterwards.
    ''' </summary>
    Public Sub RunWizard()

        Try
            If DesignMode Then
                RunDesignerWizard = True
                LoadPreferences()
                RunDesignerWizard = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "RunWizard")
        End Try
    End Sub

    ''' <summary>
    ''' ACTTableAgeFormat supplies the drop-down. Age compares the value upper-cased, so "Years,
    ''' Months" and "YEARS, MONTHS" select the same interval, and any other text falls back to whole
    ''' years.
    ''' </summary>
    <Browsable(True), _
        CategoryAttribute("Data"), _
        Description("Set the format of the date field")> _
    <TypeConverterAttribute(GetType(ACTTableAgeFormat))> _
    Public Property FormatString() As String
        Get
            Return _FormatString
        End Get
        Set(ByVal Value As String)
            _FormatString = Value
        End Set
    End Property

    ''' <summary>
    ''' Chooses which of the four descriptors FieldName fills and which current-record event it
    ''' subscribes to. Changing TableName alone does not rebind, so it must be set before FieldName.
    ''' </summary>
    <Browsable(True), _
   CategoryAttribute("Data")> _
Public Property TableName() As ACTData.ACTTableName
        Get
            Return _TableName
        End Get
        Set(ByVal Value As ACTData.ACTTableName)
            _TableName = Value
        End Set
    End Property

    Private _TableName As ACTData.ACTTableName
 
    ''' <summary>
    ''' The name goes to the lookup for the table, e.g. with TableName CONTACT the setter calls
    ''' Contacts.GetContactFieldDescriptorByANY(Value, HostFramework). If that lookup yields
    ''' Nothing, RefreshUI leaves Text as it is.
    ''' </summary>
    <Browsable(True), _
    CategoryAttribute("Data"), _
    Description("Set the ACT! table to bind to")> _
  <TypeConverterAttribute(GetType(ACTTableDateFieldList))> _
Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal Value As String)
            _FieldName = Value
            Try
                ' Each assignment drops the earlier binding and binds the field again. TableName
                ' must already hold the target table when this runs, because the Select reads it.
                Me_Disposed()
                ' All four descriptors are cleared, so afterwards at most the one for the new
                ' TableName is set. A descriptor left from an earlier table would otherwise still
                ' be used by RefreshUI whenever a view for that table is shown.
                ContactFieldDescriptor = Nothing
                CompanyFieldDescriptor = Nothing
                GroupFieldDescriptor = Nothing
                OpportunityFieldDescriptor = Nothing
                If ContactFieldDescriptor Is Nothing And CompanyFieldDescriptor Is Nothing And GroupFieldDescriptor Is Nothing And OpportunityFieldDescriptor Is Nothing Then
                    Select Case TableName
                        Case ACTTableName.CONTACT
                            ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(Value, HostFramework)
                            ' Two delegates are added per event: RefreshListDetailsEventHandler
                            ' redraws the text, and RefreshDetailsEventHandler rehooks
                            ' FieldChanged on the new current record. Both are kept in fields, so
                            ' Me_Disposed can pass the identical instances to RemoveHandler.
                            AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
                        Case ACTTableName.COMPANY
                            CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(Value, HostFramework)
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler
                        Case ACTTableName.GROUP
                            GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(Value, HostFramework)
                            AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler
                        Case ACTTableName.OPPORTUNITY
                            ' Unlike the other three lookups, this one takes the framework first
                            ' and the name second, and it returns a mutable-entity descriptor.
                            OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Value)
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler
                    End Select
                    ' The layout events are subscribed whatever the table, even when TableName
                    ' matched none of the four cases. Me_Disposed removes them the next time
                    ' FieldName is set or when the label is disposed.
                    AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
                    AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
                    AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
                    AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
                End If
            Catch ex As System.Exception
                ' A failed lookup or subscription is logged and swallowed, so the setter never
                ' throws and _FieldName keeps the new name even when binding failed.
                LogError.Write(ex, "AgeLabel:SET_FieldName")
            End Try
        End Set
    End Property

    Private Sub UpdateField(ByVal txt As String)
        Try

        Catch ex As Exception
            LogError.Write(ex, "AgeLabel:UpdateField")
        End Try
    End Sub

    ''' <summary>
    ''' Which record's Fields collection gets hooked depends only on the current view name. The
    ''' opportunity list view and detail view are handled alike, and any view not listed hooks
    ''' nothing.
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
    ''' Redraws only when the changed field is the bound one. The incoming name is upper-cased and
    ''' trimmed, e.g. " birth date " becomes "BIRTH DATE", then compared with the descriptor's Name
    ''' as it stands. The descriptor is chosen by the current view, so if it is Nothing the
    ''' comparison throws and the error is logged.
    ''' </summary>
    Private Sub Master_FieldChanged(ByVal changedFieldName As String)
        Try
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    If changedFieldName.ToUpper.Trim = ContactFieldDescriptor.Name Then
                        RefreshUI()
                    End If
                Case "Act.UI.ICompanyDetailView"
                    If changedFieldName.ToUpper.Trim = CompanyFieldDescriptor.Name Then
                        RefreshUI()
                    End If
                Case "Act.UI.IGroupDetailView"
                    If changedFieldName.ToUpper.Trim = GroupFieldDescriptor.Name Then
                        RefreshUI()
                    End If
                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    If changedFieldName.ToUpper.Trim = OpportunityFieldDescriptor.Name Then
                        RefreshUI()
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "AGELABEL:Math_FieldChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Text is cleared when the value is Nothing or when the field type is not a date, date-time or
    ''' annual event; otherwise Age formats the value. Each branch reads the value afresh from the
    ''' current record, and a view name outside the list leaves Text unchanged.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    If Not ContactFieldDescriptor Is Nothing Then
                        If ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) = Nothing Then
                            Me.Text = String.Empty
                        Else
                            Select Case ContactFieldDescriptor.ACTFieldType
                                Case FieldDataType.DateValue, FieldDataType.DateTimeValue, FieldDataType.AnnualEventValue
                                   
                                    Me.Text = Age(ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact))
                                Case Else
                                    Me.Text = String.Empty
                            End Select
                        End If
                    End If
                Case "Act.UI.ICompanyDetailView"
                    If Not CompanyFieldDescriptor Is Nothing Then
                        If CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany) = Nothing Then
                            Me.Text = String.Empty
                        Else
                            Select Case CompanyFieldDescriptor.ACTFieldType
                                Case FieldDataType.DateValue, FieldDataType.DateTimeValue, FieldDataType.AnnualEventValue
                                    Me.Text = Age(CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany))
                                Case Else
                                    Me.Text = String.Empty
                            End Select
                        End If
                    End If
                Case "Act.UI.IGroupDetailView"
                    If Not GroupFieldDescriptor Is Nothing Then
                        If GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup) = Nothing Then
                            Me.Text = String.Empty
                        Else
                            Select Case GroupFieldDescriptor.ACTFieldType
                                Case FieldDataType.DateValue, FieldDataType.DateTimeValue, FieldDataType.AnnualEventValue
                                    Me.Text = Age(GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup))

                                Case Else
                                    Me.Text = String.Empty
                            End Select
                        End If
                    End If
                ' Opportunities also get empty text when no opportunity is current, and when the
                ' value equals 31 Dec 9999, which shows the same as a missing value.
                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    If Not OpportunityFieldDescriptor Is Nothing Then
                        If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                            If OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity) = Nothing Then
                                Me.Text = String.Empty
                            ElseIf OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity) = #12/31/9999# Then
                                Me.Text = String.Empty
                            Else
                                Select Case OpportunityFieldDescriptor.ACTFieldType
                                    Case FieldDataType.DateValue, FieldDataType.DateTimeValue, FieldDataType.AnnualEventValue
                                        Me.Text = Age(OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity))

                                    Case Else
                                        Me.Text = String.Empty
                                End Select
                            End If
                        Else
                            Me.Text = String.Empty
                        End If
                    End If

            End Select
        Catch ex As Exception
            LogError.Write(ex, "AgeLabel:RefreshUI")
        End Try


    End Sub

    ''' <summary>
    ''' An empty or Nothing FormatString skips the Select, because VB treats Nothing as equal to
    ''' String.Empty. Any exception inside the Select, such as CDate failing on a value that isn't a
    ''' date, is swallowed, and control reaches the final YEARS call. Example: "months, days"
    ''' becomes "MONTHS, DAYS" and picks AGEINTERVAL.MONTHSDAYS. Every call passes the same constant
    ''' as the third argument.
    ''' </summary>
    Private Function Age(ByVal DOfB As Object) As String
        Try

            If FormatString <> String.Empty Then
                Select Case FormatString.ToUpper
                    Case "DAYS"
                        Return CalculateAge(CDate(DOfB), DateStrings.AGEINTERVAL.DAYS, #1/1/1700#)
                    Case "MONTHS"

                        Return CalculateAge(CDate(DOfB), DateStrings.AGEINTERVAL.MONTHS, #1/1/1700#)

                    Case "MONTHS, DAYS"
                        Return CalculateAge(CDate(DOfB), DateStrings.AGEINTERVAL.MONTHSDAYS, #1/1/1700#)
                    Case "YEARS"
                        Return CalculateAge(CDate(DOfB), DateStrings.AGEINTERVAL.YEARS, #1/1/1700#)
                    Case "YEARS, MONTHS"
                        Return CalculateAge(CDate(DOfB), DateStrings.AGEINTERVAL.YEARSMONTHS, #1/1/1700#)
                    Case "YEARS, MONTHS, DAYS"
                        Return CalculateAge(CDate(DOfB), DateStrings.AGEINTERVAL.YEARSMONTHSDAYS, #1/1/1700#)
                    Case Else
                        Return CalculateAge(CDate(DOfB), DateStrings.AGEINTERVAL.YEARS, #1/1/1700#)
                End Select
            End If
        Catch ey As Exception

        End Try
        Return CalculateAge(CDate(DOfB), DateStrings.AGEINTERVAL.YEARS, #1/1/1700#)
    End Function

    Private _FormatString As String
    Private _PreferencesComponent As Preferences_Component
    Private _FieldName As String

    ''' <summary>
    ''' The FieldName setter clears all four and sets at most one, for TableName. RefreshUI and
    ''' Master_FieldChanged choose among them by the current view name, not by TableName, so a view
    ''' for another table finds Nothing.
    ''' </summary>
    Dim ContactFieldDescriptor As ContactFieldDescriptor
    Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
    Dim GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
    Dim OpportunityFieldDescriptor As MutableEntityFieldDescriptor

    ''' <summary>
    ''' The one-shot paint handler fills in the text on the first paint, even if no current-record
    ''' event has fired since binding.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.Font = New Font("Arial", 10)
        Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        AddHandler Me.Paint, AddressOf me_paint
    End Sub
    ''' <summary>
    ''' Detaches itself before refreshing, so later paints don't recompute the age and only the host
    ''' events drive RefreshUI. This matters because RefreshUI sets Text, which can cause another
    ''' paint.
    ''' </summary>
    Private Sub me_paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        RemoveHandler Me.Paint, AddressOf me_paint
        Try
            RefreshUI()
        Catch ex As System.Exception
            LogError.Write(ex, "me_paint:RefreshUI")
        End Try

    End Sub
    ''' <summary>
    ''' Runs on Disposed and is also called by the FieldName setter before it rebinds. It removes
    ''' every handler that setter can add, for all four tables, without tracking which ones were
    ''' actually attached.
    ''' </summary>
    Public Sub Me_Disposed() Handles Me.Disposed
        RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
        RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler
        RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler
        RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler
        RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
    End Sub
    ''' <summary>
    ''' Field initializers run before the constructor body, so both delegates exist before FieldName
    ''' can be set. RefreshUI takes no parameters, and VB's relaxed delegate conversion lets it be
    ''' wrapped as an EventHandler.
    ''' </summary>
    Dim RefreshListDetailsEventHandler As EventHandler = AddressOf RefreshUI
    Dim RefreshDetailsEventHandler As EventHandler = AddressOf Math_CurrentContactChanged


    ''' <summary>
    ''' Caption for this control in the layout designer's toolbox.
    ''' </summary>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "I- Label Age"
        End Get
    End Property
   

    ''' <summary>
    ''' The host control is always the label itself. Setting Nothing or Me is accepted and ignored,
    ''' and any other control throws.
    ''' </summary>
    Public Property HostControl() As Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
        Get
            Return Me
        End Get
        Set(ByVal value As Control)
            If Not value Is Nothing Then
                If Not Me Is value Then Throw New Exception("Not implemented at this time.")
            End If
        End Set
    End Property


    ''' <summary>
    ''' A TableName of CONTACT is first replaced by the table for the current view, so with a
    ''' company detail view open the wizard starts on COMPANY; any other TableName is passed
    ''' unchanged. Returns False on cancel or on any exception, and True once the three properties
    ''' are copied.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
        Try
            If TableName = ACTTableName.CONTACT Then
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        TableName = ACTTableName.CONTACT
                    Case "Act.UI.ICompanyDetailView"
                        TableName = ACTTableName.COMPANY
                    Case "Act.UI.IGroupDetailView"
                        TableName = ACTTableName.GROUP
                    Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                        TableName = ACTTableName.OPPORTUNITY
                End Select
            End If
            ' The wizard is opened for date fields. Using disposes the dialog on every exit,
            ' including the early Return False.
            Using wzdSelectField As New wzdSelectDateField(HostApplication, HostFramework, TableName, FieldDataType.DateValue, False, True)

            If wzdSelectField.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then

                ' TableName is assigned first, so the FieldName setter binds against the table
                ' chosen in the wizard.
                Me.TableName = wzdSelectField.GetTableName
                Me.FieldName = wzdSelectField.GetFieldName
                Me.FormatString = wzdSelectField.GetFormatString

            Else
                Return False
            End If
            End Using

            ' The layout then shows which field is bound rather than an age.
            If DesignMode Then
                Me.Text = Me.FieldName
            End If

            Return True
        Catch ex As System.Exception
            LogError.Write(ex, "CompanyTextBox:LoadPreferences")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keeps the design surface text locked to FieldName whenever anything else writes Text there.
    ''' At run time the handler does nothing, so the text set by RefreshUI stands.
    ''' </summary>
    Private Sub me_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        Try
            If DesignMode Then
                Me.Text = Me.FieldName
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Friend Sub SavePreferences()
        Try

        Catch ex As System.Exception
            LogError.Write(ex, "RichEditControlBaseGallanex:SavePreferences")
        End Try
    End Sub


    ''' <summary>
    ''' The FieldName setter attaches these four layout handlers, and Me_Disposed detaches them,
    ''' each time using AddressOf.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try

        Catch ex As System.Exception
            LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try
    End Sub
    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As LayoutFileInfo)
        Try
       

        Catch ex As System.Exception
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As LayoutFileInfo)
        Try
       

        Catch ex As System.Exception
            LogError.Write(ex, "ACTAppState_LayoutLoading")
        End Try
    End Sub


    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As LayoutFileInfo)
        Try
         

        Catch ex As System.Exception
            LogError.Write(ex, "ACTAppState_LayoutChanged")
        End Try
    End Sub  
End Class

''' <summary>
''' Offers the strings "True" and "False" as a fixed drop-down for any string property it is
''' attached to.
''' </summary>
Friend Class DesignerTypeConverter
    Inherits StringConverter
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Dim ar As New ArrayList
        ar.Add("True")
        ar.Add("False")

        Return New StandardValuesCollection(ar)
    End Function
End Class

''' <summary>
''' Attached to FieldName. It reports that standard values are supported and leaves
''' GetStandardValues to StringConverter.
''' </summary>
Friend Class ACTTableDateFieldList
    Inherits StringConverter
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    
End Class
''' <summary>
''' Supplies the FormatString drop-down. Upper-cased, its six entries are exactly the six cases in
''' AgeLabel.Age, so each pick selects its own interval rather than the YEARS fallback.
''' </summary>
Friend Class ACTTableAgeFormat
    Inherits StringConverter
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Try

            ' context.Instance is cast to AgeLabel. If the grid is editing some other object, or
            ' context is Nothing, the cast throws and the list becomes the single entry "error".
            Dim Designer As AgeLabel = context.Instance
            Dim SelectedTable As ACTData.ACTTableName = Designer.TableName
            Dim FieldList As New ArrayList()

            FieldList.Add("Days")
            FieldList.Add("Months")
            FieldList.Add("Months, Days")

            FieldList.Add("Years")
            FieldList.Add("Years, Months")
            FieldList.Add("Years, Months, Days")
            ' Sort uses the current culture. For these six entries it keeps the order they were
            ' added in, since "Days" < "Months" < "Years" and each longer entry extends the one
            ' before it.
            FieldList.Sort()

            Return New StandardValuesCollection(FieldList)
        Catch ex As Exception
            LogError.Write(ex, "ACTTableDateFieldList:GetStandardValues")
            Return New StandardValuesCollection(New String() {"error"})
        End Try
    End Function
End Class
