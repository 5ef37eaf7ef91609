' Fills a label with the display name of an ACT! field that is chosen through designer properties.
' The two SetLabel overloads cover opportunities and contacts. Each looks up a field descriptor by
' the configured field name and copies its display name into Label1, then makes the label visible,
' docked and transparent. Both return False when the field or table is unset, or when no
' descriptor is found.
Imports Act.Framework.MutableEntities
Imports Act.Framework

Public Class usrLabelGallanexACT

    Private _ACTField As String = String.Empty
    Private _ACTTable As String = String.Empty
    Private _ACTSecurity As String = String.Empty

    Public Function SetLabel(HostFramework As Act.Framework.ActFramework _
                             , cOpportunity As Act.Framework.Opportunities.Opportunity) As Boolean
        ' "(none)" is matched case-insensitively. The table only has to be non-empty, because its
        ' value is never used in the lookup. Only this early exit clears the label text.
        If _ACTField.ToUpper = "(none)".ToUpper Or _ACTField = String.Empty Or _ACTTable = String.Empty Then
            Me.Label1.Text = String.Empty
            Return False
        End If
        Dim cODFD As Act.Framework.Opportunities.OpportunityFieldDescriptor

        cODFD = Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, _ACTField.ToUpper)
        ' If looking up the column name alone fails, the search is retried against TBL_OPPORTUNITY
        ' explicitly.
        If cODFD Is Nothing Then cODFD = Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, "TBL_OPPORTUNITY", _ACTField.ToUpper)
        ' When no descriptor is found, the label keeps whatever text and visibility it already
        ' had.
        If cODFD Is Nothing Then
            Return False
        End If

            Me.Label1.Visible = True
            Me.Label1.Dock = DockStyle.Fill
            Me.Label1.Text = cODFD.DisplayName.Trim
            ' The parent's background is also cleared, so the label blends into the hosting
            ' control.
            Me.Label1.Parent.BackColor = Color.Transparent
            Me.Label1.BackColor = Color.Transparent
            Return True
    End Function
    Public Function SetLabel(HostFramework As Act.Framework.ActFramework _
                             , cContact As Act.Framework.Contacts.Contact) As Boolean

        If _ACTField.ToUpper = "(none)".ToUpper Or _ACTField = String.Empty Or _ACTTable = String.Empty Then
            Me.Label1.Text = String.Empty
            Return False
        End If

        Dim cCFD As Act.Framework.Contacts.ContactFieldDescriptor
        ' Unlike the opportunity overload, the field name is passed without uppercasing, there is
        ' no fallback lookup, and the display name is not trimmed.
        cCFD = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, _ACTField)
        If cCFD Is Nothing Then
            Return False
        End If

        Me.Label1.Visible = True
        Me.Label1.Dock = DockStyle.Fill
        Me.Label1.Text = cCFD.DisplayName
        Me.Label1.Parent.BackColor = Color.Transparent
        Me.Label1.BackColor = Color.Transparent
        Return True
    End Function


    ''' <summary>
    ''' The value is stored and shown in the designer with a custom editor, but neither SetLabel
    ''' overload reads it.
    ''' </summary>
    <System.ComponentModel.Browsable(True) _
    , System.ComponentModel.CategoryAttribute("ACT!") _
    , System.ComponentModel.Description("The users and/or teams which have privliages to this feild")> _
   <System.ComponentModel.EditorAttribute( _
        GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(value As String)
            _ACTSecurity = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True) _
    , System.ComponentModel.CategoryAttribute("ACT!") _
    , System.ComponentModel.Description("Set the ACT! table ")> _
    Public Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(value As String)
            _ACTTable = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True) _
    , System.ComponentModel.CategoryAttribute("ACT!") _
    , System.ComponentModel.Description("Set the ACT! field ") _
    , System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(value As String)
            _ACTField = value
        End Set
    End Property

End Class
