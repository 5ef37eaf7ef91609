' Provides a user control whose label shows the display name of an ACT! opportunity or contact
' field chosen at design time. ACTField and ACTTable are set in the property grid. The caller then
' passes the running ActFramework and an opportunity or contact to a SetLabel overload. That
' overload looks up the field's descriptor and shows its display name on a transparent background.
' Each overload returns True only when a descriptor is found.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Events
Imports Act.Framework.Interfaces
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Utilities.File
Imports Gallanex.Common.Classes.CustomControls

''' <summary>
''' Wraps a LabelGallanex whose caption SetLabel replaces with the display name of the field named in
''' ACTField.
''' </summary>
Public Class usrLabelGallanexACT
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Holds the field key; an empty value or "(none)" in any letter case makes SetLabel clear the
    ''' label.
    ''' </summary>
    Dim _ACTField As String = String.Empty

    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Description("Set the ACT! field ")> _
    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    ''' <summary>
    ''' SetLabel only checks that this is not empty.
    ''' </summary>
    Dim _ACTTable As String = String.Empty
    <System.ComponentModel.Description("Set the ACT! table ")> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal Value As String)
            _ACTTable = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class reads ACTSecurity.
    ''' </summary>
    Dim _ACTSecurity As String = String.Empty
    <System.ComponentModel.Category("ACT!")> _
     <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Description("The users and/or teams which have privliages to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property

    Public Overloads Function SetLabel(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Boolean
        ' A missing field or table clears the caption and returns False. A field that is not found
        ' below also returns False but leaves the previous caption in place.
        If _ACTField.ToUpper = "(none)".ToUpper Or _ACTField = String.Empty Or _ACTTable = String.Empty Then
            Me.Label1.Text = String.Empty
            Return False
        End If

        ' The lookup is first by the upper-cased column name alone, then retried with the fixed
        ' table name TBL_OPPORTUNITY.
        Dim cFD As Act.Framework.Opportunities.OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, _ACTField.ToUpper)

        If cFD Is Nothing Then
            cFD = Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, "TBL_OPPORTUNITY", _ACTField.ToUpper)
        End If

        If cFD Is Nothing Then
            Return False
        Else
            Me.Label1.Visible = True
            Me.Label1.Dock = DockStyle.Fill
            Me.Label1.Text = cFD.DisplayName.Trim
            ' Label1 must already have a parent, and that parent is made transparent too.
            Me.Label1.Parent.BackColor = Color.Transparent
            Me.Label1.BackColor = Color.Transparent
            Return True
        End If
    End Function

    Public Overloads Function SetLabel(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact) As Boolean
        If _ACTField.ToUpper = "(none)".ToUpper Or _ACTField = String.Empty Or _ACTTable = String.Empty Then
            Me.Label1.Text = String.Empty
            Return False
        End If

        ' Contact fields are looked up by data member with _ACTField in its original case, and the
        ' display name is shown without trimming.
        Dim cFD As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, _ACTField)

        If cFD Is Nothing Then
            Return False
        Else
            Me.Label1.Visible = True
            Me.Label1.Dock = DockStyle.Fill
            Me.Label1.Text = cFD.DisplayName
            Me.Label1.Parent.BackColor = Color.Transparent
            Me.Label1.BackColor = Color.Transparent
            Return True
        End If
    End Function
End Class
