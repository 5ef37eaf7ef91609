' Shows the display name of a configured ACT! field in Label1, for an opportunity or a contact.
' ACTField and ACTTable are set in the designer. Each SetLabel overload looks up the field's
' descriptor through the host framework, then fills and docks the label and makes it and its
' parent transparent. It returns True only when a descriptor is found.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls

Public Class usrLabelGallanexACT

#Region " Properties "

    ''' <summary>
    ''' The designer offers field names through this converter. "(none)" in any letter case counts
    ''' as no field.
    ''' </summary>
    <Category("ACT!"), Browsable(True), _
            Description("Set the ACT! field "), _
            DefaultValue(""), _
            TypeConverter(GetType(ACTCustomTableFieldList))> Public Property ACTField As String = String.Empty

    <Category("ACT!"), Browsable(True), _
            Description("Set the ACT! table ")> Public Property ACTTable As String = String.Empty

    <Category("ACT!"), Browsable(True), _
            Description("The users and/or teams which have privliages to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property ACTSecurity As String = String.Empty

    Overloads Function SetLabel(ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity) As Boolean
        ' If no field or table is set, the label is cleared and the method returns False without
        ' any lookup.
        If _ACTField.ToUpper = "(none)".ToUpper Or _ACTField = String.Empty Or _ACTTable = String.Empty Then
            Me.Label1.Text = String.Empty
            Return False
        Else
            Dim ofd As OpportunityFieldDescriptor
            ofd = Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, _ACTField.ToUpper)
            ' If the bare column-name lookup finds nothing, it is retried qualified with the
            ' "TBL_OPPORTUNITY" table.
            If ofd Is Nothing Then ofd = Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, "TBL_OPPORTUNITY", _ACTField.ToUpper)
            If ofd Is Nothing Then
                ' When no descriptor is found, the label's earlier text is left in place rather
                ' than cleared.
                Return False
            Else
                Me.Label1.Visible = True
                Me.Label1.Dock = DockStyle.Fill
                Me.Label1.Text = ofd.DisplayName.Trim
                Me.Label1.Parent.BackColor = Color.Transparent
                Me.Label1.BackColor = Color.Transparent
                Return True
            End If
        End If
    End Function
    Overloads Function SetLabel(ByVal HostFramework As ActFramework, ByVal cContact As Contact) As Boolean
        If _ACTField.ToUpper = "(none)".ToUpper Or _ACTField = String.Empty Or _ACTTable = String.Empty Then
            Me.Label1.Text = String.Empty
            Return False
        Else
            ' Unlike the opportunity overload, this looks up the field by data member, uses the
            ' name without uppercasing and has no table fallback.
            Dim cfd As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, _ACTField)
            If cfd Is Nothing Then
                Return False
            Else
                Me.Label1.Visible = True
                Me.Label1.Dock = DockStyle.Fill
                Me.Label1.Text = cfd.DisplayName
                Me.Label1.Parent.BackColor = Color.Transparent
                Me.Label1.BackColor = Color.Transparent
                Return True
            End If
        End If
    End Function

#End Region

End Class
