' Part of a Windows Forms user control that lists opportunities: it sets up the control on load,
' saves and loads preferences, sets panel states and fetches opportunities or contacts from the
' host framework. PreferencesOLP is shared state that LoadPreferences creates and that Form1_Load,
' SavePreferences and GetEvents read, so it must exist before those run. After host logon,
' preferences are loaded before the selectors are bound. The opportunity getters use the ID of the
' host's current contact, company or group, log any failure and return Nothing. GetEvents turns
' the selected date range into a two-part contact lookup.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.WebService

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' The toolbar is hidden only when the stored HideToolbar value equals "TRUE"; any other value
    ''' leaves it as designed. Products are then loaded using the product options file name held in
    ''' the preferences.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If PreferencesOLP.GetValue("HideToolbar") = "TRUE" Then
            uiOpportunityListToolbar.Visible = False
        End If

        LoadProductsFromACT(PreferencesOLP.xmlFileNameProductOptions)

    End Sub

    ''' <summary>
    ''' Preferences are loaded before the selectors are bound.
    ''' </summary>
    Public Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        LoadPreferences()
        BindSelectorsAll()
    End Sub

#Region "Persistance..."

    ''' <summary>
    ''' isClosing is ignored, so saving behaves the same whether or not the control is closing.
    ''' </summary>
    Public Function SavePreferences(ByVal isClosing As Boolean) As Boolean
        Return SavePreferences()
    End Function

    Private Function SavePreferences() As Boolean
        Try
            ' The layout file name is picked by the text of the current EntityViewMode, so each
            ' view mode keeps its own grid layout under AppLayoutFolder.
            Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(Me.PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), Me.usrGridExOpps.GridEX_Opps)
            Return True
        Catch ex As Exception
            ' Any failure while saving is logged and reported through the False result.
            LogError.Write(ex, "OpportunityListPlus:SavePreferences")
            Return False
        End Try

    End Function

    Public Sub LoadPreferences()

        ' Each preferences object is built in its own Try, so a failure in one still lets the
        ' other be created; a field that fails keeps its earlier value.
        Try
            ' VB strings have no escapes, so the doubled backslash stays in the path as written.
            ' The second argument is the host's workgroup supplemental folder.
            PreferencesOLP = New Preferences_OpportunityList(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Views.OpportunityList\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
        Catch ex As Exception
            LogError.Write(ex, "OpportunityListPlus:PreferencesDataSet:New:PreferencesOLP")
        End Try

        Try
            Dim UserPrefPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Views.OpportunityList\"
            ' The same My Documents folder is passed as both paths.
            PreferencesImpact = New Preferences_Impact(UserPrefPath, UserPrefPath)
        Catch ex As Exception
            LogError.Write(ex, "OpportunityListPlus:PreferencesDataSet:New:PreferencesOLP")
        End Try

    End Sub

#End Region

    Private Sub PanelStates(ByVal Closed As Boolean, ByVal PanelManager As Janus.Windows.UI.Dock.UIPanelManager)
        Try
            ' The filter panel is always closed whatever Closed says; every other panel takes the
            ' Closed value.
            For Each pnl As Janus.Windows.UI.Dock.UIPanelBase In UiPanelManager1.Panels
                Dim exp As Boolean = pnl.Name = uiPanelFilter.Name
                If exp = True Then
                    pnl.Closed = True
                Else
                    pnl.Closed = Closed
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' There is no declared return type, so the result is typed Object. It uses HostApplication
    ''' when set and falls back to MyHostApplication otherwise.
    ''' </summary>
    Friend Function GetOpportunitiesMutableforContact()

        Try

            If Not HostApplication Is Nothing Then
                Return HostFramework.Opportunities.GetOpportunitiesByContact( _
                HostApplication.ApplicationState.CurrentContact.ID, Nothing, Nothing)
            Else

                Return HostFramework.Opportunities.GetOpportunitiesByContact( _
                MyHostApplication.ApplicationState.CurrentContact.ID, Nothing, Nothing)

            End If

        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforContacts")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' There is no MyHostApplication fallback here: if HostApplication is Nothing, the resulting
    ''' exception is logged and Nothing is returned.
    ''' </summary>
    Friend Function GetOpportunitiesMutableforCompany() As Act.Framework.Opportunities.OpportunityList

        Try

            Return HostFramework.Opportunities.GetOpportunitiesByCompany( _
            HostApplication.ApplicationState.CurrentCompany.ID, Nothing, Nothing)

        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforCompany")
        End Try

        Return Nothing

    End Function

    Friend Function GetOpportunitiesMutableforGroup() As Act.Framework.Opportunities.OpportunityList

        Try

            Return HostFramework.Opportunities.GetOpportunitiesByGroup( _
            HostApplication.ApplicationState.CurrentGroup.ID, Nothing, Nothing)

        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforGroup")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns contacts whose given date field falls in the range chosen in GridEXDateRange. It
    ''' returns Nothing if any step fails, because ContactsByEvents is then never assigned.
    ''' </summary>
    Friend Function GetEvents(ByVal cFieldDescrip As Act.Framework.Contacts.ContactFieldDescriptor) As Act.Framework.Contacts.ContactList

        Dim ContactsByEvents As Act.Framework.Contacts.ContactList

        Dim crit0 As Act.Framework.Lookups.CriteriaColumn

        Try

            Dim evDateStart As System.DateTime = Date.Now
            Dim evDateEnd As System.DateTime = Date.Now

            ' With no selection, the first row is selected so SelectedItems(0) below can be read.
            ' With an empty grid nothing is selected, the read throws, and the method returns
            ' Nothing.
            If Me.GridEXDateRange.SelectedItems.Count = 0 Then
                If Me.GridEXDateRange.RowCount <> 0 Then
                    Me.GridEXDateRange.SelectedItems.Add(0)
                End If
            End If

            ' These bounds stand for "no limit" in the open-ended ranges and in every fallback.
            Dim strDateStart As String = "1/1/1753 12:00:00 AM"
            Dim strDateEnd As String = "1/1/9999 11:59:59 PM"

            Dim listitem As String = Me.GridEXDateRange.SelectedItems(0).GetRow().DataRow.key.ToString

            Select Case listitem
                Case "All Dates", ""
                    evDateStart = Date.Parse(strDateStart)
                    evDateEnd = Date.Parse(strDateEnd)
                ' The end is midnight tomorrow minus one tick, so the range covers today up to
                ' 23:59:59.9999999.
                Case "Today"
                    evDateStart = Date.Today
                    evDateEnd = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case "Tomorrow"
                    evDateStart = Date.Today.AddDays(1)
                    evDateEnd = Date.Today.AddDays(2).Subtract(New TimeSpan(1))
                Case "Yesterday"
                    evDateStart = Date.Today.AddDays(-1)
                    evDateEnd = Date.Today.Subtract(New TimeSpan(1))
                ' Past ends at midnight today, so today's times after midnight fall outside it.
                Case "Past"
                    evDateStart = Date.Parse(strDateStart)
                    evDateEnd = Date.Today
                Case "Future"
                    evDateStart = Date.Today.AddDays(1)
                    evDateEnd = Date.Parse(strDateEnd)
                Case "Today and Future"
                    evDateStart = Date.Today
                    evDateEnd = Date.Parse(strDateEnd)
                Case "Today and Past"
                    evDateStart = Date.Parse(strDateStart)
                    evDateEnd = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case "Today and Last 7 days"
                    ' The start is midnight seven days ago, e.g. on the 10th the range starts as
                    ' the 3rd begins and ends at the close of the 10th.
                    evDateStart = Date.Today.AddDays(-7)
                    evDateEnd = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case "Today and Last 30 days"
                    evDateStart = Date.Today.AddDays(-30)
                    evDateEnd = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                ' The host's current week is found, then both ends are moved back seven days.
                Case "Last Week"
                    HostApplication.UIActivityManager.CurrentWeek(evDateStart, evDateEnd)
                    evDateStart = evDateStart.AddDays(-7)
                    evDateEnd = evDateEnd.AddDays(-7)
                ' On 15 March the range runs from 1 February 00:00 to 23:59:59 on the last day of
                ' February, one second before 1 March.
                Case "Last Month"
                    Dim startOfMonth = New Date(Date.Now.Year, Date.Now.Month, 1)
                    evDateStart = startOfMonth.AddMonths(-1)
                    evDateEnd = New Date(Date.Now.Year, Date.Now.Month, 1).AddSeconds(-1)
                Case "Current Week"
                    HostApplication.UIActivityManager.CurrentWeek(evDateStart, evDateEnd)
                Case "Current Month"
                    HostApplication.UIActivityManager.CurrentMonth(evDateStart, evDateEnd)
                Case "Next Week"
                    HostApplication.UIActivityManager.CurrentWeek(evDateStart, evDateEnd)
                    evDateStart = evDateStart.AddDays(7)
                    evDateEnd = evDateEnd.AddDays(7)
                ' In March this gives 1 April 00:00 up to 1 May minus one tick.
                Case "Next Month"
                    Dim startOfMonth = New Date(Date.Today.Year, Date.Today.Month, 1)
                    Dim startOfNextMonth = startOfMonth.AddMonths(1)
                    evDateStart = startOfNextMonth
                    Dim endOfNextMonth = startOfMonth.AddMonths(2)
                    evDateEnd = endOfNextMonth.Subtract(New TimeSpan(1))
                ' The stored custom bounds are used only when both are non-empty and both parse.
                ' Otherwise the full range is used.
                Case "Custom..."

                    Try
                        If PreferencesOLP.GetValue("CurrentDateRangeStart") <> String.Empty And PreferencesOLP.GetValue("CurrentDateRangeEnd") <> String.Empty Then
                            evDateStart = Date.Parse(PreferencesOLP.GetValue("CurrentDateRangeStart"))
                            evDateEnd = Date.Parse(PreferencesOLP.GetValue("CurrentDateRangeEnd"))
                        Else
                            evDateStart = Date.Parse(strDateStart)
                            evDateEnd = Date.Parse(strDateEnd)
                        End If

                    Catch ex As Exception
                        evDateStart = Date.Parse(strDateStart)
                        evDateEnd = Date.Parse(strDateEnd)
                    End Try

            End Select

            ' Both criteria share this column, which is built from the descriptor's table and
            ' column names.
            crit0 = HostFramework.Lookups.GetCriteriaColumn(cFieldDescrip.TableName, cFieldDescrip.ColumnName, True)

            Dim crit1(1) As Act.Framework.Lookups.Criteria
            ' The first criterion, start or later, is joined by opNext to the second, end or
            ' earlier, which closes the chain with opNone. Dates are passed as text from ToString.
            crit1(0) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.opNext, 1, 0, crit0, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, evDateStart.ToString)
            crit1(1) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.opNone, 0, 1, crit0, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, evDateEnd.ToString)

            Dim crits As Act.Framework.Lookups.Criteria()

            crits = crit1
            Dim contactLookup As Act.Framework.Lookups.ContactLookup
            contactLookup = HostFramework.Lookups.LookupContactsReplace(crits, True, True)

            ' The contacts are read from the lookup built from the two criteria.
            ContactsByEvents = contactLookup.GetContacts(Nothing)

        Catch ex As Exception
            LogError.Write(ex, "GetEvents")
        End Try

        Return ContactsByEvents

    End Function

End Class
