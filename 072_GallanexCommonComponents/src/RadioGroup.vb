' Shows one field of the current Act! contact, company, group or opportunity record as an age
' string inside a DevExpress radio group placed on a layout. Assigning FieldName looks up a field
' descriptor for the table chosen in TableName and subscribes to the host's current-record-changed
' events. On each such event, RefreshUI rewrites Text from the record's value.
' Math_CurrentContactChanged also moves a FieldChanged subscription onto the new record, so edits
' can refresh the control too. In the designer, RunWizard opens a dialog whose choices set the
' table, field, font, columns and items. TableName has to be set before FieldName, because the
' FieldName setter branches on it.
Imports Gallanex.Common.Preferences
Imports System.Runtime.InteropServices
Imports Act.UI
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Act.Shared
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Components.Preferences
Imports Gallanex.Common.Classes.ACTData
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities.Minify
Imports System.Data.Sql
Imports System.Data.SqlClient

''' <summary>
''' These attributes expose the class to the Act! layout designer as a custom control; the shared
''' LayoutToolboxFriendlyName property further down provides the name text.
''' </summary>
<Act.Shared.ComponentModel.CustomControlAttribute(False)> _
<Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName()> _
Public Class RadioGroup
       Inherits DevExpress.XtraEditors.RadioGroup
       Implements Act.Shared.ComponentModel.IHostControlBoundComponent

       ''' <summary>
       ''' Both host references are captured once in the constructor from ActApplication.Instance;
       ''' every event subscription and field lookup in the class goes through them.
       ''' </summary>
       Private HostApplication As ActApplication
       Private HostFramework As ActFramework
       ''' <summary>
       ''' Decides which descriptor the FieldName setter fills and which current-record event it
       ''' subscribes to.
       ''' </summary>
       Private _TableName As ACTTableName
       Private _FieldName As String
       ''' <summary>
       ''' "Basic" keeps the default look and feel at first paint; any other value is applied as a
       ''' skin name.
       ''' </summary>
       Private _SkinName As String = "Basic"
       ''' <summary>
       ''' Age reads this case-insensitively to choose the interval; an empty or unrecognised value
       ''' falls back to years.
       ''' </summary>
       Private _FormatString As String

       Private _PreferencesComponent As Preferences_Component

       ''' <summary>
       ''' The FieldName setter nulls all four descriptors and then fills the one matching
       ''' TableName, so at most one is non-null. RefreshUI and Master_FieldChanged each read the
       ''' one that matches the current view name.
       ''' </summary>
       Private ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
       Private CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
       Private GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
       Private OpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor

       ''' <summary>
       ''' These delegates are kept as fields so that Me_Disposed removes the same instances the
       ''' FieldName setter added. RefreshUI takes no parameters; VB's relaxed delegate conversion
       ''' lets it stand in for EventHandler.
       ''' </summary>
       Private RefreshListDetailsEventHandler As EventHandler = New EventHandler(AddressOf RefreshUI)
       ''' <summary>
       ''' Runs on every current-record change of the bound table, not only contacts, and re-wires
       ''' the field-change subscription onto the new record.
       ''' </summary>
       Private RefreshDetailsEventHandler As EventHandler = New EventHandler(AddressOf Math_CurrentContactChanged)

       ''' <summary>
       ''' True by default; RunWizard sets it only around its LoadPreferences call and leaves it
       ''' False afterwards.
       ''' </summary>
       Private _RunDesignerWizard As Boolean = True
       Public Property RunDesignerWizard() As Boolean
           Get
               Return Me._RunDesignerWizard
           End Get
           Set(ByVal value As Boolean)
               Me._RunDesignerWizard = value
           End Set
       End Property

       ''' <summary>
       ''' Does anything only in design mode, so calling it at run time has no effect. Exceptions
       ''' from the dialog are logged instead of being raised into the designer.
       ''' </summary>
       Public Sub RunWizard()
           Try
               If Me.DesignMode Then
                   Me.RunDesignerWizard = True
                   Me.LoadPreferences()
                   Me.RunDesignerWizard = False
               End If
           Catch ex As Exception
               Gallanex.Common.Utilities.LogError.Write(ex, "RunWizard")
           End Try
       End Sub

#Region " Properties "

       ''' <summary>
       ''' Age upper-cases this and matches it against DAYS, MONTHS, "MONTHS, DAYS", YEARS, "YEARS,
       ''' MONTHS" and "YEARS, MONTHS, DAYS".
       ''' </summary>
       <Browsable(True), Category("Data"), Description("Set the format of the date field"), TypeConverter(GetType(ACTTableAgeFormat))> _
       Public Property FormatString() As String
           Set(ByVal value As String)
               Me._FormatString = value
           End Set
           Get
               Return Me._FormatString
           End Get
       End Property

       ''' <summary>
       ''' Changing this alone rebinds nothing; the descriptor and subscriptions follow TableName
       ''' only when FieldName is next assigned.
       ''' </summary>
       <Browsable(True), Category("Data")> _
       Public Property TableName() As ACTTableName
           Set(ByVal value As ACTTableName)
               Me._TableName = value
           End Set
           Get
               Return Me._TableName
           End Get
       End Property

       ''' <summary>
       ''' Hidden from the property grid; it is read once, in me_paint, on the first paint outside
       ''' design mode.
       ''' </summary>
       <Browsable(False)> _
       Public Property SkinName() As String
           Get
               Return _SkinName
           End Get
           Set(ByVal value As String)
               _SkinName = value
           End Set
       End Property

       ''' <summary>
       ''' The stored name is kept even when the descriptor lookup throws. The exception is logged
       ''' and the descriptor stays null. RefreshUI then leaves Text unchanged in contact, company
       ''' and group views and clears it in opportunity views.
       ''' </summary>
       <Browsable(True), Category("Data"), Description("Set the ACT! table to bind to"), TypeConverter(GetType(ACTTableDateFieldList))> _
       Public Property FieldName() As String
           Set(ByVal value As String)
               Me._FieldName = value
               Try
                   ' Each assignment drops the earlier descriptor and subscriptions and binds the
                   ' field again.
                   Me_Disposed()
                   Me.ContactFieldDescriptor = Nothing
                   Me.CompanyFieldDescriptor = Nothing
                   Me.GroupFieldDescriptor = Nothing
                   Me.OpportunityFieldDescriptor = Nothing
                   If Me.ContactFieldDescriptor Is Nothing And Me.CompanyFieldDescriptor Is Nothing And Me.GroupFieldDescriptor Is Nothing And Me.OpportunityFieldDescriptor Is Nothing Then
                       ' A TableName outside these four cases leaves every descriptor null but
                       ' still subscribes the layout handlers below.
                       Select Case Me.TableName
                           Case ACTData.ACTTableName.Contact
                               ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(value, HostFramework)
                               ' Two handlers go on the same event: RefreshUI redraws from the new
                               ' record, and Math_CurrentContactChanged moves the field-change
                               ' subscription to it.
                               AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                               AddHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler

                           Case ACTData.ACTTableName.Company
                               CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(value, HostFramework)
                               AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                               AddHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler

                           Case ACTData.ACTTableName.Group
                               GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(value, HostFramework)
                               AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                               AddHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler

                           Case ACTData.ACTTableName.Opportunity
                               ' Unlike the other three lookups, this one takes the framework
                               ' first and the field name second.
                               OpportunityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, value)
                               AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                               AddHandler HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler

                       End Select
                       ' The layout events are subscribed whatever the table, and Me_Disposed
                       ' removes them together with the record events.
                       AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
                       AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
                       AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
                       AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
                   End If
               Catch ex As Exception
                   Gallanex.Common.Utilities.LogError.Write(ex, "AgeLabel:SET_FieldName")
               End Try

           End Set
           Get
               Return Me._FieldName
           End Get
       End Property

       Private Sub UpdateField(ByVal txt As String)
           Try
           Catch ex As Exception
               Gallanex.Common.Utilities.LogError.Write(ex, "AgeLabel:UpdateField")
           End Try
       End Sub

       ''' <summary>
       ''' Chooses which current entity to cast to MutableEntity from the host's view name, not from
       ''' TableName. Views not listed fall through with no subscription. Removing before adding
       ''' means the record being watched ends up with a single subscription even when this runs
       ''' repeatedly for the same record.
       ''' </summary>
       Private Sub Math_CurrentContactChanged(ByVal sender As Object, ByVal e As EventArgs)
           Try

               Select Case HostApplication.CurrentViewName
                   Case "Act.UI.IContactDetailView"
                       ' RemoveHandler on a handler that was never added does nothing, so the
                       ' first change for a record passes through harmlessly.
                       RemoveHandler CType(HostApplication.ApplicationState.CurrentContact, Act.Framework.MutableEntities.MutableEntity).Fields.FieldChanged, AddressOf Me.Master_FieldChanged
                       AddHandler CType(HostApplication.ApplicationState.CurrentContact, Act.Framework.MutableEntities.MutableEntity).Fields.FieldChanged, AddressOf Me.Master_FieldChanged
                   Case "Act.UI.ICompanyDetailView"
                       RemoveHandler CType(HostApplication.ApplicationState.CurrentCompany, Act.Framework.MutableEntities.MutableEntity).Fields.FieldChanged, AddressOf Me.Master_FieldChanged
                       AddHandler CType(HostApplication.ApplicationState.CurrentCompany, Act.Framework.MutableEntities.MutableEntity).Fields.FieldChanged, AddressOf Me.Master_FieldChanged
                   Case "Act.UI.IGroupDetailView"
                       RemoveHandler CType(HostApplication.ApplicationState.CurrentGroup, Act.Framework.MutableEntities.MutableEntity).Fields.FieldChanged, AddressOf Me.Master_FieldChanged
                       AddHandler CType(HostApplication.ApplicationState.CurrentGroup, Act.Framework.MutableEntities.MutableEntity).Fields.FieldChanged, AddressOf Me.Master_FieldChanged
                   ' In every method of this class, opportunity list and detail views share one
                   ' branch.
                   Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                       RemoveHandler CType(HostApplication.ApplicationState.CurrentOpportunity, Act.Framework.MutableEntities.MutableEntity).Fields.FieldChanged, AddressOf Me.Master_FieldChanged
                       AddHandler CType(HostApplication.ApplicationState.CurrentOpportunity, Act.Framework.MutableEntities.MutableEntity).Fields.FieldChanged, AddressOf Me.Master_FieldChanged
               End Select

           Catch ex As Exception
               Gallanex.Common.Utilities.LogError.Write(ex, "MATH:Application_CurrentContactChanged")
           End Try
       End Sub

       ''' <summary>
       ''' Does not look at which field changed. It refreshes only when the configured FieldName,
       ''' upper-cased and trimmed, equals the bound descriptor's Name. For example, " birthdate "
       ''' becomes "BIRTHDATE" and matches only a descriptor named exactly that. If the view's
       ''' descriptor is null, the Name access throws and is logged.
       ''' </summary>
       Private Sub Master_FieldChanged()
           Try
               Select Case HostApplication.CurrentViewName
                   Case "Act.UI.IContactDetailView"
                       If FieldName.ToUpper.Trim = Me.ContactFieldDescriptor.Name Then RefreshUI()
                   Case "Act.UI.ICompanyDetailView"
                       If FieldName.ToUpper.Trim = Me.CompanyFieldDescriptor.Name Then RefreshUI()
                   Case "Act.UI.IGroupDetailView"
                       If FieldName.ToUpper.Trim = Me.GroupFieldDescriptor.Name Then RefreshUI()
                   Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                       If FieldName.ToUpper.Trim = Me.OpportunityFieldDescriptor.Name Then RefreshUI()
               End Select

           Catch ex As Exception
               Gallanex.Common.Utilities.LogError.Write(ex, "RADIOGROUP:Math_FieldChanged")
           End Try
       End Sub

       ''' <summary>
       ''' Reads the bound field from the current record of the view's table and writes its age text
       ''' to Text. A value equal to Nothing clears Text, and so does a field type outside the three
       ''' FieldDataType codes accepted below. In contact, company and group views, a null
       ''' descriptor leaves Text untouched.
       ''' </summary>
       Private Sub RefreshUI()
           Try
               Select Case HostApplication.CurrentViewName
                   Case "Act.UI.IContactDetailView"
                       If Not Me.ContactFieldDescriptor Is Nothing Then
                           If Me.ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) = Nothing Then
                               Me.Text = String.Empty
                           Else
                               Select Case Me.ContactFieldDescriptor.ACTFieldType
                                   ' Only these three FieldDataType codes are passed to Age; every
                                   ' other type shows empty text rather than a raw value.
                                   Case CType(10, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                       Me.Text = Age(Me.ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact))
                                   Case Else
                                       Me.Text = String.Empty
                               End Select
                           End If
                       End If
                   Case "Act.UI.ICompanyDetailView"
                       If Not Me.CompanyFieldDescriptor Is Nothing Then
                           If Me.CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany) = Nothing Then
                               Me.Text = String.Empty
                           Else
                               Select Case Me.CompanyFieldDescriptor.ACTFieldType
                                   Case CType(10, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                       Me.Text = Age(Me.CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany))
                                   Case Else
                                       Me.Text = String.Empty
                               End Select
                           End If
                       End If
                   Case "Act.UI.IGroupDetailView"
                       If Not Me.GroupFieldDescriptor Is Nothing Then
                           If Me.GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup) = Nothing Then
                               Me.Text = String.Empty
                           Else
                               Select Case Me.GroupFieldDescriptor.ACTFieldType
                                   Case CType(10, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                       Me.Text = Age(Me.GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup))
                                   Case Else
                                       Me.Text = String.Empty
                               End Select
                           End If
                       End If
                   Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                       If Not Me.OpportunityFieldDescriptor Is Nothing Then
                           ' Only the opportunity branch checks the current record for null before
                           ' reading the field from it.
                           If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                               If Me.OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity) = Nothing Then
                                   Me.Text = String.Empty
                               Else
                                   ' A value equal to the 12/31/9999 date literal is also shown as
                                   ' empty here, in addition to Nothing.
                                   If Me.OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity) = #12/31/9999# Then
                                       Me.Text = String.Empty
                                   Else
                                       Select Case Me.OpportunityFieldDescriptor.ACTFieldType
                                           Case CType(10, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                               Me.Text = Age(Me.OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity))
                                           Case Else
                                               Me.Text = String.Empty
                                       End Select
                                   End If
                               End If
                           End If
                       Else
                           ' In opportunity views with no bound descriptor, Text is cleared rather
                           ' than left as it was.
                           Me.Text = String.Empty
                       End If

               End Select

           Catch ex As Exception
               Gallanex.Common.Utilities.LogError.Write(ex, "AgeLabel:RefreshUI")
           End Try
       End Sub

       ''' <summary>
       ''' Maps FormatString to a DateStrings.AgeInterval and returns CalculateAge of the value cast
       ''' to Date. For example, "years, months" upper-cases to "YEARS, MONTHS" and selects
       ''' Years_And_Months. An empty FormatString, or an exception inside the Select, drops to the
       ''' final line, which computes whole years.
       ''' </summary>
       Private Function Age(ByVal DOfB As Object) As String
           Try
               If Not Me.FormatString = String.Empty Then
                   Select Case Me.FormatString.ToUpper
                       Case "DAYS"
                           Return Gallanex.Common.Utilities.DateStrings.CalculateAge(CType(DOfB, Date), DateStrings.AgeInterval.Days, #1/1/1700#)
                       Case "MONTHS"
                           Return Gallanex.Common.Utilities.DateStrings.CalculateAge(CType(DOfB, Date), DateStrings.AgeInterval.Months, #1/1/1700#)
                       Case "MONTHS, DAYS"
                           Return Gallanex.Common.Utilities.DateStrings.CalculateAge(CType(DOfB, Date), DateStrings.AgeInterval.Months_And_Days, #1/1/1700#)
                       Case "YEARS"
                           Return Gallanex.Common.Utilities.DateStrings.CalculateAge(CType(DOfB, Date), DateStrings.AgeInterval.Years, #1/1/1700#)
                       Case "YEARS, MONTHS"
                           Return Gallanex.Common.Utilities.DateStrings.CalculateAge(CType(DOfB, Date), DateStrings.AgeInterval.Years_And_Months, #1/1/1700#)
                       Case "YEARS, MONTHS, DAYS"
                           Return Gallanex.Common.Utilities.DateStrings.CalculateAge(CType(DOfB, Date), DateStrings.AgeInterval.Years_Months_And_Days, #1/1/1700#)
                       ' Any other string, including "YEARS,MONTHS" written without the space,
                       ' falls back to whole years.
                       Case Else
                           Return Gallanex.Common.Utilities.DateStrings.CalculateAge(CType(DOfB, Date), DateStrings.AgeInterval.Years, #1/1/1700#)

                   End Select

               End If
           Catch ex As Exception

           End Try
           ' This line is outside the Try, so a value that cannot be cast to Date throws to
           ' RefreshUI, which logs it and leaves Text unchanged.
           Return Gallanex.Common.Utilities.DateStrings.CalculateAge(CType(DOfB, Date), DateStrings.AgeInterval.Years, #1/1/1700#)
       End Function

#End Region

#Region " Designer "

       ''' <summary>
       ''' ActApplication.Instance must be non-null at construction, because its ActFramework is
       ''' read on the next line.
       ''' </summary>
       Public Sub New()
           Me.HostApplication = ActApplication.Instance
           Me.HostFramework = ActApplication.Instance.ActFramework

           Me.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
           Me.Size = New Size(150, 100)
           ' Applying the skin on first paint lets SkinName be assigned after construction and
           ' still take effect.
           AddHandler Me.Paint, AddressOf me_paint
       End Sub

       Private Sub me_paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
           ' The handler unsubscribes itself first, so the skin is applied at most once. If the
           ' first paint happens in design mode, the skin is never applied for this instance.
           RemoveHandler Me.Paint, AddressOf me_paint
           Try
               If Not Me.DesignMode Then
                   Me.Properties.LookAndFeel.SkinName = SkinName
                   ' UseDefaultLookAndFeel is True only for "Basic"; any other name lets the skin
                   ' set on the previous line take effect.
                   Me.Properties.LookAndFeel.UseDefaultLookAndFeel = IIf(SkinName = "Basic", True, False)
                   Me.Invalidate()
               End If
           Catch ex As Exception
               LogError.Write(ex, "me_paint:RefreshUI")
           End Try
       End Sub

       ''' <summary>
       ''' Runs both on Disposed and from the FieldName setter. It removes every handler the setter
       ''' could have added for all four tables, so it works without knowing the current TableName.
       ''' </summary>
       Public Sub Me_Disposed() Handles Me.Disposed
           RemoveHandler HostApplication.CurrentContactChanged, Me.RefreshListDetailsEventHandler
           RemoveHandler HostApplication.CurrentContactChanged, Me.RefreshDetailsEventHandler
           RemoveHandler HostApplication.CurrentCompanyChanged, Me.RefreshListDetailsEventHandler
           RemoveHandler HostApplication.CurrentCompanyChanged, Me.RefreshDetailsEventHandler
           RemoveHandler HostApplication.CurrentGroupChanged, Me.RefreshListDetailsEventHandler
           RemoveHandler HostApplication.CurrentGroupChanged, Me.RefreshDetailsEventHandler
           RemoveHandler HostApplication.CurrentOpportunityChanged, Me.RefreshListDetailsEventHandler
           RemoveHandler HostApplication.CurrentOpportunityChanged, Me.RefreshDetailsEventHandler
           RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
           RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
           RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
           RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
       End Sub

       ''' <summary>
       ''' Returns the control itself, and the setter ignores any assignment.
       ''' </summary>
       <Browsable(False)> Public Property HostControl() As System.Windows.Forms.Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
           Get
               Return CType(Me, Windows.Forms.Control)
           End Get
           Set(ByVal value As Windows.Forms.Control)
           End Set
       End Property

       <Browsable(False)> Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
           Get
               Return "I- Label Age"
           End Get
       End Property

       ''' <summary>
       ''' A TableName of Contact is replaced by the table matching the current view; other values
       ''' are kept. For example, running the wizard from a company detail view with TableName still
       ''' Contact opens the dialog on Company. The dialog receives the table, the field name, this
       ''' control and the fixed FieldDataType code 7. Returns True only when the dialog is
       ''' confirmed and no exception occurs.
       ''' </summary>
       Friend Function LoadPreferences() As Boolean
           Try
               If Me.TableName = ACTTableName.Contact Then
                   Select Case HostApplication.CurrentViewName
                       Case "Act.UI.IContactDetailView"
                           Me.TableName = ACTTableName.Contact
                       Case "Act.UI.ICompanyDetailView"
                           Me.TableName = ACTTableName.Company
                       Case "Act.UI.IGroupDetailView"
                           Me.TableName = ACTTableName.Group
                       Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                           Me.TableName = ACTTableName.Opportunity
                   End Select
               End If
               Using WizDialog As New wzdSelectRadioGroup(HostApplication, HostFramework, Nothing, Me.TableName, CType(7, FieldDataType), Me.FieldName, Me)

               If WizDialog.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                   ' TableName is assigned before FieldName because the FieldName setter reads
                   ' TableName to pick the descriptor and the event to subscribe to.
                   Me.TableName = WizDialog.GetTableName
                   Me.FieldName = WizDialog.GetFieldName
                   Me.Font = WizDialog.GetRadioGroup.Font
                   Me.Properties.Columns = WizDialog.GetRadioGroup.Properties.Columns
                   ' Clearing before copying means repeated wizard runs replace the options
                   ' instead of adding more.
                   Me.Properties.Items.Clear()
                   For Each item As DevExpress.XtraEditors.Controls.RadioGroupItem In WizDialog.GetRadioGroup.Properties.Items
                       Me.Properties.Items.Add(item)
                   Next
                   Me.Invalidate()

               Else
                   Return False
               End If
               End Using

               ' In the designer, the field name is shown as the control's text in place of a
               ' computed age.
               If Me.DesignMode Then
                   Me.Text = Me.FieldName
               End If
               Return True
           Catch ex As Exception
               LogError.Write(ex, "CompanyTextBox:LoadPreferences")
           End Try

           Return False
       End Function


       ''' <summary>
       ''' In the designer, any text change is overwritten with FieldName so the surface keeps
       ''' showing the bound field; at run time, text written by RefreshUI stays as set.
       ''' </summary>
       Private Sub me_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
           Try
               If Me.DesignMode Then
                   Me.Text = Me.FieldName
               End If

           Catch ex As Exception

           End Try
       End Sub

       Friend Sub SavePreferences()
           Try

           Catch ex As Exception
               LogError.Write(ex, "RichEditControlBaseGallanex:SavePreferences")
           End Try
       End Sub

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
