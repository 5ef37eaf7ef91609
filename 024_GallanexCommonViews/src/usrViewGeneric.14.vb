' Handles failures of the control's data refresh, refreshes its filter panels and chooses which
' views are shown, and reacts to host menu refreshes. When a query fails, LogErrorRefreshData
' reads the exception message and either offers the culture dialog for date conversion errors or
' shows an error form with the assembled SQL, from which the user can send a support message or
' open diagnostics. RefreshOptionsUI enables and colors the filter grids from the host's logon
' state, rebinds each filter list from its preferences file, and picks which of chart, pivot grid
' and grid are visible. ACTMenuRefresh detaches the host handlers, refreshes the list only when
' the host's current view fits this entity, then reattaches them.
Imports Act.Framework
Imports Act.UI
Imports Act.Shared.Collections
Imports System.Reflection
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.LogError
Imports Janus.Windows.GridEX


Partial Public Class usrViewGeneric
    Inherits UserControl

#Region " Declares "
#End Region
#Region " SQL Diag "

    ''' <summary>
    ''' Takes the exception and the four SQL clauses that were in use. Any exception raised inside,
    ''' including from the dialogs or the support message, is caught, and both the original and the
    ''' new exception go to Write, so this method never rethrows.
    ''' </summary>
    Private Sub LogErrorRefreshData(ByVal ex As Exception, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal SelectString As String, ByVal FromString As String, ByVal WhereString As String, ByVal OrderString As String)
        Try
            Dim msg As String = String.Empty
            Dim MessageOLEBAD As String = String.Empty
            Dim SQLString As String = String.Empty
            ' Only these two exact server messages count as a date format problem. The comparison
            ' is exact text, so a reworded or translated message falls through to the Else branch
            ' and the general error form.
            If (ex.Message = "The conversion of a varchar data type to a datetime data type resulted in an out-of-range value." Or ex.Message = "The conversion of a varchar data type to a smalldatetime data type resulted in an out-of-range value.") Then
                MessageOLEBAD = String.Empty
                MessageOLEBAD = "Error: the ACT! SQL server did not understand your current date format."
                MessageOLEBAD += vbCr + vbCr + "Message: " + vbCr + ex.Message
                MessageOLEBAD += vbCr + vbCr + "Do you want to set it a a generic date time format?"
                ' The caption comes from ex.Source. Yes opens the culture dialog; No does nothing
                ' more, and this branch skips the bound-mode and history refresh steps further
                ' down.
                Dim YesNo As Boolean = MessageBox.Show(MessageOLEBAD, ex.Source, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
                If YesNo Then
                    RunSQLCulture()
                End If
            Else
                ' Clauses are joined with single spaces, so empty clauses leave extra spaces. For
                ' example, "SELECT a", "FROM t", "" and "" give "SELECT a FROM t  " with two
                ' trailing spaces.
                SQLString = SelectString + " " + FromString + " " + WhereString + " " + OrderString

                Dim frmError As New frmErrorACTOLEDB(ex, SQLString)
                ' The form's result picks the follow-up: OK does nothing more, Yes composes a
                ' support message, and any other result, such as Cancel or closing the form, leads
                ' to the offer to run diagnostics.
                Dim DR As DialogResult = frmError.ShowDialog()
                If DR = Windows.Forms.DialogResult.OK Then
                ElseIf DR = Windows.Forms.DialogResult.Yes Then
                    Dim message As String = "Error in ACT! ACTOLEDB2.1"
                    ' The body uses <br/> line breaks and includes the failing statement, the host
                    ' product name and version, the database schema version and the file version
                    ' of the calling assembly.
                    msg = "Dear Support Team; <br/> I am getting an error when accessing my data via the ACT! OleDB Provider for Reporting 2.0.  The error I am receiving is: <br/><br/> " + ex.Message + " <br/><br/> On this select statement: <br/><br/> " + SelectString + " " + FromString + " " + WhereString + " " + OrderString + " <br/><br/> My ACT! version is: <br/> " + HostApplication.ProductName + " " + HostApplication.ProductVersion + " <br/> Database Schema: " + HostFramework.ActDatabase.SchemaVersion + " <br/> Impact: " + FileVersionInfo.GetVersionInfo(Assembly.GetCallingAssembly.Location).FileVersion.ToString + " <br/><br/> Thanks for your quick response."
                    Email.SendEmailviaOutLook("Support@act.com", msg, message, False, False, False, Nothing, True)
                Else
                    MessageOLEBAD = String.Empty
                    MessageOLEBAD = "Do you want to run the ACTOLEDB.2 diagnostices?"
                    ' Diagnostics run against the control's SQLCurrent fields, not against the
                    ' clauses passed to this method, so the two can differ if those fields changed
                    ' after the failed query was built.
                    Dim YesNo As Boolean = MessageBox.Show(MessageOLEBAD, ex.Source, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
                    If YesNo Then
                        RunSQLDiagnostics()
                    End If
                End If
                ' Runs after each of the three error-form outcomes, and bound mode ends up on
                ' whether or not the display-errors file exists.
                EntityBoundMode = True
                If Not System.IO.File.Exists(DisplayErrorsFileName) Then
                    EntityBoundMode = True
                End If
                ' Only the history view reloads its list after a failure; other entities keep
                ' whatever the grid held.
                If HostTableName = ACTTableName.HISTORY Then
                    RefreshList()
                End If
            End If
        Catch exLogError As Exception
            Write(ex, "LogErrorRefreshData:ex")
            Write(exLogError, "LogErrorRefreshData:exLogError")
        End Try
    End Sub

    ''' <summary>
    ''' Joins the current select, from, where and order fields with single spaces and shows the
    ''' diagnostics form modally over this control.
    ''' </summary>
    Private Sub RunSQLDiagnostics()
        Dim SQLString As String = String.Empty
        SQLString = SQLCurrentSelect + " " + SQLCurrentFrom + " " + SQLCurrentWhere + " " + SQLCurrentOrder
        Dim frm As New frmSQLOLEDBDiag(HostFramework, Preferences, SQLString)
        frm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Shows the culture form modally with the host application, framework and preferences, so the
    ''' caller continues only after the user closes it.
    ''' </summary>
    Private Sub RunSQLCulture()
        Dim frm As New frmAboutImpactCulture(HostApplication, HostFramework, Preferences)
        frm.ShowDialog(Me)
    End Sub

#End Region
#Region " RefreshOptionsUI "

    ''' <summary>
    ''' One outer Try covers the whole method. Each load and bind step also has its own Try, so a
    ''' failing file is reported to Write and the later binds and the visibility settings still run.
    ''' </summary>
    Private Sub RefreshOptionsUI()
        Try
            ' Each filter grid is enabled only while the host framework reports a logged-on
            ' session.
            Me.GridEX_DateRange.Enabled = HostFramework.IsLoggedOn
            Me.GridEX_AvailUsers.Enabled = HostFramework.IsLoggedOn
            Me.GridEX_Custom1.Enabled = HostFramework.IsLoggedOn
            Me.GridEX_ShowFor.Enabled = HostFramework.IsLoggedOn
            Me.GridEX_YesNo.Enabled = HostFramework.IsLoggedOn
            Me.GridEX_YesNoDetails.Enabled = HostFramework.IsLoggedOn
            Me.GridEX_ColorRules.Enabled = HostFramework.IsLoggedOn
            ' IIf returns Object, so these values rely on implicit conversion to Color. Logged on
            ' gives white fields with near-black text; logged off gives the system control color
            ' with gray text.
            Dim colorFields As Color = IIf(HostFramework.IsLoggedOn, Color.White, SystemColors.Control)
            Dim colorFont As Color = IIf(HostFramework.IsLoggedOn, Color.FromArgb(32, 32, 32), SystemColors.GrayText)
            Dim colorBack As Color = IIf(HostFramework.IsLoggedOn, Color.White, SystemColors.Control)
            Me.GridEX_DateRange.RowFormatStyle.ForeColor = colorFont
            Me.GridEX_DateRange.RowFormatStyle.BackColor = colorFields
            Me.GridEX_DateRange.BackColor = colorBack
            Me.GridEX_AvailUsers.RowFormatStyle.ForeColor = colorFont
            Me.GridEX_AvailUsers.RowFormatStyle.BackColor = colorFields
            Me.GridEX_AvailUsers.BackColor = colorBack
            Me.GridEX_Custom1.RowFormatStyle.ForeColor = colorFont
            Me.GridEX_Custom1.RowFormatStyle.BackColor = colorFields
            Me.GridEX_Custom1.BackColor = colorBack
            Me.GridEX_ShowFor.RowFormatStyle.ForeColor = colorFont
            Me.GridEX_ShowFor.RowFormatStyle.BackColor = colorFields
            Me.GridEX_ShowFor.BackColor = colorBack
            Me.GridEX_YesNo.RowFormatStyle.ForeColor = colorFont
            Me.GridEX_YesNo.RowFormatStyle.BackColor = colorFields
            Me.GridEX_YesNo.BackColor = colorBack
            Me.GridEX_YesNoDetails.RowFormatStyle.ForeColor = colorFont
            Me.GridEX_YesNoDetails.RowFormatStyle.BackColor = colorFields
            Me.GridEX_YesNoDetails.BackColor = colorBack
            Me.GridEX_ColorRules.RowFormatStyle.ForeColor = colorFont
            Me.GridEX_ColorRules.RowFormatStyle.BackColor = colorFields
            Me.GridEX_ColorRules.BackColor = colorBack
            Try
                LoadDetailsLayoutList()
            Catch exLoadDetailsLayoutList As Exception
                Write(exLoadDetailsLayoutList, "LoadDetailsLayoutList")
            End Try
            Try
                LoadGridExLayoutList()

            Catch exLoadGridExLayoutList As Exception
                Write(exLoadGridExLayoutList, "LoadGridExLayoutList")
            End Try
            Try
                RefreshColors(PreferencesEntity.ColorRulesFileName, True)
            Catch exRefreshColors As Exception
                Write(exRefreshColors, "RefreshColors")
            End Try
            Try
                BindQueries(PreferencesEntity.QueriesFileName)
            Catch exBindQueries As Exception
                Write(exBindQueries, "BindQueries")
            End Try
            Try
                BindAvailUsers(Preferences.AvailUsersFileName(EntityName))
            Catch exBindAvailUsers As Exception
                Write(exBindAvailUsers, "BindAvailUsers")
            End Try
            Try
                ' The Custom1 file name is built from the entity name and the stored
                ' "<EntityName>.Filter.CurrentCustom1Picklist" value, so choosing another picklist
                ' binds a different file.
                BindPanelCustom1(Preferences.PanelCustom1FileName(EntityName, PreferencesEntity.GetValue(EntityName + ".Filter.CurrentCustom1Picklist")))
            Catch exBindPanelCustom1 As Exception
                Write(exBindPanelCustom1, "BindPanelCustom1")
            End Try
            Try
                BindAvailShowFor(Preferences.ShowForFileName(EntityName))
            Catch exBindAvailShowFor As Exception
                Write(exBindAvailShowFor, "BindAvailShowFor")
            End Try
            Try
                BindAvailYesNoFields(Preferences.YesNoFieldsFileName(EntityName))
            Catch exBindAvailYesNoFields As Exception
                Write(exBindAvailYesNoFields, "BindAvailYesNoFields")
            End Try
            Try
                BindDateRange(True)
            Catch exBindDateRange As Exception
                Write(exBindDateRange, "BindDateRange")
            End Try


            ' Dashboard mode reads one stored mode and shows exactly one of chart, pivot grid or
            ' grid. The other modes read three separate flags, so any combination can be visible,
            ' including none.
            If EntityViewMode = GallanexEnumorators.EntityViewMode.DashBoard Then
                Dim viewMode As String = PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode")
                Dim mode As GallanexEnums.EntityDashboardMode
                ' The mode is stored as text: "1" selects charting, "2" selects the pivot grid,
                ' and "0", empty or any other value falls back to the grid.
                Select Case viewMode
                    Case "0"
                        mode = Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode.Grid
                    Case "1"
                        mode = Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode.Charting
                    Case "2"
                        mode = Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode.PivotGrid
                    Case Else
                        mode = Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode.Grid
                End Select
                Select Case mode
                    Case GallanexEnums.EntityDashboardMode.Charting
                        ChartVisible(True)
                        PivotGridVisible(False)
                        GridExVisible(False)
                    Case GallanexEnums.EntityDashboardMode.PivotGrid
                        ChartVisible(False)
                        PivotGridVisible(True)
                        GridExVisible(False)
                    Case Else
                        ChartVisible(False)
                        PivotGridVisible(False)
                        GridExVisible(True)
                End Select

                ' Flags are compared with the exact upper-case text "TRUE", so a stored "True" or
                ' "true" turns the total row off.
                If PreferencesEntity.GetValue("DashBoardMode.ShowTotalRow") = "TRUE" Then
                    Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.True
                Else
                    Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.False
                End If
            Else
                If PreferencesEntity.GetValue("Show Chart") = "TRUE" Then
                    ChartVisible(True)
                Else
                    ChartVisible(False)
                End If
                If PreferencesEntity.GetValue("Show Pivot") = "TRUE" Then
                    PivotGridVisible(True)
                Else
                    PivotGridVisible(False)
                End If
                If PreferencesEntity.GetValue("Show Grid") = "TRUE" Then
                    GridExVisible(True)
                Else
                    GridExVisible(False)
                End If
                If PreferencesEntity.GetValue("Show Total Row") = "TRUE" Then
                    Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.True
                Else
                    Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.False
                End If
            End If

            If PreferencesEntity.GetValue("Show Grouping") = "TRUE" Then
                Me.usrGridExGeneric.GridEX.GroupByBoxVisible = True
            Else
                ' Hiding the group box also clears the root table's existing groups, so rows are
                ' no longer grouped once grouping is off.
                Me.usrGridExGeneric.GridEX.RootTable.Groups.Clear()
                Me.usrGridExGeneric.GridEX.GroupByBoxVisible = False
            End If

            ' Each of the three scans looks at visible bound columns of the root table and stops
            ' at the first data member that contains the given prefix, including its trailing
            ' space. A scan is skipped when RootTable is Nothing, which leaves its flag False.
            Dim ShowCompany As Boolean = False
            If Me.usrGridExGeneric.GridEX.RootTable IsNot Nothing Then
                For Each Col As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If Col.Visible And Col.BoundMode = ColumnBoundMode.Bound Then
                        If Col.DataMember.Contains("CONTACT ") Then
                            ShowCompany = True
                            Exit For
                        End If
                    End If
                Next
            End If
            ' Set from columns containing "COMPANY ", in the same way as the contact scan above.
            Dim hideContact As Boolean = False
            If Me.usrGridExGeneric.GridEX.RootTable IsNot Nothing Then
                For Each Col As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If Col.Visible And Col.BoundMode = ColumnBoundMode.Bound Then
                        If Col.DataMember.Contains("COMPANY ") Then
                            hideContact = True
                            Exit For
                        End If
                    End If
                Next
            End If
            ' Set from columns containing "GROUP ", in the same way as the two scans above.
            Dim ShowGroup As Boolean = False
            If Me.usrGridExGeneric.GridEX.RootTable IsNot Nothing Then
                For Each Col As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If Col.Visible And Col.BoundMode = ColumnBoundMode.Bound Then
                        If Col.DataMember.Contains("GROUP ") Then
                            ShowGroup = True
                            Exit For
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ' Failures in the enabling, coloring, visibility and column-scan steps reach Write
            ' under the label "RefreshFilterPanels", not under this method's name.
            Write(ex, "RefreshFilterPanels")
        End Try
    End Sub
#End Region



#Region " ACT! Menu Sub "
    Private Sub ACTMenuRefresh()
        ' The flag records whether the handlers are currently detached, so the Catch reattaches
        ' them only if removal finished and the normal reattach has not already run.
        Dim handlersRemoved As Boolean = False
        Try
            ' Host handlers are detached while the refresh runs and reattached at the end, or in
            ' the Catch when something before that throws.
            RemoveHostAppplicationHandlers()
            handlersRemoved = True
            If HostApplicationType = GallanexEnumorators.HostApplicationType.ACT Then
                ' EntityName and the ParentEntity names are both upper-cased, so case differences
                ' do not matter. Contact, company and group refresh only while the host shows
                ' their own list view.
                Select Case EntityName.ToUpper
                    Case ParentEntity.Contact.ToString.ToUpper
                        If HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                            RefreshList()
                        End If
                    Case ParentEntity.Company.ToString.ToUpper
                        If HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then
                            RefreshList()
                        End If
                    Case ParentEntity.Group.ToString.ToUpper
                        If HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then
                            RefreshList()
                        End If
                    Case ParentEntity.History.ToString.ToUpper
                        'disable automatic refresh history screens
                    Case Else
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.DashBoard Then
                            RefreshList()
                        Else
                            ' Outside dashboard mode, the list refreshes only when the parent
                            ' container is visible. If Parent is Nothing here, the resulting
                            ' exception goes to the Catch, which still reattaches the handlers.
                            If Me.Parent.Visible Then
                                RefreshList()
                            End If
                        End If
                End Select
            Else
                ' Other host types have no view-name check; only the dashboard test or the
                ' parent-visibility test decides whether to refresh.
                If EntityViewMode = GallanexEnumorators.EntityViewMode.DashBoard Then
                    RefreshList()
                Else
                    If Me.Parent.Visible Then
                        RefreshList()
                    End If
                End If
            End If
            AddHostAppplicationHandlers()
            handlersRemoved = False
        Catch ex As Exception
            Write(ex, "ACTMenuRefresh")
            If handlersRemoved Then AddHostAppplicationHandlers()
        End Try
    End Sub

    Private Sub ACTMenuDefineFields()
        ' Returns at once when the control is hidden.
        If Not Me.Visible Then
            Exit Sub
        End If

    End Sub
#End Region



End Class
