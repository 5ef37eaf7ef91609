' Routes keyboard and mouse input on the view's Janus grid (usrGridExGeneric.GridEX) to font
' sizing, activity shortcuts, clipboard, selection and row navigation. Ctrl+wheel and Ctrl+numpad
' plus/minus change the grid font by one unit. The new size is copied into every row of the
' dsColorsRule "Rules" table, written to PreferencesEntity.ColorRulesFileName and reloaded through
' RefreshColors, so the colour rules keep the same size. When the host table is Activities and the
' reschedule preference is on, Alt+digit sets the priority of the selected activities and
' Ctrl+digit reschedules them by amounts read from preferences. Both then refresh the list.
' Filter-row edits reset the navigation caption and commit the typed filter.
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Activities

Imports Gallanex.Common.Extensions
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Code
Imports Janus.Windows.GridEX
Imports Act.Shared
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.ImportEngine

Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Gallanex.Common.DocEngine
Imports DevExpress.Utils
Imports DevExpress.Utils.Base
Imports DevExpress.XtraSplashScreen
Imports Gallanex.Common.Dashboards
Imports DevExpress.XtraExport.Helpers
Imports DevExpress.DocumentServices.ServiceModel.DataContracts
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGauges.Core.Model
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Views.Controls
Imports DevExpress.Characters
Imports DevExpress.XtraReports.Parameters
Imports Gallanex.Common.Data


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Acts only while Ctrl is held. The handlers are swapped relative to their names: a positive
    ''' delta (wheel away from the user) calls DecreseGridFont, which adds one to the size, and a
    ''' negative delta calls IncreaseGridFont, which subtracts one. A zero delta does nothing, and
    ''' any exception, including a failed cast of e, is swallowed.
    ''' </summary>
    Private Sub GridEX1_MouseWheel(sender As Object, e As EventArgs)
        Try
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then


                Dim num As Integer = CType(e, MouseEventArgs).Delta

                If num = 0 Then
                    'do nothing
                ElseIf num > 0 Then
                    DecreseGridFont()
                ElseIf num < 0 Then
                    IncreaseGridFont()
                End If


            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' When the current row is the filter row, the navigation caption shows no position against the
    ''' record count. For example, 1234 records gives "0 of 1,234" under a culture that groups with
    ''' commas. The caption item is then resized to the measured pixel width of that text, so longer
    ''' counts are not clipped.
    ''' </summary>
    Private Sub GridEX1_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            If CType(sender, Janus.Windows.GridEX.GridEX).GetRow IsNot Nothing Then
                If CType(sender, Janus.Windows.GridEX.GridEX).GetRow.RowType = RowType.FilterRow Then
                    bbNavPosition.Caption = "0 of " + usrGridExGeneric.GridEX.RecordCount.ToString("n0")
                    bbNavPosition.Width = TextRenderer.MeasureText(bbNavPosition.Caption, bbNavPosition.Font).Width
                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "GridEX1_KeyUp")
        End Try

    End Sub

    ''' <summary>
    ''' Shrinks the grid font by one unit, keeping family, style, unit and character set. Per-view
    ''' resizing can be disabled by storing "FALSE" under
    ''' "&lt;EntityViewMode&gt;.&lt;EntityTabMode&gt;.GridExFont.AllowResizing". Every failure is
    ''' swallowed. If the size would drop to zero or below, the Font constructor throws and nothing
    ''' changes.
    ''' </summary>
    Private Sub IncreaseGridFont()
        Try
            If PreferencesEntity.GetValue(EntityViewMode.ToString() + "." + EntityTabMode.ToString() + ".GridExFont.AllowResizing") = "FALSE" Then Return

            Dim newFont As New System.Drawing.Font(usrGridExGeneric.GridEX.Font.FontFamily, usrGridExGeneric.GridEX.Font.Size - (1), usrGridExGeneric.GridEX.Font.Style, usrGridExGeneric.GridEX.Font.Unit, usrGridExGeneric.GridEX.Font.GdiCharSet, usrGridExGeneric.GridEX.Font.GdiVerticalFont)
            usrGridExGeneric.GridEX.Font = newFont
            usrGridExGeneric.GridEX.RowFormatStyle.Font = newFont


            ' The new size is stored in each colour rule so that rule formatting matches the grid.
            ' CInt rounds the size, so 8.25 becomes 8. A row that cannot be cast to RulesRow is
            ' skipped, and the loop carries on.
            For Each rule In dsColorsRule.Tables("Rules").Rows
                Try
                    CType(rule, Gallanex.Common.GridEx.Rules.RulesRow).FormatStyle_FontSize = CInt(newFont.Size)
                Catch ex As Exception

                End Try
            Next

            usrGridExGeneric.GridEX.HeaderFormatStyle.Font = newFont

            ' The rules must be written to the file before RefreshColors reads it back; in the
            ' opposite order the reload would restore the old sizes. WriteSchema keeps the table
            ' structure in the file.
            dsColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, System.Data.XmlWriteMode.WriteSchema)
            RefreshColors(PreferencesEntity.ColorRulesFileName, True)

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Mirror of IncreaseGridFont in the other direction: it adds one to the current size, so 9
    ''' becomes 10. It checks the same AllowResizing preference and persists through the same rules
    ''' file.
    ''' </summary>
    Private Sub DecreseGridFont()
        Try
            If PreferencesEntity.GetValue(EntityViewMode.ToString() + "." + EntityTabMode.ToString() + ".GridExFont.AllowResizing") = "FALSE" Then Return

            Dim newFont As New System.Drawing.Font(usrGridExGeneric.GridEX.Font.FontFamily, usrGridExGeneric.GridEX.Font.Size + (1), usrGridExGeneric.GridEX.Font.Style, usrGridExGeneric.GridEX.Font.Unit, usrGridExGeneric.GridEX.Font.GdiCharSet, usrGridExGeneric.GridEX.Font.GdiVerticalFont)

            usrGridExGeneric.GridEX.Font = newFont
            usrGridExGeneric.GridEX.RowFormatStyle.Font = newFont


            For Each rule In dsColorsRule.Tables("Rules").Rows
                Try
                    CType(rule, Gallanex.Common.GridEx.Rules.RulesRow).FormatStyle_FontSize = CInt(newFont.Size)
                Catch ex As Exception

                End Try
            Next


            usrGridExGeneric.GridEX.HeaderFormatStyle.Font = newFont

            dsColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, System.Data.XmlWriteMode.WriteSchema)
            RefreshColors(PreferencesEntity.ColorRulesFileName, True)

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Font shortcuts come first: Ctrl+numpad minus shrinks the font and Ctrl+numpad plus enlarges
    ''' it. Only the Activities shortcut block sits inside the Try, and its failures are logged
    ''' under "ActivityJumpAhead". The Enter, clipboard, select and arrow handling that follows is
    ''' outside the Try, so its exceptions reach the caller.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try

            If e.Modifiers = Keys.Control Then
                If e.KeyValue = System.Windows.Forms.Keys.Subtract Then IncreaseGridFont()
                If e.KeyValue = System.Windows.Forms.Keys.Add Then DecreseGridFont()
            End If


            If HostTableName = ACTTableName.Activities Then
                ' The whole activity shortcut block depends on the
                ' "TaskList.RescheduleActivitiesWithKeys" preference being exactly "TRUE".
                If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeys") = "TRUE" Then

                    ' Exit Try leaves only the shortcuts. With nothing selected, the Enter,
                    ' clipboard, select and arrow handling further down still runs.
                    If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Try

                    If e.Modifiers = Keys.Alt Then

                        ' Alt+1 through Alt+5 (top-row or numpad digits) map to priorities None,
                        ' Low, Normal, VeryHigh and High, in that order, so 4 is VeryHigh and 5 is
                        ' High. Each activity is updated on its own and the list is refreshed once
                        ' afterwards. Only the Alt+1 branch returns focus to the grid first.
                        If e.KeyCode = System.Windows.Forms.Keys.D1 Or e.KeyCode = System.Windows.Forms.Keys.NumPad1 Then

                            'assign priority of zero

                            For Each oact As Activity In GetActivityListSelected(True)
                                oact.Priority = HostFramework.Activities.GetActivityPriority(ActivityPrioritySet.None)
                                oact.Update()
                            Next

                            CType(sender, Janus.Windows.GridEX.GridEX).Focus()
                            RefreshList()

                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D2 Or e.KeyCode = System.Windows.Forms.Keys.NumPad2 Then

                            For Each oact As Activity In GetActivityListSelected(True)
                                oact.Priority = HostFramework.Activities.GetActivityPriority(ActivityPrioritySet.Low)
                                oact.Update()
                            Next

                            RefreshList()

                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D3 Or e.KeyCode = System.Windows.Forms.Keys.NumPad3 Then

                            For Each oact As Activity In GetActivityListSelected(True)
                                oact.Priority = HostFramework.Activities.GetActivityPriority(ActivityPrioritySet.Normal)
                                oact.Update()
                            Next

                            RefreshList()

                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D4 Or e.KeyCode = System.Windows.Forms.Keys.NumPad4 Then

                            For Each oact As Activity In GetActivityListSelected(True)
                                oact.Priority = HostFramework.Activities.GetActivityPriority(ActivityPrioritySet.VeryHigh)
                                oact.Update()
                            Next

                            RefreshList()

                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D5 Or e.KeyCode = System.Windows.Forms.Keys.NumPad5 Then

                            For Each oact As Activity In GetActivityListSelected(True)
                                oact.Priority = HostFramework.Activities.GetActivityPriority(ActivityPrioritySet.High)
                                oact.Update()
                            Next

                            RefreshList()


                        End If
                    End If

                    If e.Modifiers = Keys.Control Then

                        ' The five counters start at zero for each key press. RescheduleAmount
                        ' receives them together with the preference string stored for the pressed
                        ' digit, "TaskList.RescheduleActivitiesWithKeysCTRL0" through "CTRL9". The
                        ' same counters are then passed to RescheduleSelectedActivities.
                        Dim intSecond As Integer = 0
                        Dim intMinute As Integer = 0
                        Dim intHour As Integer = 0
                        Dim intDay As Integer = 0
                        Dim intMonths As Integer = 0

                        Dim businessDaysOnly As Boolean = False

                        ' Read once per key press and applied to whichever digit was pressed.
                        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysBusinessDays") = "TRUE" Then businessDaysOnly = True

                        If e.KeyCode = System.Windows.Forms.Keys.D1 Or e.KeyCode = System.Windows.Forms.Keys.NumPad1 Then
                            RescheduleAmount(intSecond, intMinute, intHour, intDay, intMonths, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL1"))
                            RescheduleSelectedActivities(intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)

                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D2 Or e.KeyCode = System.Windows.Forms.Keys.NumPad2 Then
                            RescheduleAmount(intSecond, intMinute, intHour, intDay, intMonths, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL2"))
                            RescheduleSelectedActivities(intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)
                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D3 Or e.KeyCode = System.Windows.Forms.Keys.NumPad3 Then
                            RescheduleAmount(intSecond, intMinute, intHour, intDay, intMonths, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL3"))
                            RescheduleSelectedActivities(intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)
                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D4 Or e.KeyCode = System.Windows.Forms.Keys.NumPad4 Then
                            RescheduleAmount(intSecond, intMinute, intHour, intDay, intMonths, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL4"))
                            RescheduleSelectedActivities(intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)
                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D5 Or e.KeyCode = System.Windows.Forms.Keys.NumPad5 Then
                            RescheduleAmount(intSecond, intMinute, intHour, intDay, intMonths, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL5"))
                            RescheduleSelectedActivities(intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)
                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D6 Or e.KeyCode = System.Windows.Forms.Keys.NumPad6 Then
                            RescheduleAmount(intSecond, intMinute, intHour, intDay, intMonths, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL6"))
                            RescheduleSelectedActivities(intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)
                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D7 Or e.KeyCode = System.Windows.Forms.Keys.NumPad7 Then
                            RescheduleAmount(intSecond, intMinute, intHour, intDay, intMonths, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL7"))
                            RescheduleSelectedActivities(intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)
                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D8 Or e.KeyCode = System.Windows.Forms.Keys.NumPad8 Then
                            RescheduleAmount(intSecond, intMinute, intHour, intDay, intMonths, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL8"))
                            RescheduleSelectedActivities(intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)
                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D9 Or e.KeyCode = System.Windows.Forms.Keys.NumPad9 Then
                            RescheduleAmount(intSecond, intMinute, intHour, intDay, intMonths, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL9"))
                            RescheduleSelectedActivities(intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)
                        ElseIf e.KeyCode = System.Windows.Forms.Keys.D0 Or e.KeyCode = System.Windows.Forms.Keys.NumPad0 Then
                            RescheduleAmount(intSecond, intMinute, intHour, intDay, intMonths, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL0"))
                            RescheduleSelectedActivities(intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)

                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_KeyDown:ActivityJumpAhead")
        End Try


        ' Enter opens the selection the same way a double-click does. It runs whatever the host
        ' table and modifiers are.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            'enter pressed, execute

            GridEX1_DoubleClickSelected(sender, New EventArgs)
        End If


        If e.Control AndAlso e.KeyCode = Keys.C Then
            ' Copies the grid's clip string representation of the current selection.
            Clipboard.SetDataObject(usrGridExGeneric.GridEX.GetClipString)
        End If

        If e.Control AndAlso e.KeyCode = Keys.V Then
            ' Paste is only forwarded while a cell edit box exists. Otherwise Ctrl+V does nothing
            ' here.
            If usrGridExGeneric.GridEX.EditTextBox IsNot Nothing Then
                usrGridExGeneric.GridEX.EditTextBox.Paste()
            End If
        End If

        If e.Control AndAlso e.KeyCode = Keys.A Then
            GridEXSelectAll(usrGridExGeneric.GridEX)
        End If

        ' Ctrl+D clears the row selection outright. It does not go through GridEXSelectNone, so it
        ' also clears while a cell is being edited.
        If e.Control AndAlso e.KeyCode = Keys.D Then
            usrGridExGeneric.GridEX.SelectedItems.Clear()

        End If

        ' The check compares against Shift alone: Shift+arrow is left to the grid, but
        ' Ctrl+Shift+arrow still navigates. Setting Handled keeps the grid from applying its own
        ' arrow movement on top of NavigationMoveNext or NavigationMoveBack.
        If Control.ModifierKeys <> Keys.Shift Then
            If e.KeyCode = System.Windows.Forms.Keys.Down Then
                NavigationMoveNext()
                e.Handled = True

            End If
        End If
        If Control.ModifierKeys <> Keys.Shift Then
            If e.KeyCode = System.Windows.Forms.Keys.Up Then
                NavigationMoveBack()
                e.Handled = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' While a cell is being edited, Ctrl+A selects that cell's text rather than rows. Otherwise it
    ''' selects every row of usrGridExGeneric.GridEX, not of the grid argument. Exceptions are
    ''' swallowed.
    ''' </summary>
    Private Sub GridEXSelectAll(ByVal grid As Janus.Windows.GridEX.GridEX)

        Try
            If grid.EditMode = EditMode.InProgress Then
                grid.SelectCurrentCellText()
            Else

                usrGridExGeneric.GridEX.SelectAll()

            End If
        Catch ex As Exception

        End Try



    End Sub

    ''' <summary>
    ''' Same edit-mode rule as GridEXSelectAll: while a cell is being edited only its text is
    ''' selected. Otherwise the grid's row selection is emptied.
    ''' </summary>
    Private Sub GridEXSelectNone(ByVal grid As Janus.Windows.GridEX.GridEX)
        If grid.EditMode = EditMode.InProgress Then
            grid.SelectCurrentCellText()
        Else
            grid.SelectedItems.Clear()
        End If

    End Sub

    ''' <summary>
    ''' A grouping change re-runs SetMenuConditions with False, and failures are logged rather than
    ''' raised.
    ''' </summary>
    Private Sub GridEX_GroupsChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.GroupsChangedEventArgs)
        Try
            SetMenuConditions(False)
        Catch ex As Exception
            LogError.Write(ex, "GridEX_GroupsChanged")
        End Try

    End Sub

    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub


    Private Sub GridEX1_CurrentCellChanging(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.CurrentCellChangingEventArgs)


    End Sub

    Private Sub GridEX1_InitCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.InitCustomEditEventArgs)

        Try

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_InitCustomEdit")
        End Try

    End Sub

    ''' <summary>
    ''' When a custom editor closes on the filter row, UpdateData commits the entered value so the
    ''' filter takes effect. Edits on other row types are left to the grid.
    ''' </summary>
    Private Sub GridEX1_EndCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EndCustomEditEventArgs)
        Try
            If e.Row.RowType = RowType.FilterRow Then
                CType(sender, Janus.Windows.GridEX.GridEX).UpdateData()
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_EndCustomEdit")
        End Try

    End Sub

    ''' <summary>
    ''' Reschedules the selected activities by the amounts a Ctrl+digit key gives. Activity notifications are
    ''' suspended while the whole selection is rescheduled and the list is refreshed, and resumed afterwards (also
    ''' when either fails).
    ''' </summary>
    Private Sub RescheduleSelectedActivities(ByVal intSecond As Integer, ByVal intMinute As Integer, ByVal intHour As Integer, ByVal intDay As Integer, ByVal intMonths As Integer, ByVal businessDaysOnly As Boolean)
        HostFramework.Activities.SuspendNotification()
        Try
            ' Takes the selection from GetActivityListSelected(True), the same call the Alt+digit
            ' priority shortcuts use. The list refresh happens while notifications are still
            ' suspended.
            Classes.Activities.RescheduleActivities(HostFramework, GetActivityListSelected(True), intSecond, intMinute, intHour, intDay, intMonths, businessDaysOnly)
            RefreshList()
        Finally
            HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

End Class
