' Supplies layout-designer controls for the host application: DateLabel, a bordered label that
' shows one date, date-time or time field of the current contact, company, group or opportunity,
' plus a plain LabelLabel and two string converters that feed the property grid. DateLabel's
' FieldName setter drives everything: it resolves a field descriptor for the chosen TableName and
' hooks the host's current-record events to RefreshUI and to Math_CurrentContactChanged.
' Math_CurrentContactChanged then hooks FieldChanged on the current record, so field edits also
' refresh the text. RefreshUI picks the descriptor by the current view name and formats the value
' through GetDate using FormatString. TableName has to hold the right table before FieldName is
' assigned, and Me_Disposed undoes every subscription.
Imports System.ComponentModel
Imports Act.UI
Imports Act.Framework.Database
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Act.Framework.Contacts
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Preferences
Imports Act.Framework.MutableEntities
Imports DevExpress.XtraPivotGrid
Imports Act.UI.LayoutDesigner
Imports Act.Shared.ComponentModel
Imports Gallanex.Common.Classes.Preferences_Component


''' <summary>
''' The Text of this label is recomputed from the current record, not typed by the user.
''' Implementing IHostControlBoundComponent lets the host treat the label itself as its host
''' control.
''' </summary>
<LayoutToolboxItemFriendlyName()>
<CustomControl(False)> Public Class DateLabel
    Inherits System.Windows.Forms.Label
    Implements Act.Shared.ComponentModel.IHostControlBoundComponent
    ''' <summary>
    ''' Both are captured once in the constructor from ActApplication.Instance, and every handler
    ''' reads the current view and the current records through them.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Holds either one of the keywords Date or Date and Time, which GetDate matches without regard
    ''' to case, or a .NET date format string. The grid offers choices from ACTTableDateFormat but
    ''' also accepts typed text.
    ''' </summary>
    <Browsable(True), Category("Data"), Description("Set the format of the date field"), TypeConverter(GetType(Gallanex.Common.Components.ACTTableDateFormat))> Public Property FormatString As String
        Get
            Return _FormatString
        End Get
        Set(value As String)
            _FormatString = value
        End Set
    End Property

    ''' <summary>
    ''' The FieldName setter reads this to choose which descriptor lookup and which current-record
    ''' event to use, so it must be set first.
    ''' </summary>
    <Browsable(True), Category("Data")> Public Property TableName As ACTTableName
        Get
            Return _TableName
        End Get
        Set(value As ACTTableName)
            _TableName = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning this does the binding, not just storage, and the binding is redone on each
    ''' assignment by the designer or by LoadPreferences.
    ''' </summary>
    <Browsable(True), Category("Data"), Description("Set the ACT! table to bind to"), TypeConverter(GetType(Gallanex.Common.Components.ACTTableDateFieldListDate))> Public Property FieldName As String
        Get
            Return _FieldName
        End Get
        Set(value As String)
            _FieldName = value
            Try
                ' Each assignment drops the earlier binding and binds the field again.
                Me_Disposed()
                ' Clearing all four leaves at most one descriptor set after the Select below, so
                ' RefreshUI cannot read a binding left over from an earlier table.
                ContactFieldDescriptor = Nothing
                CompanyFieldDescriptor = Nothing
                GroupFieldDescriptor = Nothing
                OpportunityFieldDescriptor = Nothing
                If ContactFieldDescriptor Is Nothing And CompanyFieldDescriptor Is Nothing And GroupFieldDescriptor Is Nothing And OpportunityFieldDescriptor Is Nothing Then
                    ' One table branch runs. Each resolves the descriptor by name and subscribes
                    ' both stored delegates to that table's current-record event. A TableName
                    ' outside these four leaves every descriptor Nothing, so RefreshUI never
                    ' changes the Text.
                    Select Case TableName


                        Case ACTData.ACTTableName.Contact
                            ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(value, HostFramework)
                            AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
                        Case ACTData.ACTTableName.Company
                            CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(value, HostFramework)
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler
                        Case ACTData.ACTTableName.Group
                            GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY(value, HostFramework)
                            AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler
                        Case ACTData.ACTTableName.Opportunity
                            OpportunityFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, value)
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler
                    End Select

                    ' Me_Disposed above removed them first, so they are not stacked by
                    ' repeated FieldName assignments.
                    AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
                    AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
                    AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
                    AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
                End If
            Catch ex As Exception
                ' A failure is only logged, and whatever part of the unbinding and binding ran
                ' before the exception stays in place.
                LogError.Write(ex, "DateLabel:SET_FieldName")
            End Try
        End Set
    End Property

    Private Sub UpdateField(ByVal txt As String)
        Try

        Catch ex As Exception
            LogError.Write(ex, "DateLabel:UpdateField")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every current-record change for the bound table. For the record type that matches
    ''' the current view, it removes and then re-adds Master_FieldChanged on that record's Fields,
    ''' so edits to the new record reach the label. Removing first keeps repeated changes to the
    ''' same record from stacking the handler.
    ''' </summary>
    Private Sub Math_CurrentContactChanged(ByVal sender As Object, ByVal e As System.EventArgs)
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
    ''' Receives the changed field's name from the current record's Fields collection. The name is
    ''' upper-cased and trimmed, then compared with the Name of the descriptor for the current
    ''' view's table. The label refreshes only on an exact match. If that descriptor is Nothing,
    ''' reading Name throws and the catch just logs it.
    ''' </summary>
    Private Sub Master_FieldChanged(ByVal changedField As String)
        Try
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"


                    If changedField.ToUpper.Trim = ContactFieldDescriptor.Name Then
                        RefreshUI()
                    End If


                Case "Act.UI.ICompanyDetailView"
                    If changedField.ToUpper.Trim = CompanyFieldDescriptor.Name Then
                        RefreshUI()
                    End If
                Case "Act.UI.IGroupDetailView"
                    If changedField.ToUpper.Trim = GroupFieldDescriptor.Name Then
                        RefreshUI()
                    End If
                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    If changedField.ToUpper.Trim = OpportunityFieldDescriptor.Name Then
                        RefreshUI()
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "DateLabel:Math_FieldChanged")

        End Try
    End Sub

    ''' <summary>
    ''' Chooses the branch by the current view name, not by TableName, so the label updates only in
    ''' the listed views and keeps its old Text anywhere else. In each branch, a Nothing value or a
    ''' non-date field type gives an empty Text. Otherwise the value goes through GetDate.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    If ContactFieldDescriptor IsNot Nothing Then

                        ' Comparing an Object with = Nothing is late-bound. It is true for a null
                        ' value and also for a boxed default value such as DateTime.MinValue, so
                        ' both show as blank.
                        If ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact) = Nothing Then
                            Me.Text = String.Empty
                        Else

                            Select Case ContactFieldDescriptor.ACTFieldType

                                Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time
                                    Me.Text = GetDate(ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact))
                                Case Else
                                    Me.Text = String.Empty
                            End Select
                        End If
                    End If

                Case "Act.UI.ICompanyDetailView"
                    If CompanyFieldDescriptor IsNot Nothing Then
                        If CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany) = Nothing Then
                            Me.Text = String.Empty
                        Else

                            Select Case CompanyFieldDescriptor.ACTFieldType

                                Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time
                                    Me.Text = GetDate(CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany))
                                Case Else
                                    Me.Text = String.Empty
                            End Select
                        End If

                    End If

                Case "Act.UI.IGroupDetailView"
                    If GroupFieldDescriptor IsNot Nothing Then
                        If GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup) = Nothing Then
                            Me.Text = String.Empty
                        Else

                            Select Case GroupFieldDescriptor.ACTFieldType

                                Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time
                                    Me.Text = GetDate(GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup))
                                Case Else
                                    Me.Text = String.Empty
                            End Select
                        End If

                    End If
                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"

                    If Not OpportunityFieldDescriptor Is Nothing Then
                        ' Only the opportunity branch checks that a current record exists before
                        ' reading it. The value is then read once for each test and once more for
                        ' display.
                        If HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                            Me.Text = String.Empty
                        ElseIf OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity) = Nothing Then
                            Me.Text = String.Empty
                        ElseIf OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity) = #12/31/9999# Then
                            Me.Text = String.Empty
                        Else

                            Select Case OpportunityFieldDescriptor.ACTFieldType

                                Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time
                                    Me.Text = GetDate(OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity))
                                Case Else
                                    Me.Text = String.Empty
                            End Select
                        End If
                    End If

            End Select
        Catch ex As Exception
            LogError.Write(ex, "DateLabel:RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' Turns a field value into display text using FormatString. Only the two keywords are matched
    ''' case-insensitively, through the upper-cased copy. Case Else passes the original text to
    ''' ToString, where case matters: MM is month and mm is minutes. For example, the format
    ''' yyyy-MM-dd falls to Case Else and gives year, month and day joined by dashes.
    ''' </summary>
    Private Function GetDate(ByVal DOfB As Object) As String

        Try

            If Me.FormatString <> String.Empty Then
                Dim z As String = Me.FormatString.ToUpper
                Select Case z

                    Case "DATE"
                        ' This short date is not returned here. Control leaves the Select and
                        ' reaches the final Return, which builds the same short date again.
                        Dim sFormatted = Convert.ToDateTime(DOfB).ToShortDateString

                    Case "DATE AND TIME"
                        ' g is the standard general pattern: the current culture's short date
                        ' followed by its short time.
                        Dim sFormatted = Convert.ToDateTime(DOfB).ToString("g")
                        Return sFormatted

                    Case Else
                        Dim sFormatted = Convert.ToDateTime(DOfB).ToString(Me.FormatString)
                        Return sFormatted
                End Select

            Else
                Dim sFormatted = Convert.ToDateTime(DOfB).ToShortDateString
                Return sFormatted
            End If

        Catch ex As Exception
            ' An invalid format string lands here and the short date is used instead. If the value
            ' itself cannot convert, this line throws again and the caller's catch logs the error.
            Return Convert.ToDateTime(DOfB).ToShortDateString
        End Try

        Return Convert.ToDateTime(DOfB).ToShortDateString
    End Function

    Public Sub New()
        MyBase.New()
        ' HostApplication and HostFramework come from whatever host instance exists when the label
        ' is created.
        HostApplication = ActApplication.Instance
        HostFramework = ActApplication.Instance.ActFramework
        Me.Font = New Font("Arial", 10)
        Me.BorderStyle = BorderStyle.FixedSingle
        ' Paint serves as a one-time hook for the first display: me_paint detaches itself and runs
        ' the initial RefreshUI.
        AddHandler Me.Paint, AddressOf me_paint
    End Sub

    Private _FormatString As String
    Private _TableName As ACTTableName

    Private _FieldName As String
    Private _PreferencesComponent As Preferences_Component
    ''' <summary>
    ''' These four descriptors hold the binding, and after a FieldName assignment at most one of
    ''' them is set.
    ''' </summary>
    Private ContactFieldDescriptor As ContactFieldDescriptor
    Private CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
    Private GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
    Private OpportunityFieldDescriptor As MutableEntityFieldDescriptor

    Private Sub me_paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Removing the handler first means only the first paint reads the field. Later updates
        ' come from the record and field-change events.
        RemoveHandler Me.Paint, AddressOf me_paint
        Try
            RefreshUI()

        Catch ex As Exception
            LogError.Write(ex, "me_paint:RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on Disposed and also at the start of every FieldName assignment, so it is called
    ''' repeatedly. Removing a delegate that was never added does nothing. It detaches from all four
    ''' tables because it does not track which one was bound, and the null checks skip records that
    ''' do not currently exist.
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
        If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
            RemoveHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged
        End If
        If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
            RemoveHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
        End If
        If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
            RemoveHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
        End If
        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
            RemoveHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged
        End If
    End Sub

    ''' <summary>
    ''' These are kept as fields so that AddHandler and RemoveHandler use the same delegate
    ''' instances. Neither target has EventHandler's exact signature, so AddressOf builds a
    ''' relaxed-delegate wrapper. A second AddressOf would build a new wrapper that does not match
    ''' the one added, and the handler would stay attached.
    ''' </summary>
    Dim RefreshListDetailsEventHandler As EventHandler = AddressOf RefreshUI
    Dim RefreshDetailsEventHandler As EventHandler = AddressOf Math_CurrentContactChanged

    ''' <summary>
    ''' The label acts as its own host control. Reading returns Me. Assigning Nothing or Me is
    ''' accepted and ignored, and assigning any other control throws.
    ''' </summary>
    Public Property HostControl As System.Windows.Forms.Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
        Get
            Return Me
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            If value IsNot Nothing Then
                If Not Me Is value Then Throw New Exception("Not implemented at this time.")
            End If
        End Set
    End Property
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "I- Label Date"
        End Get
    End Property

    ''' <summary>
    ''' Runs the field picker only for a named label that has no FieldName yet. If TableName still
    ''' holds Contact, it is replaced by the table matching the current view, so the wizard lists
    ''' that table's date fields. OK applies table, field and format. Cancel greys the label and
    ''' returns False. Unnamed or already bound labels return True unchanged, and an exception is
    ''' logged and returns False.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
        Try

            If Me.Name <> String.Empty Then
                If FieldName = String.Empty Then
                    If TableName = ACTTableName.Contact Then
                        Select Case HostApplication.CurrentViewName
                            Case "Act.UI.IContactDetailView"
                                TableName = ACTTableName.Contact

                            Case "Act.UI.ICompanyDetailView"
                                Me.TableName = ACTTableName.Company
                            Case "Act.UI.IGroupDetailView"
                                TableName = ACTTableName.Group
                            Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                                TableName = ACTTableName.Opportunity
                        End Select

                    End If
                    ' Using disposes the wizard form whichever button closes it.
                    Using w As New wzdSelectDateField(HostApplication, HostFramework, TableName, FieldDataType.Date, False, False)
                    If w.ShowDialog(HostApplication) = System.Windows.Forms.DialogResult.OK Then
                        ' TableName is assigned first, so the FieldName setter resolves the
                        ' descriptor against the table chosen in the wizard.
                        Me.TableName = w.GetTableName
                        Me.FieldName = w.GetFieldName

                        Me.FormatString = w.GetFormatString
                    Else
                        Me.BackColor = Color.Gray
                        Return False
                    End If
                    End Using

                End If
            End If

            ' In the designer the label shows the field name instead of a value, so the layout
            ' author can see what is bound.
            If Me.DesignMode Then
                Me.Text = FieldName
            End If

            Return True
        Catch ex As Exception
            LogError.Write(ex, "CompanyTextBox:LoadPreferences")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any text set in design mode is replaced with FieldName, so RefreshUI or any other assignment
    ''' cannot replace the field name on the design surface.
    ''' </summary>
    Private Sub me_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        Try
            If Me.DesignMode Then
                Me.Text = FieldName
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
End Class


''' <summary>
''' Reports that FieldName has standard values but does not override GetStandardValues, so any list
''' comes from the base converter.
''' </summary>
Friend Class ACTTableDateFieldListDate
    Inherits StringConverter


    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Feeds the FormatString drop-down. GetStandardValuesExclusive is not overridden, so formats typed
''' in that are not on the list are still accepted.
''' </summary>
Friend Class ACTTableDateFormat
    Inherits StringConverter
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Builds the list fresh on each call: the two keywords GetDate recognises, plus standard and
    ''' custom .NET date patterns. If the grid is editing something other than a DateLabel, casting
    ''' context.Instance throws, and the single entry error is returned.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Try


            Dim s As DateLabel = context.Instance
            Dim tn As ACTData.ACTTableName = s.TableName

            Dim a As New System.Collections.ArrayList
            a.Add("Date")
            a.Add("Date and Time")

            a.Add("MMMM dd, yyyy")
            a.Add("dddd, MMMM dd, yyyy")
            a.Add("f")
            a.Add("F")
            a.Add("t")
            a.Add("T")
            a.Add("r")
            a.Add("s")
            a.Add("yyyy-MM-dd")
            a.Add("m")
            a.Add("Y")
            a.Add("yyyy")
            a.Add("yy")
            a.Add("MMM")
            a.Add("MMM dd")
            a.Add("MMM, yyyy")
            a.Add("MM-yyyy")
            a.Add("dd")
            a.Add("MM")
            a.Add("ddd")
            a.Add("dddd")

            ' ArrayList.Sort uses the default comparer, so the keywords and patterns are mixed in
            ' alphabetical order rather than grouped.
            a.Sort()
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(a)
        Catch ex As Exception
            LogError.Write(ex, "ACTTableDateFieldListDate:GetStandardValues")
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"error"})
        End Try
    End Function
End Class
''' <summary>
''' A label with a transparent background and the same Arial 10 font as DateLabel, meant for static
''' captions.
''' </summary>
<LayoutToolboxItemFriendlyName()>
<CustomControl(False)> Public Class LabelLabel
    Inherits System.Windows.Forms.Label
    Public Sub New()
        MyBase.New()
        Me.Font = New Font("Arial", 10)
        Me.BackColor = Color.Transparent
    End Sub
    Private Sub me_paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        RemoveHandler Me.Paint, AddressOf me_paint
        Try


        Catch ex As Exception
            LogError.Write(ex, "me_paint:RefreshUI")
        End Try
    End Sub
    Private Sub ddd() Handles Me.DoubleClick

        Dim s As String = ""

    End Sub

    Private Sub me_MouseClick() Handles Me.MouseClick
        Dim s As String = ""
    End Sub

    Private Sub me_MouseDoubleClick() Handles Me.MouseDoubleClick
        Dim s As String = ""
    End Sub

End Class
