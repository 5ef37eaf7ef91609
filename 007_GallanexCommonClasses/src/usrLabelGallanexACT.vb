' Shows the display name of an ACT! field in the control's inner label. The field, table and
' security values are set as designer properties. A host then calls the SetLabel overload that
' matches its record type, opportunity or contact, passing the framework. Each overload looks up a
' field descriptor and, if one is found, fills and docks the label, then returns whether it did.
Imports Gallanex.Common.Classes.CustomControls
Imports System.ComponentModel
Imports Act.Framework.Opportunities
Imports Act.Framework
Imports Act.Framework.Contacts

Public Class usrLabelGallanexACT
    Private _ACTField As String = String.Empty
    Private _ACTTable As String = String.Empty
    Private _ACTSecurity As String = String.Empty

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Stored as entered; the type converter offers a field list in the property grid, and "(none)"
    ''' means no field is bound.
    ''' </summary>
    <Category("ACT!"), _
           Browsable(True), _
           DefaultValue(""), _
           TypeConverter(GetType(CustomControls.ACTCustomTableFieldList)), _
           System.ComponentModel.Description("Set the ACT! field ")> _
    Public Property ACTField() As String
        Set(ByVal value As String)
            _ACTField = value
        End Set
        Get
            Return _ACTField
        End Get
    End Property


    ''' <summary>
    ''' Edited in the designer through a form-based UITypeEditor rather than typed directly.
    ''' </summary>
    <Category("ACT!"), _
       Browsable(True), _
       System.ComponentModel.Description("The users and/or teams which have privliages to this feild"), _
       Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor)) _
       > _
Public Property ACTSecurity() As String
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
        Get
            Return _ACTSecurity
        End Get
    End Property

    <Category("ACT!"), _
           Browsable(True), _
           System.ComponentModel.Description("Set the ACT! table ")> _
    Public Property ACTTable() As String
        Set(ByVal value As String)
            _ACTTable = value
        End Set
        Get
            Return _ACTTable

        End Get
    End Property


    Public Function SetLabel(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Boolean

        ' The "(none)" match ignores case, so "(None)" also counts. ACTTable must only be
        ' non-empty here. An unconfigured control clears the label so no stale caption stays.
        If ((_ACTField.ToUpper = "(none)".ToUpper) Or (_ACTField = String.Empty) Or _ACTTable = String.Empty) Then
            Label1.Text = String.Empty
            Return False
        End If


        ' Looks up the upper-cased column name first, then retries scoped to TBL_OPPORTUNITY. If
        ' both miss, it returns False and leaves the label text as it was.
        Dim cFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, _ACTField.ToUpper)

        If cFieldDescriptor Is Nothing Then
            cFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, "TBL_OPPORTUNITY", _ACTField.ToUpper)
        End If

        If cFieldDescriptor Is Nothing Then
            Return False
        Else
            Label1.Visible = True
            Label1.Dock = DockStyle.Fill
            Label1.Text = cFieldDescriptor.DisplayName.Trim
            Me.Label1.Parent.BackColor = Color.Transparent
            Me.Label1.BackColor = Color.Transparent
            Return True

        End If
    End Function
    Public Function SetLabel(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact) As Boolean

        If ((_ACTField.ToUpper = "(none)".ToUpper) Or (_ACTField = String.Empty) Or _ACTTable = String.Empty) Then
            Label1.Text = String.Empty
            Return False
        End If

        ' Unlike the opportunity overload, the name is passed unchanged and matched by data
        ' member, with one lookup and an untrimmed display name.
        Dim cFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, _ACTField)

        If cFieldDescriptor Is Nothing Then
            Return False
        Else
            Label1.Visible = True
            Label1.Dock = DockStyle.Fill
            Label1.Text = cFieldDescriptor.DisplayName
            Me.Label1.Parent.BackColor = Color.Transparent
            Me.Label1.BackColor = Color.Transparent
            Return True

        End If
    End Function

End Class
