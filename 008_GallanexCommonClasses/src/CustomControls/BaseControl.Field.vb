Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Lookups
Imports Gallanex.Common.Utilities

Namespace CustomControls
    ''' <summary>
    ''' The part of BaseControl that no folder holds, written from its callers in BaseControl.2-.6,
    ''' the designer wizard (wzdSelectProgressBar) and the forms that set these properties: the
    ''' field options over the fields BaseControl.vb and BaseControl.3.vb declare, the binding of
    ''' FieldName to its ACT! field descriptor, and the record and form handlers.
    ''' </summary>
    Partial Public Class BaseControl

#Region " Field options "

        Public Property hasPickList As Boolean
            Get
                Return _hasPickList
            End Get
            Set(value As Boolean)
                _hasPickList = value
            End Set
        End Property

        Public Property isMultiSelect As Boolean
            Get
                Return _isMultiSelect
            End Get
            Set(value As Boolean)
                _isMultiSelect = value
            End Set
        End Property

        ''' <summary>Read-only fields show no drop-down or calendar button (PopulatePickList) and take no typing.</summary>
        Public Property isReadOnly As Boolean
            Get
                Return _isReadOnly
            End Get
            Set(value As Boolean)
                _isReadOnly = value
                TextBox1.ReadOnly = value
                TextEdit1.Properties.ReadOnly = value
                DateEdit1.Properties.ReadOnly = value
                LookUpEdit1.Properties.ReadOnly = value
                HyperLinkEdit1.Properties.ReadOnly = value
            End Set
        End Property

        Public Property ShowAsPercentage As Boolean
            Get
                Return _isPercentage
            End Get
            Set(value As Boolean)
                _isPercentage = value
            End Set
        End Property

        Public Property HideSeparators As Boolean
            Get
                Return _hideSeparators
            End Get
            Set(value As Boolean)
                _hideSeparators = value
            End Set
        End Property

        Public Property GenerateOnNew As Boolean
            Get
                Return _generateOnNew
            End Get
            Set(value As Boolean)
                _generateOnNew = value
            End Set
        End Property

        Public Property GenerateRandomText As Boolean
            Get
                Return _generateRandomText
            End Get
            Set(value As Boolean)
                _generateRandomText = value
            End Set
        End Property

        Public Property GenerateRandomLength As Long
            Get
                Return _generateRandomLength
            End Get
            Set(value As Long)
                _generateRandomLength = value
            End Set
        End Property

        Public Property UsePhoneMask As Boolean
            Get
                Return _UsePhoneMask
            End Get
            Set(value As Boolean)
                _UsePhoneMask = value
            End Set
        End Property

        Public Property PhoneMask As String
            Get
                Return _phoneMask
            End Get
            Set(value As String)
                _phoneMask = value
            End Set
        End Property

        Public Property UsePhoneHyperLink As Boolean
            Get
                Return _UsePhoneHyperLink
            End Get
            Set(value As Boolean)
                _UsePhoneHyperLink = value
            End Set
        End Property

        Public Property OpenRecordHistory As Boolean
            Get
                Return _OpenRecordHistory
            End Get
            Set(value As Boolean)
                _OpenRecordHistory = value
            End Set
        End Property

        Public Property ShowIndicator As Boolean
            Get
                Return _showIndicator
            End Get
            Set(value As Boolean)
                _showIndicator = value
                PanelIndicator.Visible = value
            End Set
        End Property

        Public Property DisplayCompanyAfterContact As Boolean
            Get
                Return _DisplayCompanyAfterContact
            End Get
            Set(value As Boolean)
                _DisplayCompanyAfterContact = value
            End Set
        End Property

        Public Property TimerIncrements As TimerIncrements
            Get
                Return _TimerIncrements
            End Get
            Set(value As TimerIncrements)
                _TimerIncrements = value
            End Set
        End Property

        Public Property TimerRoundUp As Integer
            Get
                Return _TimerRoundUp
            End Get
            Set(value As Integer)
                _TimerRoundUp = value
            End Set
        End Property

        Public Property TimerStartOnOpen As Boolean
            Get
                Return _TimerStartOnOpen
            End Get
            Set(value As Boolean)
                _TimerStartOnOpen = value
            End Set
        End Property

        ''' <summary>The TabControlGallanex whose page follows this field's value (UpdateTabControlPage).</summary>
        Public Property TabControlName As String
            Get
                Return _tabcontrolname
            End Get
            Set(value As String)
                _tabcontrolname = value
            End Set
        End Property

        Public Property TabControlShowTabs As String
            Get
                Return _tabcontrolshowtabs
            End Get
            Set(value As String)
                _tabcontrolshowtabs = value
            End Set
        End Property

        ''' <summary>The picker types show the "..." button (Button1_Click).</summary>
        Public Property TextBoxType As TextBoxType
            Get
                Return _textBoxType
            End Get
            Set(value As TextBoxType)
                _textBoxType = value
                Button1.Visible = (value = TextBoxType.FilePicker OrElse value = TextBoxType.FolderPicker)
            End Set
        End Property

        Public Property PanelType As PanelType
            Get
                Return _panelType
            End Get
            Set(value As PanelType)
                _panelType = value
            End Set
        End Property

        ''' <summary>A list of "Value" and "Display" columns that replaces the field's pick list (PopulatePickList).</summary>
        <System.ComponentModel.Browsable(False)>
        Public Property CustomPickListDT As System.Data.DataTable
            Get
                Return _customPickList
            End Get
            Set(value As System.Data.DataTable)
                _customPickList = value
            End Set
        End Property

        Public Property PickListExcelFile As String
            Get
                Return _PickListExcelFile
            End Get
            Set(value As String)
                _PickListExcelFile = value
            End Set
        End Property

        Public Property PickListExcelSheetName As String
            Get
                Return _PickListExcelSheetName
            End Get
            Set(value As String)
                _PickListExcelSheetName = value
            End Set
        End Property

        Public Property PickListCascadeTable As String
            Get
                Return _PickListCascadeTable
            End Get
            Set(value As String)
                _PickListCascadeTable = value
            End Set
        End Property

        Public Property PickListPosition As Integer
            Get
                Return _PickListPosition
            End Get
            Set(value As Integer)
                _PickListPosition = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        Public Property Preferences As Preferences_Impact
            Get
                Return _preferences
            End Get
            Set(value As Preferences_Impact)
                _preferences = value
            End Set
        End Property

#End Region

#Region " Field binding "

        ''' <summary>The descriptor of the bound field (Nothing until the field is bound).</summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property getDBFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor
            Get
                BindField()
                Return DBFieldDescriptor
            End Get
        End Property

        ''' <summary>The descriptor of the field FieldNameDescription names: where a pick list's description is written (SetValue).</summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property DBFieldDescriptorDescription As Act.Framework.ComponentModel.DBFieldDescriptor
            Get
                If _DBFieldDescriptorDescription Is Nothing AndAlso Not String.IsNullOrEmpty(FieldNameDescription) Then
                    _DBFieldDescriptorDescription = FindFieldDescriptor(FieldNameDescription)
                End If
                Return _DBFieldDescriptorDescription
            End Get
        End Property

        ''' <summary>The attributes of the bound field (its pick-list options), or Nothing when the field is unresolved.</summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property AttributeCollection As FieldDescriptor.FieldDescriptorAttributeCollection
            Get
                If DBFieldDescriptor Is Nothing OrElse HostFramework Is Nothing Then Return Nothing
                Dim recordType As RecordType
                Select Case TableTypeActive
                    Case ACTData.ACTTableName.TBL_CONTACT, ACTData.ACTTableName.LST_CONTACT
                        recordType = RecordType.Contact
                    Case ACTData.ACTTableName.TBL_COMPANY, ACTData.ACTTableName.LST_COMPANY
                        recordType = RecordType.Company
                    Case ACTData.ACTTableName.TBL_GROUP, ACTData.ACTTableName.LST_GROUP
                        recordType = RecordType.Group
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY, ACTData.ACTTableName.LST_OPPORTUNITY
                        recordType = RecordType.Opportunity
                    Case Else
                        Return Nothing
                End Select
                Dim field As FieldDescriptor = HostFramework.Fields.GetFields(recordType)(DBFieldDescriptor.DisplayName)
                If field Is Nothing Then Return Nothing
                Return field.Attributes
            End Get
        End Property

        ''' <summary>The descriptor of a field of this control's table, found by any of its names.</summary>
        Private Function FindFieldDescriptor(ByVal name As String) As Act.Framework.ComponentModel.DBFieldDescriptor
            Try
                Select Case TableTypeActive
                    Case ACTData.ACTTableName.TBL_CONTACT, ACTData.ACTTableName.LST_CONTACT
                        Return Contacts.GetContactFieldDescriptorByANY(name, HostFramework)
                    Case ACTData.ACTTableName.TBL_COMPANY, ACTData.ACTTableName.LST_COMPANY
                        Return Companies.GetCompanyFieldDescriptorByANY(name, HostFramework)
                    Case ACTData.ACTTableName.TBL_GROUP, ACTData.ACTTableName.LST_GROUP
                        Return Groups.GetGroupFieldDescriptorByANY(name, HostFramework)
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY, ACTData.ACTTableName.LST_OPPORTUNITY
                        Return Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, name)
                    Case ACTData.ACTTableName.TBL_CUSTOM
                        If EntityManager IsNot Nothing Then Return CustomSubEntity.GetDBFieldDescriptorByANYString(name, EntityManager)
                    Case ACTData.ACTTableName.TBL_ACTIVITY
                        Return Activities.GetActivityMutableFieldDescriptor(name, HostFramework)
                End Select
            Catch ex As Exception
                LogError.Write(ex, "BaseControl:FindFieldDescriptor")
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Binds FieldName to its field (once): the field's type picks the editor shown, a
        ''' read-only field stays read-only, and the pick list is filled.
        ''' </summary>
        Private Sub BindField()
            If DBFieldDescriptor IsNot Nothing OrElse Not isBound Then Exit Sub
            If FieldName = String.Empty OrElse FieldName = unSelectedFieldName OrElse TableType = ACTData.ACTTableName.NONE Then Exit Sub
            If HostFramework Is Nothing Then Exit Sub
            DBFieldDescriptor = FindFieldDescriptor(FieldName)
            If DBFieldDescriptor Is Nothing Then Exit Sub
            ActFieldDataType = DBFieldDescriptor.ACTFieldType
            defaultFieldDataType = ActFieldDataType
            If DBFieldDescriptor.IsReadOnly Then isReadOnly = True
            If Label1.Text = String.Empty Then Label1.Text = Me.ACTField
            PopulatePickList()
            ShowEditor()
        End Sub

        ''' <summary>Shows the one editor that serves the bound field (the same choice RefreshText and SetValue make).</summary>
        Private Sub ShowEditor()
            Dim editor As Control = TextEdit1
            Select Case ActFieldDataType
                Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                    editor = DateEdit1
                Case CType(6, FieldDataType), CType(16, FieldDataType)
                    editor = HyperLinkEdit1
                Case CType(5, FieldDataType)
                    editor = TextBox1
                Case CType(17, FieldDataType)
                    If UsePhoneHyperLink Then editor = HyperLinkEdit1
                Case CType(0, FieldDataType)
                    editor = pnlCheck
                Case Else
                    If isMultiSelect Then
                        editor = CheckedComboBoxEdit1
                    ElseIf hasPickList Then
                        editor = LookUpEdit1
                    ElseIf MultiLine Then
                        editor = TextBox1
                    End If
            End Select
            If TextBoxType = TextBoxType.FilePicker OrElse TextBoxType = TextBoxType.FolderPicker Then editor = HyperLinkEdit1
            For Each c As Control In New Control() {TextEdit1, TextBox1, DateEdit1, LookUpEdit1, CheckedComboBoxEdit1, HyperLinkEdit1, pnlCheck}
                c.Visible = (c Is editor)
            Next
            LabelFieldName.Visible = False
            editor.BringToFront()
        End Sub

#End Region

#Region " Handlers "

        ''' <summary>Keeps the editors one line high (a multi-line field takes the control's height).</summary>
        Private Sub UpdateControlsHeight(ByVal sender As Object, ByVal e As EventArgs)
            Dim inner As Integer = Me.Height - Me.Padding.Vertical - PanelRightControls.Padding.Vertical
            If MultiLine Then
                TextBox1.Multiline = True
                TextBox1.Height = System.Math.Max(inner, 1)
            End If
            PanelLeftLabel.Visible = ShowLabel
            PanelLeftLabel.Width = LabelWidth
        End Sub

        ''' <summary>
        ''' Follows the current record of the control's table (and its binding source): each change
        ''' re-reads the value. Detaches first, so repeated calls never stack subscriptions.
        ''' </summary>
        Private Sub Addhandlers()
            If Me.DesignMode Then Exit Sub
            RemoveHandlers()
            Try
                BindField()
                If HostApplication Is Nothing Then Exit Sub
                AddHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
                Select Case TableTypeActive
                    Case ACTData.ACTTableName.TBL_CONTACT, ACTData.ACTTableName.LST_CONTACT
                        AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                        AddHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
                    Case ACTData.ACTTableName.TBL_COMPANY, ACTData.ACTTableName.LST_COMPANY
                        AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                    Case ACTData.ACTTableName.TBL_GROUP, ACTData.ACTTableName.LST_GROUP
                        AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY, ACTData.ACTTableName.LST_OPPORTUNITY
                        AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                End Select
                If EntityBindingSource IsNot Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
                End If
                AddHandler LookUpEdit1.EditValueChanged, AddressOf Editor_ValueCommitted
                AddHandler CheckedComboBoxEdit1.Closed, CheckedComboClosedHandler
                AddHandler DateEdit1.EditValueChanged, AddressOf Editor_ValueCommitted
                AddHandler TextEdit1.Leave, AddressOf Editor_ValueCommitted
                AddHandler TextBox1.Leave, AddressOf Editor_ValueCommitted
                AddHandler HyperLinkEdit1.Leave, AddressOf Editor_ValueCommitted
            Catch ex As Exception
                LogError.Write(ex, "BaseControl:Addhandlers")
            End Try
        End Sub

        Private Sub RemoveHandlers()
            Try
                RemoveHandler LookUpEdit1.EditValueChanged, AddressOf Editor_ValueCommitted
                RemoveHandler CheckedComboBoxEdit1.Closed, CheckedComboClosedHandler
                RemoveHandler DateEdit1.EditValueChanged, AddressOf Editor_ValueCommitted
                RemoveHandler TextEdit1.Leave, AddressOf Editor_ValueCommitted
                RemoveHandler TextBox1.Leave, AddressOf Editor_ValueCommitted
                RemoveHandler HyperLinkEdit1.Leave, AddressOf Editor_ValueCommitted
                If EntityBindingSource IsNot Nothing Then
                    RemoveHandler EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
                End If
                If HostApplication Is Nothing Then Exit Sub
                RemoveHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
                RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                RemoveHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
                RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
            Catch ex As Exception
                LogError.Write(ex, "BaseControl:RemoveHandlers")
            End Try
        End Sub

        ''' <summary>The multi-select list's close commits the checked entries (CheckedComboBoxEdit1_Close); kept in a field so RemoveHandler finds it.</summary>
        Private ReadOnly CheckedComboClosedHandler As New DevExpress.XtraEditors.Controls.ClosedEventHandler(AddressOf CheckedComboBoxEdit1_Close)

        ''' <summary>A value typed or picked is written to the field when the editor is left or the pick changes.</summary>
        Private Sub Editor_ValueCommitted(ByVal sender As Object, ByVal e As EventArgs)
            If isReadOnly OrElse DBFieldDescriptor Is Nothing Then Exit Sub
            SetValue()
        End Sub

        Private Sub ACTAPP_BeforeLogoff(ByVal sender As Object, ByVal e As EventArgs)
            RemoveHandlers()
        End Sub

        ''' <summary>A new current contact: fields that depend on it are read again.</summary>
        Private Sub Math_CurrentContactChanged(ByVal sender As Object, ByVal e As EventArgs)
            Try
                If HostApplication Is Nothing OrElse HostApplication.ApplicationState.CurrentContact Is Nothing Then Exit Sub
                If TableTypeParent = ACTData.ACTTableName.TBL_CONTACT AndAlso TableType <> ACTData.ACTTableName.TBL_CONTACT Then GetValue()
            Catch ex As Exception
                LogError.Write(ex, "BaseControl:Math_CurrentContactChanged")
            End Try
        End Sub

        ''' <summary>
        ''' A click on a linked-record field (GetValue sets it on the group, opportunity, company and
        ''' contact links of a record) looks up the records of that type.
        ''' </summary>
        Private Sub AttachEntities(ByVal sender As Object, ByVal e As MouseEventArgs)
            Try
                If HostApplication Is Nothing Then Exit Sub
                Select Case TableTypeActive
                    Case ACTData.ACTTableName.LST_COMPANY
                        HostApplication.UILookupManager.LookupAllCompanies()
                    Case ACTData.ACTTableName.LST_GROUP
                        HostApplication.UILookupManager.LookupAllGroups()
                    Case ACTData.ACTTableName.LST_OPPORTUNITY
                        HostApplication.UILookupManager.LookupAllOpportunities()
                End Select
            Catch ex As Exception
                LogError.Write(ex, "BaseControl:AttachEntities")
            End Try
        End Sub

        ''' <summary>The tab page named like the value is selected in TabControlName's tab control; TabControlShowTabs "FALSE" hides the tab headers.</summary>
        Private Sub UpdateTabControlPage(ByVal value As Object)
            If String.IsNullOrEmpty(TabControlName) Then Exit Sub
            Dim tabctrl As TabControlGallanex = ACTAPPFunctions.FindControlByName(Me.TabControlName, Me.FindForm)
            If tabctrl Is Nothing Then
                tabctrl = ACTAPPFunctions.FindControlByName(Me.TabControlName, Me.Parent)
            End If
            If tabctrl Is Nothing Then Exit Sub
            tabctrl.ShowTabs = (TabControlShowTabs Is Nothing OrElse TabControlShowTabs.ToUpper <> "FALSE")
            If value Is Nothing OrElse value.ToString = String.Empty Then Exit Sub
            For Each tpage As TabPage In tabctrl.TabPages
                If tpage.Name.ToUpper = value.ToString.ToUpper Then
                    tabctrl.SelectedTab = tpage
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' An empty incremental field of a new record gets its value: random text of
        ''' GenerateRandomLength characters, or the next number after the highest one the field holds.
        ''' </summary>
        Private Sub GenerateIncrementalText()
            Try
                If DBFieldDescriptor Is Nothing OrElse isReadOnly Then Exit Sub
                Dim newValue As String
                If GenerateRandomText Then
                    newValue = Numbers.GetRandomKeys(CInt(GenerateRandomLength))
                Else
                    Dim highest As Long = 0
                    Dim records As IEnumerable = Nothing
                    Select Case TableTypeActive
                        Case ACTData.ACTTableName.TBL_CONTACT
                            records = HostFramework.Contacts.GetContacts(Nothing)
                        Case ACTData.ACTTableName.TBL_COMPANY
                            records = HostFramework.Lookups.LookupCompaniesReplace(New Criteria() {}).GetCompanies()
                        Case ACTData.ACTTableName.TBL_GROUP
                            records = HostFramework.Lookups.LookupGroupsReplace(New Criteria() {}).GetGroups()
                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                            records = HostFramework.Lookups.LookupOpportunitiesReplace(New Criteria() {}).GetOpportunities()
                    End Select
                    If records IsNot Nothing Then
                        For Each record As Object In records
                            Dim n As Long
                            Dim v As Object = DBFieldDescriptor.GetValue(record)
                            If v IsNot Nothing AndAlso Long.TryParse(v.ToString, n) AndAlso n > highest Then highest = n
                        Next
                    End If
                    newValue = (highest + 1).ToString
                End If
                TextEdit1.Text = newValue
                SetValue()
            Catch ex As Exception
                LogError.Write(ex, "BaseControl:GenerateIncrementalText")
            End Try
        End Sub

        ''' <summary>Closing the record's edit form writes what is still in the editor.</summary>
        Private Sub FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
            If Me.DesignMode OrElse isReadOnly OrElse DBFieldDescriptor Is Nothing Then Exit Sub
            Try
                RemoveHandlers()
            Catch ex As Exception
                LogError.Write(ex, "BaseControl:FormClosing")
            End Try
        End Sub

        ''' <summary>The record's edit form is shown: the value is read.</summary>
        Private Sub FormOpened(ByVal sender As Object, ByVal e As EventArgs)
            UpdateUI()
        End Sub

        ''' <summary>"Lookup (field)": the records of this table whose field holds the value shown.</summary>
        Private Sub LookupMenu(ByVal sender As Object, ByVal e As EventArgs)
            Try
                If DBFieldDescriptor Is Nothing OrElse HostApplication Is Nothing Then Exit Sub
                Dim criteria() As Criteria = {New Criteria(LogicalOperator.And, 0, 0, HostFramework.Lookups.GetCriteriaColumn(DBFieldDescriptor), OperatorEnum.EqualTo, Me.Text)}
                Select Case TableTypeActive
                    Case ACTData.ACTTableName.TBL_CONTACT, ACTData.ACTTableName.LST_CONTACT
                        Dim lookup As ContactLookup = HostFramework.Lookups.LookupContactsReplace(criteria, True, True)
                        HostApplication.ApplicationState.SetCurrentContactList(lookup.GetContacts(Nothing), lookup)
                End Select
            Catch ex As Exception
                LogError.Write(ex, "BaseControl:LookupMenu")
            End Try
        End Sub

#End Region

    End Class
End Namespace
