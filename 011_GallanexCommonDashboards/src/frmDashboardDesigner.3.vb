' Loads a dashboard designer's saved settings into the form's controls, writes them back, and
' handles the OK, refresh, designer and save-as buttons. LoadPreferencesGeneric and
' LoadPreferencesChart read string keys from PreferencesDashboard into combos, checkboxes, the
' GridEX layout and the chart editors. SavePreferences first writes the component layout to a file
' chosen by EntityDashboardMode, then stores each control's state under the same keys the load
' side reads. When PreferencesDashboard is Nothing, the form falls back to its own configuration
' file names and skips the key store entirely. Flags are stored as the strings "TRUE" and "FALSE",
' and uiBtnOK closes the form only when SavePreferences returns True.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Reporting.Data
Imports Gallanex.Common.GridEx

Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.PivotGrid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.ViewInfo
Imports DevExpress.XtraGauges.Win
Imports System.Windows.Forms.TabControl

Imports Janus
Imports Janus.Windows
Imports Janus.Windows.GridEX

Imports Act
Imports Act.Framework
Imports Gallanex.Common.Views

Imports System.IO
Imports System.Drawing.Printing

Partial Public Class frmDashboardDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


#Region " Methods: Preferences "

    ''' <summary>
    ''' Binds the security and date combos, then, only when a preference store exists, restores each
    ''' saved key into its control. A failure anywhere is logged under this method's name, and
    ''' controls set before the failure keep their new values.
    ''' </summary>
    Private Function LoadPreferencesGeneric() As Boolean

        Try

            '///////////////////////////////////////////////////////////////////
            'Setup security permission enums 
            '///////////////////////////////////////////////////////////////////

            Me.cboSecurityView.DataSource = [Enum].GetValues(GetType(Gallanex.Common.Reporting.Data.SecurityRoles))
            ' Each GetValues call gives its own array, so the three security combos get separate
            ' binding positions and can show different roles; they must be bound before
            ' SelectedItem is assigned from the stored roles below.
            Me.cboSecurityEdit.DataSource = [Enum].GetValues(GetType(Gallanex.Common.Reporting.Data.SecurityRoles))
            Me.cboSecurityDesign.DataSource = [Enum].GetValues(GetType(Gallanex.Common.Reporting.Data.SecurityRoles))

            ' The date fields are filled first because the date-field selection further down
            ' searches cboDateFields.Items for the saved value.
            PopulateDateFields()


            ' With no preference store, the first date use type and the first date field become
            ' the defaults.
            If (Me.PreferencesDashboard Is Nothing) Then

                Me.cboDateUseTypes.SelectedIndex = 0
                ' The handler is attached only after SelectedIndex has been set, so the initial
                ' assignment does not run cboDateUseTypes_SelectedIndexChanged and rebind the
                ' users.
                AddHandler Me.cboDateUseTypes.SelectedIndexChanged, AddressOf cboDateUseTypes_SelectedIndexChanged
                Me.cboDateFields.SelectedIndex = 0

            Else

                '///////////////////////////////////////////////////////////////////
                'Set options. 
                '///////////////////////////////////////////////////////////////////
                Me.QueryString = Me.PreferencesDashboard.GetValue("QueryString")
                ' GetSecurityRole turns the stored role name back into a SecurityRoles value, so
                ' SelectedItem can match one of the enum items bound above.
                Me.cboSecurityView.SelectedItem = DashboardBaseGallanex.GetSecurityRole(Me.PreferencesDashboard.GetValue("Security.View"))
                Me.cboSecurityEdit.SelectedItem = DashboardBaseGallanex.GetSecurityRole(Me.PreferencesDashboard.GetValue("Security.Edit"))
                Me.cboSecurityDesign.SelectedItem = DashboardBaseGallanex.GetSecurityRole(Me.PreferencesDashboard.GetValue("Security.Design"))

                ' Index 0 is set first as the fallback. A stored "1" selects the second entry. A
                ' value such as "abc" fails in Convert.ToInt32, and an index past the end of the
                ' list fails in SelectedIndex; the inner Catch swallows both cases and leaves
                ' index 0 selected.
                Me.cboDateUseTypes.SelectedIndex = 0
                Try
                    If Me.PreferencesDashboard.GetValue("Filter.UserActiveOnly") <> String.Empty Then
                        Me.cboDateUseTypes.SelectedIndex = Convert.ToInt32(Me.PreferencesDashboard.GetValue("Filter.UserActiveOnly"))
                    End If
                Catch ex As Exception
                    'Do nothing
                End Try
                ' As in the branch above, the handler is attached only after the restored index is
                ' in place, so restoring it does not trigger a user rebind.
                AddHandler Me.cboDateUseTypes.SelectedIndexChanged, AddressOf cboDateUseTypes_SelectedIndexChanged


                ' The date-field restore is skipped when PopulateDateFields produced no items,
                ' because SelectedIndex = 0 would fail on an empty list.
                If Me.cboDateFields.Items.Count > 0 Then
                    Me.cboDateFields.SelectedIndex = 0
                    Try
                        ' When no field has been saved, a per-table default is stored in the form
                        ' "TABLE FIELD". For example, TableName "Opportunity" upper-cases to
                        ' OPPORTUNITY and gives "OPPORTUNITY ACTUAL_CLOSE_DATE". A table not
                        ' listed, such as "Orders", gives "ORDERS CREATE_DATE".
                        If Me.PreferencesDashboard.GetValue("Filter.DateRangeFieldSelected") = String.Empty Then
                            Select Case Me.TableName.ToUpper
                                Case "ACTIVITY"
                                    Me.PreferencesDashboard.SetValue("Filter.DateRangeFieldSelected", "ACTIVITY START_DATE_TIME")
                                Case "COMPANY"
                                    Me.PreferencesDashboard.SetValue("Filter.DateRangeFieldSelected", "COMPANY CREATEDATE")
                                Case "CONTACT"
                                    Me.PreferencesDashboard.SetValue("Filter.DateRangeFieldSelected", "CONTACT CREATEDATE")
                                Case "GROUP"
                                    Me.PreferencesDashboard.SetValue("Filter.DateRangeFieldSelected", "GROUP CREATEDATE")
                                Case "HISTORY"
                                    Me.PreferencesDashboard.SetValue("Filter.DateRangeFieldSelected", "HISTORY START_DATE_TIME")
                                Case "NOTE"
                                    Me.PreferencesDashboard.SetValue("Filter.DateRangeFieldSelected", "NOTE CREATEDATE")
                                Case "OPPORTUNITY"
                                    Me.PreferencesDashboard.SetValue("Filter.DateRangeFieldSelected", "OPPORTUNITY ACTUAL_CLOSE_DATE")
                                Case Else
                                    Me.PreferencesDashboard.SetValue("Filter.DateRangeFieldSelected", Me.TableName.ToUpper & " CREATE_DATE")

                            End Select
                        End If

                        ' Only the first item's type is checked. For ObjectNamed items, the item
                        ' whose Value equals the stored key is selected, and with no match index 0
                        ' stays selected. Otherwise, the combo's current text is stored as the
                        ' selected field.
                        If TypeOf Me.cboDateFields.Items(0) Is ObjectNamed Then
                            For Each oItem As ObjectNamed In Me.cboDateFields.Items
                                If oItem.Value.ToString = Me.PreferencesDashboard.GetValue("Filter.DateRangeFieldSelected") Then Me.cboDateFields.SelectedItem = oItem
                            Next
                        Else
                            Me.PreferencesDashboard.SetValue("Filter.DateRangeFieldSelected", Me.cboDateFields.Text.ToString)
                        End If
                    Catch ex As Exception
                        ' A failure here is logged and only affects the date field; the rest of
                        ' the restore continues.
                        LogError.Write(ex, "LoadPreferencesGeneric:DateRangeFieldSelected")
                    End Try


                End If


                Dim sTempFileName As String
                ' Available users are rebound from UserFileName before the saved GridEX layout is
                ' applied.
                BindAvailUsers(UserFileName, True)
                ' The layout is stored as text. It is written to a randomly named temp file and
                ' reopened as a read-only stream for LoadLayoutFile, then the file is removed. An
                ' exception here goes to the outer Catch, so the checkbox and filter bar restores
                ' after it are not run.
                If Me.PreferencesDashboard.GetValue("Filter.FilterEditor") <> String.Empty Then
                    sTempFileName = System.IO.Path.GetTempPath + System.IO.Path.GetRandomFileName
                    Using objWriter As New System.IO.StreamWriter(sTempFileName)
                        objWriter.Write(Me.PreferencesDashboard.GetValue("Filter.FilterEditor").ToString)
                    End Using
                    Using ostram As New System.IO.FileStream(sTempFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                        Me.GridEX.LoadLayoutFile(ostram)
                    End Using
                    If IO.File.Exists(sTempFileName) Then
                        IO.File.Delete(sTempFileName)
                    End If

                End If



                ' The comparison is exact, so only "TRUE" checks the box. An empty or missing key,
                ' "FALSE" or "True" all leave it unchecked. The same holds for the three border
                ' and footer flags below.
                If Me.PreferencesDashboard.GetValue("Dashboard.ShowHeader") = "TRUE" Then
                    Me.chkShowheader.Checked = True
                Else
                    Me.chkShowheader.Checked = False
                End If

                If Me.PreferencesDashboard.GetValue("Dashboard.ShowFooter") = "TRUE" Then
                    Me.chkShowFooter.Checked = True
                Else
                    Me.chkShowFooter.Checked = False
                End If

                If Me.PreferencesDashboard.GetValue("Dashboard.ShowBorder") = "TRUE" Then
                    Me.chkBorderDashboard.Checked = True
                Else
                    Me.chkBorderDashboard.Checked = False
                End If

                If Me.PreferencesDashboard.GetValue("Chart.ShowBorder") = "TRUE" Then
                    Me.chkBorderChart.Checked = True
                Else
                    Me.chkBorderChart.Checked = False
                End If


                ' This maps the stored text back to the combo position written by SavePreferences.
                ' An empty or unknown value matches no Case and leaves the current selection as it
                ' is.
                Select Case Me.PreferencesDashboard.GetValue("Dashboard.FilterBarLocation")
                    Case "ABOVE"
                        Me.cboFilterBarPlacement.SelectedIndex = 0
                    Case "BELOW"
                        Me.cboFilterBarPlacement.SelectedIndex = 1
                    Case "HIDE"
                        Me.cboFilterBarPlacement.SelectedIndex = 2
                End Select
            End If

            ' The caption uses TableName as given; for example, "Contact" gives "Contact Dashboard
            ' Designer".
            Me.pnlDashboardDesigner.Text = Me.TableName & " Dashboard Designer"

            ' The activity panel and its checkboxes are restored only for the activity table,
            ' compared case-insensitively, and only when a preference store exists.
            If Me.TableName.ToUpper = "ACTIVITY" Then
                If Me.PreferencesDashboard Is Nothing Then
                Else
                    Me.pnlActivityOptions.Visible = True

                    If Me.PreferencesDashboard.GetValue("ACTIVITY.ShowCleared") = "TRUE" Then
                        Me.chkActivityCleared.Checked = True
                    Else
                        Me.chkActivityCleared.Checked = False
                    End If

                    If Me.PreferencesDashboard.GetValue("ACTIVITY.ShowPrivate") = "TRUE" Then
                        Me.chkActivityPrivate.Checked = True
                    Else
                        Me.chkActivityPrivate.Checked = False
                    End If

                    If Me.PreferencesDashboard.GetValue("ACTIVITY.ShowOnlyTimeless") = "TRUE" Then
                        Me.chkActivityOnlyTimeless.Checked = True
                    Else
                        Me.chkActivityOnlyTimeless.Checked = False
                    End If

                    If Me.TableName.ToUpper = "ACTIVITY" Then
                        If Not Me.PreferencesDashboard Is Nothing Then
                            ' The key is built from TableName as it stands, for example
                            ' "ACTIVITY.ACTOLEREADER". SavePreferences writes it with the same
                            ' prefix, so the two sides stay in step.
                            If Me.PreferencesDashboard.GetValue(Me.TableName & ".ACTOLEREADER") = "TRUE" Then
                                Me.chkACTOLEReader.Checked = True
                            Else
                                Me.chkACTOLEReader.Checked = False
                            End If
                        Else
                            Me.chkACTOLEReader.Checked = False
                        End If
                    Else
                        Me.chkACTOLEReader.Checked = True
                    End If


                    ' The note label is shown together with the activity options panel.
                    Me.lblNote.Visible = True

                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "LoadPreferencesGeneric")
        End Try

    End Function
    ''' <summary>
    ''' Copies the first series' legend text and legend visibility, and the first title's text and
    ''' visibility, into the editor controls. A chart with no series or no titles leaves the
    ''' matching controls unchanged. It returns True on success; on an exception it logs and returns
    ''' the default False.
    ''' </summary>
    Private Function LoadPreferencesChart() As Boolean

        Try


            ' The change handlers are detached so that the Checked assignments below do not run
            ' them and push values back onto the chart while the controls are only being filled.
            RemoveHandler Me.chkShowInLegend.CheckedChanged, AddressOf chkShowInLegend_CheckedChanged
            RemoveHandler Me.chkShowTitle.CheckedChanged, AddressOf chkShowTitle_CheckedChanged

            If Me.ChartControl1.Series.Count > 0 Then
                Me.txtLegendText.Text = Me.ChartControl1.Series(0).LegendText
                Me.chkShowInLegend.Checked = Me.ChartControl1.Series(0).ShowInLegend
            End If
            If Me.ChartControl1.Titles.Count > 0 Then
                Me.txtTitleText.Text = Me.ChartControl1.Titles(0).Text
                Me.chkShowTitle.Checked = Me.ChartControl1.Titles(0).Visible
            End If

            ' The handlers are reattached once the controls reflect the chart, so user edits from
            ' here on reach the chart again.
            AddHandler Me.chkShowInLegend.CheckedChanged, AddressOf chkShowInLegend_CheckedChanged
            AddHandler Me.chkShowTitle.CheckedChanged, AddressOf chkShowTitle_CheckedChanged

            Return True
        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try

    End Function
    ''' <summary>
    ''' Returns False when no table is chosen or any step throws, and True otherwise. uiBtnOK_Click
    ''' relies on this result to decide whether to close the form.
    ''' </summary>
    Private Function SavePreferences() As Boolean

        Try


            ' An empty TableName stops the save before any layout file or key is written.
            If Me.TableName = String.Empty Then
                MessageBox.Show("Please select a table for this dashboard.", "Gallanex Dashboard", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            '//////////////////////////////////////////////////////////////////
            'Save layouts. 
            '//////////////////////////////////////////////////////////////////

            Select Case Me.EntityDashboardMode
                ' The layout goes to the preference store's file name when a store exists, and
                ' otherwise to the form's own file name. The pivot and gauge cases below follow
                ' the same rule.
                Case GallanexEnumorators.ComponentStyle.Chart
                    If Me.PreferencesDashboard Is Nothing Then
                        Me.ChartControl1.SaveToFile(Me.ChartConfigurationFilename)
                    Else
                        Me.ChartControl1.SaveToFile(Me.PreferencesDashboard.ChartConfigurationFilename)
                    End If
                Case GallanexEnumorators.ComponentStyle.PivotGrid
                    If Me.PreferencesDashboard Is Nothing Then
                        Me.PivotGridControl1.SaveLayoutToXml(Me.PivotConfigurationFilename, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                    Else
                        Me.PivotGridControl1.SaveLayoutToXml(Me.PreferencesDashboard.PivotConfigurationFilename, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                        ' The pivot skin name is kept only when a preference store exists, because
                        ' only then is there a place to store the key.
                        Me.PreferencesDashboard.SetValue("Pivotgrid.SkinName", Me.PivotGridControl1.LookAndFeel.SkinName)
                    End If

                ' These modes write no separate file here; the GridEX layout is saved further down
                ' under Filter.FilterEditor whenever a preference store exists.
                Case GallanexEnumorators.ComponentStyle.GridEx, GallanexEnumorators.ComponentStyle.Grid, GallanexEnumorators.ComponentStyle.List

                Case GallanexEnumorators.ComponentStyle.Guage

                    If Me.PreferencesDashboard Is Nothing Then
                        Me.GuageControl1.SaveLayoutToXml(Me.GuageConfigurationFilename)
                    Else
                        Me.GuageControl1.SaveLayoutToXml(Me.PreferencesDashboard.GuageConfigurationFilename)
                        Me.PreferencesDashboard.SetValue("Guage.SkinName", Me.GuageControl1.LookAndFeel.SkinName)
                    End If

            End Select

            ' Without a preference store, the save ends after the layout file and returns True
            ' with no keys written.
            If Not Me.PreferencesDashboard Is Nothing Then


                '//////////////////////////////////////////////////////////////////
                'Write User Selection to disk. 
                '//////////////////////////////////////////////////////////////////

                Me.PreferencesDashboard.SetValue("QueryString", Me.ExternalSQLString)

                ' WriteSchema puts the schema inline with the user data, so a later ReadXml can
                ' rebuild the tables, including the Rules table used below, with their column
                ' types.
                Me.oDSUsers.WriteXml(Me.PreferencesDashboard.PreferenceFolderShared & "\AvailUsers.xml", System.Data.XmlWriteMode.WriteSchema)


                '//////////////////////////////////////////////////////////////////
                'Save options for view and edit and design. 
                'Pull the value of the dataset for active only. 
                'Save that value. 
                '//////////////////////////////////////////////////////////////////

                Me.PreferencesDashboard.SetValue("Filter.UserActiveOnly", Me.cboDateUseTypes.SelectedIndex.ToString)
                '//////////////////////////////////////////////////////////////////
                'Save selected date range. 
                'Pull value of grid.
                'Save value. 
                '//////////////////////////////////////////////////////////////////

                If Not Me.GridEX_DateRange.GetRow Is Nothing Then
                    ' The selected date-range row's DataRow is cast to myGridEXFormatCondition and
                    ' its Key is stored. With no row selected, the earlier stored value stays.
                    Me.PreferencesDashboard.SetValue("Filter.CurrentDateRange", CType(Me.GridEX_DateRange.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Key.ToString)
                End If


                '//////////////////////////////////////////////////////////////////
                'Save selected date field. 
                'Pull value from combo. 
                'Save value. 
                'This one is complicated. 
                'Grab the value text and convert it to be a header name. 
                'Save header name. 
                'Save actual name. 
                '//////////////////////////////////////////////////////////////////

                Dim sDateRangeField As String = String.Empty
                ' Two keys are kept. Filter.DateRangeField holds the value returned by
                ' ConvertDataMemberForOLEDB2. Filter.DateRangeFieldSelected keeps the raw
                ' ObjectNamed.Value, which LoadPreferencesGeneric matches against the combo items.
                ' With nothing selected, both keys stay unchanged.
                If Me.cboDateFields.SelectedItem Is Nothing Then
                Else
                    sDateRangeField = CType(Me.cboDateFields.SelectedItem, ObjectNamed).Value.ToString
                    sDateRangeField = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(ACTTableName.Table, Me.TableName, sDateRangeField, Nothing, False, Nothing)
                    Me.PreferencesDashboard.SetValue("Filter.DateRangeField", sDateRangeField)
                    Me.PreferencesDashboard.SetValue("Filter.DateRangeFieldSelected", CType(Me.cboDateFields.SelectedItem, ObjectNamed).Value.ToString)
                End If


                If Me.PreferencesDashboard.GetValue("Filter.DateRangeField") = "[ACTIVITY].[CREATE_DATE]" Then
                    Dim sDateRangeFieldHeader As String = ""

                End If

                '//////////////////////////////////////////////////////////////////
                'Save Preferences: Options for pulling dashboard data. 
                '//////////////////////////////////////////////////////////////////

                Me.PreferencesDashboard.SetValue("Security.View", Me.cboSecurityView.SelectedValue.ToString)
                ' With an enum array as the DataSource and no ValueMember, SelectedValue is the
                ' enum item itself. ToString therefore stores its name, which the load side passes
                ' to GetSecurityRole, as for Security.View above.
                Me.PreferencesDashboard.SetValue("Security.Edit", Me.cboSecurityEdit.SelectedValue.ToString)
                Me.PreferencesDashboard.SetValue("Security.Design", Me.cboSecurityDesign.SelectedValue.ToString)
                ' The record manager list is stored as the string returned by GetSelectedUsers.
                Me.PreferencesDashboard.SetValue("Filter.RecordManagers", GetSelectedUsers())


                ' Flags are written as "TRUE" or "FALSE", the exact strings LoadPreferencesGeneric
                ' compares against.
                If Me.chkShowheader.Checked = True Then
                    Me.PreferencesDashboard.SetValue("Dashboard.ShowHeader", "TRUE")
                Else
                    Me.PreferencesDashboard.SetValue("Dashboard.ShowHeader", "FALSE")
                End If

                If Me.chkShowFooter.Checked = True Then
                    Me.PreferencesDashboard.SetValue("Dashboard.ShowFooter", "TRUE")
                Else
                    Me.PreferencesDashboard.SetValue("Dashboard.ShowFooter", "FALSE")
                End If

                If Me.chkBorderDashboard.Checked = True Then
                    Me.PreferencesDashboard.SetValue("Dashboard.ShowBorder", "TRUE")
                Else
                    Me.PreferencesDashboard.SetValue("Dashboard.ShowBorder", "FALSE")
                End If

                If Me.chkBorderChart.Checked = True Then
                    Me.PreferencesDashboard.SetValue("Chart.ShowBorder", "TRUE")
                Else
                    Me.PreferencesDashboard.SetValue("Chart.ShowBorder", "FALSE")
                End If


                ' Index 0 saves "ABOVE" and index 1 saves "BELOW". Any other index, including -1
                ' when nothing is selected, saves "HIDE".
                If Me.cboFilterBarPlacement.SelectedIndex = 0 Then
                    Me.PreferencesDashboard.SetValue("Dashboard.FilterBarLocation", "ABOVE")
                ElseIf Me.cboFilterBarPlacement.SelectedIndex = 1 Then
                    Me.PreferencesDashboard.SetValue("Dashboard.FilterBarLocation", "BELOW")
                Else
                    Me.PreferencesDashboard.SetValue("Dashboard.FilterBarLocation", "HIDE")
                End If

                ' The activity flags are saved for every table, even though their panel is shown
                ' only for the activity table.
                If Me.chkActivityCleared.Checked = True Then
                    Me.PreferencesDashboard.SetValue("ACTIVITY.ShowCleared", "TRUE")
                Else
                    Me.PreferencesDashboard.SetValue("ACTIVITY.ShowCleared", "FALSE")
                End If

                If Me.chkActivityPrivate.Checked = True Then
                    Me.PreferencesDashboard.SetValue("ACTIVITY.ShowPrivate", "TRUE")
                Else
                    Me.PreferencesDashboard.SetValue("ACTIVITY.ShowPrivate", "FALSE")
                End If

                If Me.chkActivityOnlyTimeless.Checked = True Then
                    Me.PreferencesDashboard.SetValue("ACTIVITY.ShowOnlyTimeless", "TRUE")
                Else
                    Me.PreferencesDashboard.SetValue("ACTIVITY.ShowOnlyTimeless", "FALSE")
                End If


                ' When the OLE reader box is cleared for the activity table, the keys of the
                ' enabled Rules rows are joined with ", ". For example, rows A enabled, B disabled
                ' and C enabled give "A, C". Every other case stores "TRUE" and clears
                ' SelectedUsers.
                If Not Me.chkACTOLEReader.Checked And Me.TableName.ToUpper = "ACTIVITY" Then
                    Me.PreferencesDashboard.SetValue(Me.TableName & ".ACTOLEREADER", "FALSE")
                    Dim sSelectedRecordManager As String = String.Empty
                    Dim iCount As Int32 = 0
                    For Each oKey As DataRow In Me.oDSUsers.Tables("Rules").Rows
                        ' The flag is upper-cased before the comparison, so "True" and "true" both
                        ' count as enabled.
                        If oKey.Item("isEnabled").ToString.ToUpper = "TRUE" Then
                            sSelectedRecordManager = sSelectedRecordManager.ToString & IIf(sSelectedRecordManager = String.Empty, "", ", ").ToString & oKey.Item("Key").ToString
                        End If

                    Next
                    Me.PreferencesDashboard.SetValue(Me.TableName & ".SelectedUsers", sSelectedRecordManager)
                Else
                    Me.PreferencesDashboard.SetValue(Me.TableName & ".ACTOLEREADER", "TRUE")
                    Me.PreferencesDashboard.SetValue(Me.TableName & ".SelectedUsers", String.Empty)
                End If

                ' The filter text is stored, and the same condition is put on the grid's root
                ' table before the layout is saved below.
                Me.PreferencesDashboard.SetValue("Filter.FilterString", Me.GetFilterCondition(Me.FilterEditor1.FilterCondition))
                If Not Me.FilterEditor1.FilterCondition Is Nothing Then
                    Me.GridEX.RootTable.FilterCondition = Me.FilterEditor1.FilterCondition
                End If
                Dim sTempFileName As String

                Try


                    ' The grid layout is written to a temp file and then read back as text into
                    ' Filter.FilterEditor, the key LoadPreferencesGeneric writes out to a temp
                    ' file again on load.
                    sTempFileName = IO.Path.GetTempPath + IO.Path.GetRandomFileName


                    Using oStream As New IO.FileStream(sTempFileName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                        Me.GridEX.SaveLayoutFile(oStream)
                    End Using


                    Using oReader As New System.IO.StreamReader(sTempFileName)
                        Me.PreferencesDashboard.SetValue("Filter.FilterEditor", oReader.ReadToEnd)
                    End Using


                    If System.IO.File.Exists(sTempFileName) Then
                        System.IO.File.Delete(sTempFileName)
                    End If
                Catch ex As Exception
                    ' A failure in the layout round-trip is only logged; SavePreferences still
                    ' returns True.
                    LogError.Write(ex, "Me.TableInfo.FilterEditor =objReader.ReadToEnd")
                End Try
            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "savePreferences")
        End Try
        Return False
    End Function

#End Region

#Region " Events "

    ''' <summary>
    ''' The form closes with OK only after a successful save. On a False result it stays open, so
    ''' the user can pick a table or retry.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        If SavePreferences() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The checkbox state is passed to RefreshDashboard, and the manual update button is shown only
    ''' while chkDeferUpdate is checked.
    ''' </summary>
    Private Sub chkAutoUpdateDashboard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDeferUpdate.CheckedChanged
        RefreshDashboard(Me.chkDeferUpdate.Checked)
        Me.uiBtnUpdateDashboard.Visible = Me.chkDeferUpdate.Checked
    End Sub

    ''' <summary>
    ''' A manual update always calls RefreshDashboard with False, whatever the checkbox state.
    ''' </summary>
    Private Sub uiBtnUpdateDashboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnUpdateDashboard.Click
        RefreshDashboard(False)
    End Sub

    ''' <summary>
    ''' This handler is attached by AddHandler in LoadPreferencesGeneric rather than by Handles, so
    ''' a change of date use type rebinds the available users only after the saved index has been
    ''' restored.
    ''' </summary>
    Private Sub cboDateUseTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        BindAvailUsers(UserFileName, True)
    End Sub

    ''' <summary>
    ''' Opens the designer for the current mode, passing the preference store's file name when a
    ''' store exists and the form's own file name otherwise. The grid modes pass the pivot
    ''' configuration file name. Errors are logged.
    ''' </summary>
    Private Sub uiBtbnOpenDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtbnOpenDesigner.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Select Case Me.EntityDashboardMode
                Case GallanexEnumorators.ComponentStyle.Chart
                    If Me.PreferencesDashboard Is Nothing Then
                        OpenChartWizard(Me.ChartConfigurationFilename)
                    Else
                        OpenChartWizard(Me.PreferencesDashboard.ChartConfigurationFilename)
                    End If
                Case GallanexEnumorators.ComponentStyle.PivotGrid
                    If Me.PreferencesDashboard Is Nothing Then
                        OpenPivotWizard(Me.PivotConfigurationFilename)
                    Else
                        OpenPivotWizard(Me.PreferencesDashboard.PivotConfigurationFilename)
                    End If
                Case GallanexEnumorators.ComponentStyle.GridEx, GallanexEnumorators.ComponentStyle.Grid, GallanexEnumorators.ComponentStyle.List
                    If Me.PreferencesDashboard Is Nothing Then
                        OpenGridWizard(Me.PivotConfigurationFilename)
                    Else
                        OpenGridWizard(Me.PreferencesDashboard.PivotConfigurationFilename)
                    End If
                Case GallanexEnumorators.ComponentStyle.Guage
                    If Me.PreferencesDashboard Is Nothing Then
                        OpenGuageWizard(Me.GuageConfigurationFilename)
                    Else
                        OpenGuageWizard(Me.PreferencesDashboard.GuageConfigurationFilename)
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "uiBtbnOpenDesigner_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shows a save dialog that opens in the shared layout folder for the mode. The chart suggests
    ''' "TableName.cht", while the pivot and gauge suggest "Untitled.piv" or "Untitled.gau". The
    ''' grid modes offer nothing. Cancelling writes no file, and any exception is logged.
    ''' </summary>
    Private Sub uiBtnLayoutSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnLayoutSaveAs.Click
        Try
            Select Case Me.EntityDashboardMode
                Case GallanexEnumorators.ComponentStyle.Chart
                    Dim oDialog As New SaveFileDialog
                    Dim sExtension As String = "cht"
                    oDialog.Filter = "Gallanex Chart Template (*." & sExtension & ")|*." & sExtension
                    oDialog.InitialDirectory = Me.PreferencesDashboard.PreferenceFolderSharedChartLayouts
                    oDialog.CreatePrompt = False
                    oDialog.Title = "Impact Suite"
                    oDialog.FileName = Me.TableName & "." & sExtension
                    If oDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        Me.ChartControl1.SaveToFile(oDialog.FileName)
                    End If
                Case GallanexEnumorators.ComponentStyle.PivotGrid
                    Dim oDialog As New SaveFileDialog
                    Dim sExtension As String = "piv"
                    oDialog.Filter = "Gallanex Pivot Template (*." & sExtension & ")|*." & sExtension
                    oDialog.InitialDirectory = Me.PreferencesDashboard.PreferenceFolderSharedPivotLayouts
                    oDialog.CreatePrompt = False
                    oDialog.Title = "Impact Suite"
                    oDialog.FileName = "Untitled." & sExtension
                    If oDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        Me.PivotGridControl1.SaveLayoutToXml(oDialog.FileName, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                    End If
                Case GallanexEnumorators.ComponentStyle.GridEx, GallanexEnumorators.ComponentStyle.Grid, GallanexEnumorators.ComponentStyle.List

                Case GallanexEnumorators.ComponentStyle.Guage
                    Dim oDialog As New SaveFileDialog
                    Dim sExtension As String = "gau"
                    oDialog.Filter = "Gallanex Guage Template (*." & sExtension & ")|*." & sExtension
                    oDialog.InitialDirectory = Me.PreferencesDashboard.PreferenceFolderSharedGuageLayouts
                    oDialog.CreatePrompt = False
                    oDialog.Title = "Impact Suite"
                    oDialog.FileName = "Untitled." & sExtension
                    If oDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        Me.GuageControl1.SaveLayoutToXml(oDialog.FileName)
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "uiBtnLayoutSaveAs_Click")
        End Try
    End Sub

#End Region


End Class
