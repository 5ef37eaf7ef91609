Imports Gallanex.Common.Utilities

' The dialog's start, OK and Apply, and the contact and company saves: no folder holds them (the group and
' opportunity saves in frmAbout.2.vb are their pattern; TabIndicators.OpenAbout names the constructor).
Partial Public NotInheritable Class frmAbout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dialog edits the plug-in's own settings tables (Nothing for a detail view not visited yet).
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework,
                   ByVal Preferences As Gallanex.Common.Classes.Preferences_Custom,
                   ByVal dtTabsTableContacts As DataTable, ByVal dtTabsTableCompanies As DataTable,
                   ByVal dtTabsTableGroups As DataTable, ByVal dtTabsTableOpportunities As DataTable,
                   ByVal AssemblyInfoEx As AssemblyInfoEx, ByVal ProductMode As GallanexEnumorators.ProductMode)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.odtTabsTableContacts = dtTabsTableContacts
        Me.odtTabsTableCompanies = dtTabsTableCompanies
        Me.odtTabsTablegroups = dtTabsTableGroups
        Me.odtTabsTableOpportunities = dtTabsTableOpportunities
        Me.AssemblyInfoEx = AssemblyInfoEx
        Me.ProductMode = ProductMode

        AddHandler Me.Load, AddressOf frmAbout_Load
        AddHandler btnOK.Click, AddressOf btnOK_Click
        AddHandler btnApply.Click, AddressOf btnApply_Click
        AddHandler GridEX_TabsContacts.CellValueChanged, AddressOf GridEX_Tabs_CellValueChanged
        AddHandler GridEX_TabsCompanies.CellValueChanged, AddressOf GridEX_TabsCompanies_CellValueChanged
        AddHandler GridEX_TabsGroups.CellValueChanged, AddressOf GridEX_TabsGroups_CellValueChanged
        AddHandler GridEX_TabsOpportunities.CellValueChanged, AddressOf GridEX_TabsOpportunities_CellValueChanged
        AddHandler chkOptionIconsContacts.CheckedChanged, AddressOf chkOptionIconsContacts_CheckedChanged
        AddHandler chkOptionIconsCompanies.CheckedChanged, AddressOf chkOptionIconsCompanies_CheckedChanged
        AddHandler chkOptionIconsGroups.CheckedChanged, AddressOf chkOptionIconsGroups_CheckedChanged
        AddHandler chkOptionIconsOpportunities.CheckedChanged, AddressOf chkOptionIconsOpportunities_CheckedChanged
        AddHandler chkDisplayGenricCountContacts.CheckedChanged, AddressOf chkDisplayGenricCountContacts_CheckedChanged
        AddHandler chkDisplayGenricCountCompanies.CheckedChanged, AddressOf chkDisplayGenricCountCompanies_CheckedChanged
        AddHandler chkDisplayGenricCountGroups.CheckedChanged, AddressOf chkDisplayGenricCountGroups_CheckedChanged
        AddHandler chkDisplayGenricCountOpportunities.CheckedChanged, AddressOf chkDisplayGenricCountOpportunities_CheckedChanged
        AddHandler btnQueryNewContact.Click, AddressOf btnQueryNewContact_Click
        AddHandler btnQueryEditContact.Click, AddressOf btnQueryEditContact_Click
        AddHandler btnQueryDeleteContact.Click, AddressOf btnQueryDeleteContact_Click
        AddHandler UiTabViews.SelectedTabChanged, AddressOf UiTabViews_SelectedTabChanged
        AddHandler lnkRegistration.LinkClicked, AddressOf lnkRegistration_LinkClicked
        AddHandler lnkLoadedAssemblies.LinkClicked, AddressOf lnkLoadedAssemblies_LinkClicked
    End Sub

    ''' <summary>
    ''' Shows the settings of the current preference folder; only administrators and managers may save
    ''' shared settings (the same rule as switching to them).
    ''' </summary>
    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RemoveHandlers()
            lblImpactVersion.Text = "Version " & AssemblyInfoEx.FileVersion
            UiChkSharedPreferences.Checked = Preferences.SharedPreferences
            If Preferences.SharedPreferences Then
                txtPreferenceFolderPaths.Text = Preferences.PreferenceFolderShared
                Dim role = HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role
                CanSave = role.Equals(HostFramework.Roles.Role_Administrator) Or role.Equals(HostFramework.Roles.Role_Manager)
            Else
                txtPreferenceFolderPaths.Text = Preferences.PreferenceFolder
                CanSave = True
            End If
            lblPrilagesWarning.Visible = Not CanSave
            btnApply.Enabled = CanSave

            If odtTabsTableContacts IsNot Nothing Then
                GridEX_TabsContacts.SetDataBinding(odtTabsTableContacts, "")
                If odtTabsTableContacts.Rows.Count > 0 Then CurrentDataRowContact = odtTabsTableContacts.Rows(0) : LoadRowContact()
            End If
            If odtTabsTableCompanies IsNot Nothing Then
                GridEX_TabsCompanies.SetDataBinding(odtTabsTableCompanies, "")
                If odtTabsTableCompanies.Rows.Count > 0 Then CurrentDataRowCompany = odtTabsTableCompanies.Rows(0) : LoadRowCompany()
            End If
            If odtTabsTablegroups IsNot Nothing Then
                GridEX_TabsGroups.SetDataBinding(odtTabsTablegroups, "")
                If odtTabsTablegroups.Rows.Count > 0 Then CurrentDataRowGroup = odtTabsTablegroups.Rows(0) : LoadRowGroup()
            End If
            If odtTabsTableOpportunities IsNot Nothing Then
                GridEX_TabsOpportunities.SetDataBinding(odtTabsTableOpportunities, "")
                If odtTabsTableOpportunities.Rows.Count > 0 Then CurrentDataRowOpportunity = odtTabsTableOpportunities.Rows(0) : LoadRowOpportunity()
            End If
            AddHandlers()
        Catch ex As Exception
            LogError.Write(ex, "frmAbout_Load")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveRow()
    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveRow()
    End Sub

    ''' <summary>
    ''' Saves the rows shown for the four record types, in the order contact, company, group, opportunity.
    ''' </summary>
    Private Sub SaveRow()
        SaveRowContact()
        SaveRowCompany()
        SaveRowGroup()
        SaveRowOpportunity()
    End Sub

    ''' <summary>
    ''' Copies the contact controls into CurrentDataRowContact, then writes the contact tabs table (TabSettings.xml).
    ''' </summary>
    Private Sub SaveRowContact()
        If CurrentDataRowContact Is Nothing Then Exit Sub
        If CanSave = False Then Exit Sub
        Try
            CurrentDataRowContact.Item("Status") = chkOptionIconsContacts.Checked Or chkDisplayGenricCountContacts.Checked
            CurrentDataRowContact.Item("IndicatorStyle") = IndicatorStyle(chkOptionIconsContacts.Checked, CurrentDataRowContact.Item("IndicatorStyle"),
                radOptionGreenCirclesContacts, radOptionYellowCirclesContacts, radOptionRedCirclesContacts,
                radOptionCheckBoxContacts, radOptionBlueXContacts, radOptionPlusSignContacts)
            CurrentDataRowContact.Item("IndicatorTotals") = chkDisplayGenricCountContacts.Checked
            Select Case CurrentDataRowContact.Item("TabName")
                Case "opportunityTab"
                    SetOption(CurrentDataRowContact, "ONLYOPEN;", radOpportunitiesCountOpenContacts.Checked)
                Case "activitiesTab"
                    SetOption(CurrentDataRowContact, "ONLYUNCLEARED;", radActivitiesCountUnclearedContacts.Checked)
                Case "historyTab", "notesTab", "libraryTab", "contactAssociationTab", "secondaryTab", "groupsTab"
                Case Else
                    If CurrentDataRowContact.Item("TabName").ToString.Contains("_GallanexCustomTab") = False Then
                        CurrentDataRowContact.Item("IndicatorTotals") = False
                    End If
            End Select
            CurrentDataRowContact.Item("QryFilenames") = CheckedQueries(lstQueriesContacts, ".qry")
            WriteTabsTable(odtTabsTableContacts, "TabSettings.xml")
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the company controls into CurrentDataRowCompany, then writes the company tabs table
    ''' (TabSettingsCompany.xml).
    ''' </summary>
    Private Sub SaveRowCompany()
        If CurrentDataRowCompany Is Nothing Then Exit Sub
        If CanSave = False Then Exit Sub
        Try
            CurrentDataRowCompany.Item("Status") = chkOptionIconsCompanies.Checked Or chkDisplayGenricCountCompanies.Checked
            CurrentDataRowCompany.Item("IndicatorStyle") = IndicatorStyle(chkOptionIconsCompanies.Checked, CurrentDataRowCompany.Item("IndicatorStyle"),
                radOptionGreenCirclesCompanies, radOptionYellowCirclesCompanies, radOptionRedCirclesCompanies,
                radOptionCheckBoxCompanies, radOptionBlueXCompanies, radOptionPlusSignCompanies)
            CurrentDataRowCompany.Item("IndicatorTotals") = chkDisplayGenricCountCompanies.Checked
            Select Case CurrentDataRowCompany.Item("TabName")
                Case "opportunityTab"
                    SetOption(CurrentDataRowCompany, "ONLYOPEN;", radOpportunitiesCountOpenCompanies.Checked)
                Case "activitiesTab"
                    SetOption(CurrentDataRowCompany, "ONLYUNCLEARED;", radActivitiesCountUnclearedCompanies.Checked)
                Case "contactsTab", "historyTab", "notesTab", "libraryTab", "groupsTab"
                Case Else
                    If CurrentDataRowCompany.Item("TabName").ToString.Contains("_GallanexCustomTab") = False Then
                        CurrentDataRowCompany.Item("IndicatorTotals") = False
                    End If
            End Select
            CurrentDataRowCompany.Item("QryFilenames") = CheckedQueries(lstQueriesCompanies, ".cry")
            WriteTabsTable(odtTabsTableCompanies, "TabSettingsCompany.xml")
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try
    End Sub

    ''' <summary>
    ''' The style of the checked radio button ("(none)" without icons); the last checked of the list wins, and
    ''' with none checked the row keeps its style, as SaveRowGroup does.
    ''' </summary>
    Private Shared Function IndicatorStyle(ByVal icons As Boolean, ByVal current As Object, ByVal green As RadioButton, ByVal yellow As RadioButton,
                                           ByVal red As RadioButton, ByVal check As RadioButton, ByVal blueX As RadioButton, ByVal plus As RadioButton) As Object
        If Not icons Then Return "(none)"
        Dim style As Object = current
        If green.Checked Then style = "GreenCircle"
        If yellow.Checked Then style = "YellowCircle"
        If red.Checked Then style = "RedCircle"
        If check.Checked Then style = "CheckBox"
        If blueX.Checked Then style = "BlueX"
        If plus.Checked Then style = "PlusSign"
        Return style
    End Function

    ''' <summary>
    ''' Adds or removes one ";"-terminated token of the row's Options.
    ''' </summary>
    Private Shared Sub SetOption(ByVal row As DataRow, ByVal token As String, ByVal isSet As Boolean)
        Dim options As String = row.Item("Options").ToString
        If isSet Then
            If options.Contains(token) = False Then row.Item("Options") = options & token
        Else
            row.Item("Options") = options.Replace(token, "")
        End If
    End Sub

    ''' <summary>
    ''' The checked queries as ";a.qry;b.qry;" (";;" with none checked).
    ''' </summary>
    Private Shared Function CheckedQueries(ByVal list As CheckedListBox, ByVal extension As String) As String
        Dim names As String = String.Empty
        For i As Integer = 0 To list.Items.Count - 1
            If list.GetItemChecked(i) Then names = names & IIf(names = String.Empty, "", ";") & list.Items(i).ToString & extension
        Next
        Return ";" & names & ";"
    End Function

    ''' <summary>
    ''' Writes a tabs table where SaveRowGroup writes its own: the personal folder, or the shared one.
    ''' </summary>
    Private Sub WriteTabsTable(ByVal table As DataTable, ByVal fileName As String)
        If table Is Nothing Then Exit Sub
        If Preferences.SharedPreferences = True Then
            If System.IO.File.Exists(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\" & fileName) = True Then
                table.WriteXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\" & fileName, XmlWriteMode.WriteSchema)
            Else
                table.WriteXml(Preferences.PreferenceFolderShared & "\" & fileName, XmlWriteMode.WriteSchema)
            End If
        Else
            table.WriteXml(Preferences.PreferenceFolder & "\" & fileName, XmlWriteMode.WriteSchema)
        End If
    End Sub

End Class
