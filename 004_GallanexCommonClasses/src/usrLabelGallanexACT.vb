''' <summary>
''' A label control tied through designer properties to a field of the ACT! framework, with the
''' field name, table and security settings all grouped under the "ACT!" category in the property
''' grid. The three properties only store strings. ACTField offers a dropdown through a type
''' converter, and ACTSecurity opens a custom editor. The two SetLabel overloads, one for an
''' opportunity and one for a contact, first check that the field is set, not "(none)" in any letter
''' case, and that the table is set; otherwise they blank the label and return False. The
''' opportunity version looks up a field descriptor by the upper-cased column name and retries
''' against "TBL_OPPORTUNITY". The contact version looks up by data member exactly as stored. On a
''' match, the label shows the descriptor's display name (trimmed for opportunities) and fills the
''' control, and the label and its parent become transparent before True is returned. With no match,
''' False is returned and the label is left unchanged.
''' </summary>
Public Class usrLabelGallanexACT
    Private _ACTField As String = String.Empty
    Private _ACTTable As String = String.Empty
    Private _ACTSecurity As String = String.Empty

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    <System.ComponentModel.Category("ACT!"), _
     System.ComponentModel.Browsable(True), _
     System.ComponentModel.Description("Set the ACT! field "), _
     System.ComponentModel.DefaultValue(""), _
     System.ComponentModel.TypeConverterAttribute(GetType(CustomControls.ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <System.ComponentModel.Category("ACT!"), _
     System.ComponentModel.Browsable(True), _
     System.ComponentModel.Description("The users and/or teams which have privliages to this feild"), _
     System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Set the ACT! table ")> _
    Public Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal value As String)
            _ACTTable = value
        End Set
    End Property

    Public Function SetLabel(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Boolean

        If Me._ACTField.ToUpper = "(none)".ToUpper Or Me._ACTField = String.Empty Or Me._ACTTable = String.Empty Then
            Me.Label1.Text = String.Empty
            Return False
        End If

        With HostFramework
            Dim cLabel As Act.Framework.Opportunities.OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, _ACTField.ToUpper)

            If cLabel Is Nothing Then
                cLabel = Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, "TBL_OPPORTUNITY", _ACTField.ToUpper)
            End If

            If cLabel Is Nothing Then
                Return False
            Else
                Me.Label1.Visible = True
                Me.Label1.Dock = DockStyle.Fill
                Me.Label1.Text = cLabel.DisplayName.Trim

                Me.Label1.Parent.BackColor = Color.Transparent
                Me.Label1.BackColor = Color.Transparent
                Return True
            End If
        End With

    End Function

    Public Function SetLabel(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact) As Boolean

        If Me._ACTField.ToUpper = "(none)".ToUpper Or Me._ACTField = String.Empty Or Me._ACTTable = String.Empty Then
            Me.Label1.Text = String.Empty
            Return False
        End If

        With HostFramework
            Dim cLabel As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, _ACTField)

            If cLabel Is Nothing Then
                Return False
            Else
                Me.Label1.Visible = True
                Me.Label1.Dock = DockStyle.Fill
                Me.Label1.Text = cLabel.DisplayName
                Me.Label1.Parent.BackColor = Color.Transparent
                Me.Label1.BackColor = Color.Transparent
                Return True
            End If
        End With

    End Function


End Class
