' Lets the user set activity-tracking options for one custom sub-entity: which activity project
' types are enabled, and which numeric fields of the sub-entity total the values of attached
' activities. The constructor fills two Janus grids. The project-type grid comes from the "Rules"
' table of an XML file named in the preferences. The calculations grid comes from a DataTable with
' one row per Decimal, Number or Money field, each row seeded from preference keys built from the
' entity name and the field alias. Checking a project type writes the check back into the rule
' rows and rewrites the whole XML file, while editing a calculations cell stores that row's
' preferences and a combined list of the active fields.
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.Preferences_Impact
Imports Gallanex.Common.Utilities
Imports Act.Framework.Activities
Imports System.Data

''' <summary>
''' Every handler builds its preference keys and file paths from the framework, preferences and
''' entity descriptor that the constructor stores.
''' </summary>
Public Class frmAboutActivityOptions
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Read and written by key for the radio buttons and the calculation rows; it also supplies the
    ''' XML file name for the project-type rules.
    ''' </summary>
    Private Preferences As Preferences_Impact
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Its Name is part of every calculation preference key and selects the sub-entity manager, so
    ''' it must not be Nothing when the constructor runs.
    ''' </summary>
    Private ActivityCustomEntityDescriptor As CustomEntityDescriptor = Nothing
    ''' <summary>
    ''' Holds the "Rules" table loaded from the XML file, and is the object written back to that
    ''' file after each project-type change.
    ''' </summary>
    Friend odsTypesProjects As New Rules
    ''' <summary>
    ''' One row per numeric field of the sub-entity, bound to the calculations grid; columns are
    ''' Active, CustomField, ActivityTypes and DurationType.
    ''' </summary>
    Private dtTActivityTypesCalculations As DataTable = Nothing
    ''' <summary>
    ''' Obtained by entity name in PopulatedtActivityTypesCalculations and used there to list the
    ''' sub-entity's field descriptors.
    ''' </summary>
    Private activityCustomEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

    Public Sub New(hostFramework As Act.Framework.ActFramework, preferences As Preferences_Impact, fldActivity As Act.Framework.CustomEntities.CustomEntityDescriptor)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Call GridExFunctions.GridExSetDefaultStyleAbout(Me.GridEXActivityTypesProjects)
        Call GridExFunctions.GridExSetDefaultStyleAbout(Me.GridEXActivityTypesCalculations)

        Me.HostFramework = hostFramework
        Me.Preferences = preferences
        Me.ActivityCustomEntityDescriptor = fldActivity


        Me.GridEXActivityTypesProjects.Enabled = True
        Me.GridEXActivityTypesCalculations.Enabled = True
        ' BindTypesProjects loads and binds the project-type rules;
        ' PopulatedtActivityTypesCalculations then builds the calculation table and binds it.
        Call Me.BindTypesProjects()
        Me.PopulatedtActivityTypesCalculations()
        Me.lblActivityCalcDefault.Text = "When activities are attached, total the activity values into these " & Me.ActivityCustomEntityDescriptor.Name & " fields."

        ' Keys are prefixed with the current database, so each database keeps its own
        ' hours-or-minutes choice; only the exact string "TRUE" counts as checked.
        Me.radCalcActivityInHours.Checked = (Preferences.GetValue(hostFramework.CurrentDatabase & ".ActivityTracking.Calculate.Hours") = "TRUE")
        Me.radCalcActivityInMinutes.Checked = (Preferences.GetValue(hostFramework.CurrentDatabase & ".ActivityTracking.Calculate.Minutes") = "TRUE")
        ' With no stored choice for this database, neither key reads "TRUE", so hours becomes the
        ' default.
        If Me.radCalcActivityInHours.Checked = False And Me.radCalcActivityInMinutes.Checked = False Then
            Me.radCalcActivityInHours.Checked = True
        End If
        Me.odsTypesProjects = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesProjects, False)
        Me.GridEXActivityTypesCalculations.SetDataBinding(dtTActivityTypesCalculations, "")


    End Sub

    Private Sub frmAboutActivityOptions_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.GridEXActivityTypesProjects.Row = -3
        Me.GridEXActivityTypesCalculations.Row = -3
    End Sub

    Private Sub SaveChanges()
        ' Boolean.ToString gives "True" or "False"; upper-casing yields "TRUE" or "FALSE", the
        ' form the constructor compares against.
        Me.Preferences.SetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.Calculate.Hours", Me.radCalcActivityInHours.Checked.ToString.ToUpper)
        Me.Preferences.SetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.Calculate.Minutes", Me.radCalcActivityInMinutes.Checked.ToString.ToUpper)
    End Sub

    Private Sub PopulatedtActivityTypesCalculations()
        Try
            ' The table is rebuilt from scratch on each call, with typed columns so the grid edits
            ' Active as a Boolean and DurationType as an Int32.
            Me.dtTActivityTypesCalculations = New DataTable
            Me.dtTActivityTypesCalculations.Columns.Add("Active", System.Type.GetType("System.Boolean"))
            Me.dtTActivityTypesCalculations.Columns.Add("CustomField", System.Type.GetType("System.String"))
            Me.dtTActivityTypesCalculations.Columns.Add("ActivityTypes", System.Type.GetType("System.String"))
            Me.dtTActivityTypesCalculations.Columns.Add("DurationType", System.Type.GetType("System.Int32"))

            ' Turns ActivityTypes into a drop-down limited to the host's activity type names, with
            ' the name used as both stored value and display text.
            Dim coACTIVITY As Janus.Windows.GridEX.GridEXColumn = Me.GridEXActivityTypesCalculations.RootTable.Columns("ActivityTypes")
            coACTIVITY.HasValueList = True
            coACTIVITY.LimitToList = True
            coACTIVITY.EditType = Janus.Windows.GridEX.EditType.DropDownList
            coACTIVITY.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.UseEditValue
            Dim vl As Janus.Windows.GridEX.GridEXValueListItemCollection = coACTIVITY.ValueList
            ' Clearing first keeps the list from holding the same type names twice if the column
            ' was already filled.
            vl.Clear()
            For Each activityType As ActivityType In Me.HostFramework.Activities.GetActivityTypes(False)
                vl.Add(New Janus.Windows.GridEX.GridEXValueListItem(activityType.Name, activityType.Name))
            Next

            ' DurationType stores 0 for "Activity duration" and 1 for "Matching field value"; the
            ' preference holds that number as text.
            Dim coDurationType As Janus.Windows.GridEX.GridEXColumn = Me.GridEXActivityTypesCalculations.RootTable.Columns("DurationType")
            coDurationType.HasValueList = True
            coDurationType.LimitToList = True
            coDurationType.EditType = Janus.Windows.GridEX.EditType.DropDownList
            coDurationType.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.UseEditValue
            Dim vlDurationType As Janus.Windows.GridEX.GridEXValueListItemCollection = coDurationType.ValueList
            vlDurationType.Clear()
            vlDurationType.Add(New Janus.Windows.GridEX.GridEXValueListItem(0, "Activity duration"))
            vlDurationType.Add(New Janus.Windows.GridEX.GridEXValueListItem(1, "Matching field value"))

            Me.GridEXActivityTypesCalculations.SetDataBinding(Me.dtTActivityTypesCalculations, "")

            Me.dtTActivityTypesCalculations.Rows.Clear()
            Me.activityCustomEntityManager = Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Me.ActivityCustomEntityDescriptor.Name)

            For Each fldDecimal As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In Me.activityCustomEntityManager.GetFieldDescriptors
                ' Only Decimal, Number and Money fields can be totalled, so fields of other types
                ' get no row.
                If fldDecimal.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                    Or fldDecimal.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                    Or fldDecimal.ACTFieldType = Act.Framework.Database.FieldDataType.Money Then
                    Select Case fldDecimal.Alias
                        ' These two aliases are numeric fields but are left out of the calculation
                        ' list.
                        Case "ColorInList", "PositionInList"
                            Continue For
                    End Select

                    Dim dr As DataRow = Me.dtTActivityTypesCalculations.NewRow

                    ' The key has the form
                    ' SubEntity.ActivityFields.ToCalculateUp.<entity>.<alias>.ACTIVE; any value
                    ' other than "TRUE", including an empty one, leaves the row inactive.
                    If Me.Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp." & Me.ActivityCustomEntityDescriptor.Name & "." & fldDecimal.Alias & ".ACTIVE") = "TRUE" Then
                        dr("Active") = True
                    Else
                        dr("Active") = False
                    End If

                    dr("CustomField") = fldDecimal.Alias

                    dr("ActivityTypes") = Me.Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp." & Me.ActivityCustomEntityDescriptor.Name & "." & fldDecimal.Alias & ".ACTIVITYTYPES")

                    ' A missing value and a value Convert.ToInt32 cannot parse both fall back to
                    ' 0, so every row gets a valid list entry; for example "abc" becomes 0
                    ' ("Activity duration").
                    If Me.Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp." & Me.ActivityCustomEntityDescriptor.Name & "." & fldDecimal.Alias & ".DURATIONTYPE") = String.Empty Then
                        dr("DurationType") = 0
                    Else
                        Try
                            dr("DurationType") = Convert.ToInt32(Me.Preferences.GetValue("SubEntity.ActivityFields.ToCalculateUp." & Me.ActivityCustomEntityDescriptor.Name & "." & fldDecimal.Alias & ".DURATIONTYPE"))
                        Catch ex As Exception
                            dr("DurationType") = 0
                        End Try
                    End If

                    Me.dtTActivityTypesCalculations.Rows.Add(dr)
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "cboActivityAttachedTo_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub BindTypesProjects()
        Try

            ' Sets up the same ActivityTypes and DurationType drop-downs on the calculations grid
            ' as the populate step does.
            Dim coACTIVITY As Janus.Windows.GridEX.GridEXColumn = Me.GridEXActivityTypesCalculations.RootTable.Columns("ActivityTypes")
            coACTIVITY.HasValueList = True
            coACTIVITY.LimitToList = True
            coACTIVITY.EditType = Janus.Windows.GridEX.EditType.DropDownList
            coACTIVITY.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.UseEditValue
            Dim vl As Janus.Windows.GridEX.GridEXValueListItemCollection = coACTIVITY.ValueList
            For Each activityType As ActivityType In Me.HostFramework.Activities.GetActivityTypes(False)
                vl.Add(New Janus.Windows.GridEX.GridEXValueListItem(activityType.Name, activityType.Name))
            Next

            Dim coDurationType As Janus.Windows.GridEX.GridEXColumn = Me.GridEXActivityTypesCalculations.RootTable.Columns("DurationType")
            coDurationType.HasValueList = True
            coDurationType.LimitToList = True
            coDurationType.EditType = Janus.Windows.GridEX.EditType.DropDownList
            coDurationType.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.UseEditValue
            Dim vlDurationType As Janus.Windows.GridEX.GridEXValueListItemCollection = coDurationType.ValueList
            vlDurationType.Add(New Janus.Windows.GridEX.GridEXValueListItem(0, "Activity duration"))
            vlDurationType.Add(New Janus.Windows.GridEX.GridEXValueListItem(1, "Matching field value"))

            Me.GridEXActivityTypesCalculations.SetDataBinding(Me.dtTActivityTypesCalculations, "")

            Me.odsTypesProjects = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesProjects, False)
            Dim DataSource As New ArrayList
            ' Each rule row becomes a grid item keyed on Column2; SetProjectTypeEnabled later
            ' matches rule rows by that same Column2 value.
            For Each Row As DataRow In Me.odsTypesProjects.Tables("Rules").Rows
                DataSource.Add(GridExFunctions.GridExBase(Me.GridEXActivityTypesProjects, Row, 0, "Column2", Nothing))
            Next
            ' Sorts the whole list, indexes 0 to Count - 1, by SortID before binding, so the grid
            ' shows the rules in that order.
            Arrays.SortObjectCol(DataSource, 0, DataSource.Count - 1, "SortID")
            Me.GridEXActivityTypesProjects.SetDataBinding(DataSource, "")
            ' Ties this handler to CellValueChanged so toggling a row's selector check writes the
            ' change through SetProjectTypeEnabled and saves the file.
            AddHandler Me.GridEXActivityTypesProjects.CellValueChanged, AddressOf GridEXActivityTypesProjects_CellValueChanged
        Catch ex As Exception
            LogError.Write(ex, "frmAbout:BindTypesProjects")
        End Try
    End Sub

    Private Sub GridEXActivityTypesProjects_LoadingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXActivityTypesProjects.LoadingRow
        Try
            ' Only record rows carry a bound format condition; the check is restored from its
            ' Enabled flag every time a row loads.
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition), Janus.Windows.GridEX.GridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesProjects_LoadingRow : ")
        End Try
    End Sub

    Private Sub GridEXActivityTypesProjects_CellValueChanged(sender As System.Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXActivityTypesProjects.CellValueChanged
        Try
            ' Only the selector (check) column changes the enabled state, but the file is
            ' rewritten after any cell change.
            If e.Column.ActAsSelector = True Then
                SetProjectTypeEnabled()
            End If
            ' Writes the entire rule set with its schema, replacing the file that
            ' BindTypesProjects loaded.
            Me.odsTypesProjects.WriteXml(Me.Preferences.xmlFileNameCalendarTypesProjects, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesProjects : ")
        End Try
    End Sub

    Private Sub GridEXActivityTypesProjects_DoubleClick(sender As System.Object, e As System.EventArgs) Handles GridEXActivityTypesProjects.DoubleClick
        Try
            ' A disabled grid ignores double-clicks, so nothing is toggled or saved.
            If Me.GridEXActivityTypesProjects.Enabled = False Then
                Exit Sub
            End If
            Me.GridEXActivityTypesProjects.GetRow.IsChecked = Not Me.GridEXActivityTypesProjects.GetRow.IsChecked
            ' The check set in code raises no CellValueChanged, so the change is kept and written here.
            SetProjectTypeEnabled()
            Me.odsTypesProjects.WriteXml(Me.Preferences.xmlFileNameCalendarTypesProjects, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesProjects_DoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current project type row's check into its bound Enabled, from which LoadingRow restores the check,
    ''' and into the rule rows with its key.
    ''' </summary>
    Private Sub SetProjectTypeEnabled()
        Dim blChecked As Boolean = Me.GridEXActivityTypesProjects.GetRow.IsChecked
        CType(Me.GridEXActivityTypesProjects.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled = blChecked
        Dim strKey As String = Me.GridEXActivityTypesProjects.GetRow.DataRow.Key
        For Each drRule As DataRow In Me.odsTypesProjects.Tables("Rules").Rows
            ' Rule rows with a null Column2 are skipped, since CStr cannot convert DBNull and such
            ' a row cannot match a key.
            If drRule.Item("Column2") IsNot DBNull.Value Then
                If CStr(drRule.Item("Column2")) = strKey Then
                    drRule.Item("isEnabled") = blChecked
                End If
            End If
        Next
    End Sub


    Private Sub GridEXActivityTypesCalculations_CellUpdated(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXActivityTypesCalculations.CellUpdated
        Try
            ' Each edit saves the preferences only for the grid's current row, identified by its
            ' field alias.
            Dim strCustomField As String = Me.GridEXActivityTypesCalculations.GetValue("CustomField").ToString

            ' "TRUE"/"FALSE" from the upper-cased Boolean matches what the populate step tests,
            ' and DurationType is stored as "0" or "1" for Convert.ToInt32 to read back.
            Me.Preferences.SetValue("SubEntity.ActivityFields.ToCalculateUp." & Me.ActivityCustomEntityDescriptor.Name & "." & strCustomField & ".ACTIVE", Me.GridEXActivityTypesCalculations.GetValue("Active").ToString.ToUpper)
            Me.Preferences.SetValue("SubEntity.ActivityFields.ToCalculateUp." & Me.ActivityCustomEntityDescriptor.Name & "." & strCustomField & ".ACTIVITYTYPES", Me.GridEXActivityTypesCalculations.GetValue("ActivityTypes").ToString)
            Me.Preferences.SetValue("SubEntity.ActivityFields.ToCalculateUp." & Me.ActivityCustomEntityDescriptor.Name & "." & strCustomField & ".DURATIONTYPE", Me.GridEXActivityTypesCalculations.GetValue("DurationType").ToString)

            ' Commits the pending edit to the bound DataTable, so the scan below sees the value
            ' just changed rather than the old one.
            Me.GridEXActivityTypesCalculations.UpdateData()

            Dim strActive As String = String.Empty
            ' Builds a bracketed list of every active field; for example, with Hours and Mileage
            ' active and Cost inactive, the value becomes "[Hours];[Mileage];".
            For intRow As Integer = 0 To Me.GridEXActivityTypesCalculations.RowCount - 1
                If CType(Me.GridEXActivityTypesCalculations.GetRow(intRow).DataRow, System.Data.DataRowView).Item("Active").ToString.ToUpper = "TRUE" Then
                    strActive &= "[" + CType(Me.GridEXActivityTypesCalculations.GetRow(intRow).DataRow, System.Data.DataRowView).Item("CustomField") + "];"
                End If
            Next
            ' Stored under a Default key per entity; if no row is active, an empty string is
            ' stored.
            Me.Preferences.SetValue("SubEntity.ActivityFields.ToCalculateUp.Default." & Me.ActivityCustomEntityDescriptor.Name, strActive)
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesCalculations_CellUpdated")
        End Try
    End Sub

    Private Sub uiBtnOK_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnOK.Click

    End Sub

End Class
