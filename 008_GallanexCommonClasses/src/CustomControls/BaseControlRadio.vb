Imports Act.UI

Namespace CustomControls

    ''' <summary>
    ''' The radio-group kind of the field controls, written from its callers as no folder holds it
    ''' (RadioGroups.vb presets it to a table; Components' StatusGroup to the opportunity's status):
    ''' a DevExpress radio group (RadioGroup1) bound to the field Fieldname of the current record of
    ''' Tablename. The choice whose value the field holds is selected when the record changes; picking
    ''' another writes its value to the field.
    ''' </summary>
    Public Class BaseControlRadio
        Inherits System.Windows.Forms.UserControl

        Friend WithEvents RadioGroup1 As DevExpress.XtraEditors.RadioGroup

        Private ReadOnly HostApplication As ActApplication
        Private FieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor
        Private Loading As Boolean
        Private _Fieldname As String = String.Empty

        Public Sub New()
            MyBase.New()
            Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup()
            Me.RadioGroup1.Name = "RadioGroup1"
            Me.RadioGroup1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Controls.Add(Me.RadioGroup1)
            Me.Size = New System.Drawing.Size(200, 90)
            HostApplication = ActApplication.Instance
        End Sub

        ''' <summary>The record table the field belongs to.</summary>
        Public Property Tablename As ACTData.ACTTableName

        ''' <summary>The table of the control's layout.</summary>
        Public Property TableType As ACTData.ACTTableName

        ''' <summary>The parent table of the control's layout.</summary>
        Public Property TableTypeParent As ACTData.ACTTableName

        ''' <summary>Whether the designer's wizard runs when the control is dropped on a layout.</summary>
        Public Property RunDesignerWizard As Boolean = True

        ''' <summary>The field (any of its names); outside the designer it binds the group to the current record's field.</summary>
        Public Property Fieldname As String
            Get
                Return _Fieldname
            End Get
            Set(value As String)
                _Fieldname = value
                If DesignMode OrElse HostApplication Is Nothing OrElse String.IsNullOrEmpty(value) Then Exit Property
                Select Case Tablename
                    Case ACTData.ACTTableName.TBL_CONTACT, ACTData.ACTTableName.Contact
                        FieldDescriptor = Contacts.GetContactFieldDescriptorByANY(value, HostApplication.ActFramework)
                        RemoveHandler HostApplication.CurrentContactChanged, AddressOf CurrentRecordChanged
                        AddHandler HostApplication.CurrentContactChanged, AddressOf CurrentRecordChanged
                    Case ACTData.ACTTableName.TBL_COMPANY, ACTData.ACTTableName.Company
                        FieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(value, HostApplication.ActFramework)
                        RemoveHandler HostApplication.CurrentCompanyChanged, AddressOf CurrentRecordChanged
                        AddHandler HostApplication.CurrentCompanyChanged, AddressOf CurrentRecordChanged
                    Case ACTData.ACTTableName.TBL_GROUP, ACTData.ACTTableName.Group
                        FieldDescriptor = Groups.GetGroupFieldDescriptorByANY(value, HostApplication.ActFramework)
                        RemoveHandler HostApplication.CurrentGroupChanged, AddressOf CurrentRecordChanged
                        AddHandler HostApplication.CurrentGroupChanged, AddressOf CurrentRecordChanged
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY, ACTData.ACTTableName.Opportunity
                        FieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostApplication.ActFramework, value)
                        RemoveHandler HostApplication.CurrentOpportunityChanged, AddressOf CurrentRecordChanged
                        AddHandler HostApplication.CurrentOpportunityChanged, AddressOf CurrentRecordChanged
                End Select
                CurrentRecordChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The opportunity's status choices (open, won, lost, closed: 0 to 3, the keys of StatusNum), in the preferred wording.</summary>
        Public Sub setDefaultToStatusNum()
            Me.RadioGroup1.Properties.Items.Clear()
            Dim Statuses() As Act.Framework.Opportunities.OpportunityStatus = {Act.Framework.Opportunities.OpportunityStatus.Open, Act.Framework.Opportunities.OpportunityStatus.Won,
                                                                               Act.Framework.Opportunities.OpportunityStatus.Lost, Act.Framework.Opportunities.OpportunityStatus.Closed}
            For i As Integer = 0 To Statuses.Length - 1
                Dim Caption As String = Statuses(i).ToString()
                If HostApplication IsNot Nothing AndAlso HostApplication.ActFramework.IsLoggedOn Then Caption = HostApplication.ActFramework.Opportunities.GetPreferredStatusString(Statuses(i))
                Me.RadioGroup1.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(i, Caption))
            Next
        End Sub

        ''' <summary>The current record of Tablename, or Nothing.</summary>
        Private Function CurrentRecord() As Object
            Select Case Tablename
                Case ACTData.ACTTableName.TBL_CONTACT, ACTData.ACTTableName.Contact
                    Return HostApplication.ApplicationState.CurrentContact
                Case ACTData.ACTTableName.TBL_COMPANY, ACTData.ACTTableName.Company
                    Return HostApplication.ApplicationState.CurrentCompany
                Case ACTData.ACTTableName.TBL_GROUP, ACTData.ACTTableName.Group
                    Return HostApplication.ApplicationState.CurrentGroup
                Case ACTData.ACTTableName.TBL_OPPORTUNITY, ACTData.ACTTableName.Opportunity
                    Return HostApplication.ApplicationState.CurrentOpportunity
            End Select
            Return Nothing
        End Function

        ''' <summary>Selects the choice whose value the current record's field holds (none when it holds no choice's value).</summary>
        Private Sub CurrentRecordChanged(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Loading = True
                Dim Record As Object = CurrentRecord()
                Dim Value As Object = If(FieldDescriptor Is Nothing OrElse Record Is Nothing, Nothing, FieldDescriptor.GetValue(Record))
                Me.RadioGroup1.SelectedIndex = -1
                For i As Integer = 0 To Me.RadioGroup1.Properties.Items.Count - 1
                    If Value IsNot Nothing AndAlso String.Equals(Convert.ToString(Me.RadioGroup1.Properties.Items(i).Value), Convert.ToString(Value), StringComparison.OrdinalIgnoreCase) Then
                        Me.RadioGroup1.SelectedIndex = i
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "BaseControlRadio:CurrentRecordChanged")
            Finally
                Loading = False
            End Try
        End Sub

        ''' <summary>Writes the picked choice's value to the current record's field.</summary>
        Private Sub RadioGroup1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioGroup1.SelectedIndexChanged
            If Loading OrElse FieldDescriptor Is Nothing OrElse Me.RadioGroup1.SelectedIndex < 0 Then Exit Sub
            Try
                Dim Record As Object = CurrentRecord()
                If Record IsNot Nothing Then FieldDescriptor.SetValue(Record, Me.RadioGroup1.Properties.Items(Me.RadioGroup1.SelectedIndex).Value)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "BaseControlRadio:SetValue")
            End Try
        End Sub

    End Class

End Namespace
