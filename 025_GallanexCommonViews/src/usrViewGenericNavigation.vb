' Holds navigation and view-state handlers for the usrViewGeneric control. Header-menu popups
' relabel their items from the current panel and grid state. The List, Pivot and Chart buttons
' switch the component style, then reload preferences and the list in that order. Saved
' expand/collapse states in mGroupState are reapplied to grid group headers by caption. Duration
' text such as "3 WEEKS" is parsed into year, month, day, hour or minute parts.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.WebService
Imports Act.Data
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX

Partial Public Class usrViewGeneric
   Inherits System.Windows.Forms.UserControl

   'UIPanel header..

#Region " set group states "
   ''' <summary>
   ''' Does nothing when there is no grouping (level 0) or nothing was saved, so the grid's own
   ''' expansion stays as it is. Otherwise each group-header row is looked up by caption: a saved
   ''' entry sets Expanded through CBool, and a caption not in the table is collapsed. Non-header
   ''' rows are skipped. Errors are logged, not rethrown.
   ''' </summary>
   Private Sub SetGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows() As GridEXRow)
      Try
         If level = 0 Then Exit Sub
         If state.Count = 0 Then Exit Sub

         For Each r As GridEXRow In rows
            If r.RowType = RowType.GroupHeader Then
               If state.ContainsKey(r.GroupCaption) Then
                  r.Expanded = CBool(state.Item(r.GroupCaption))
               Else
                  r.Expanded = False
               End If
            End If
         Next
      Catch ex As Exception
         Gallanex.Common.Utilities.LogError.Write(ex, "SetGroupStates")
      End Try
   End Sub

   ''' <summary>
   ''' The grid's group count is passed as the level, so SetGroupStates returns early whenever the
   ''' grid is ungrouped.
   ''' </summary>
   Private Sub RestoreGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX)
      Try
         ' Group Bys
         If GridEX.RootTable.Groups.Count = 0 Then
            Exit Sub
         Else
            SetGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows)
         End If
      Catch ex As Exception
         Gallanex.Common.Utilities.LogError.Write(ex, "RestoreGroupsState")
      End Try
   End Sub
#End Region

   ''' <summary>
   ''' Sets only the ByRef part whose unit matches the suffix and leaves the others unchanged. Weeks
   ''' become days, so "2 WEEKS" gives intDay = 14. Text with no known suffix changes nothing. The
   ''' checks are case-sensitive, so "2 weeks" is ignored. The singular test before the plural is
   ''' harmless, because "2 YEARS" does not end with "YEAR". A non-numeric number part makes
   ''' Convert.ToInt32 throw, and nothing here catches it.
   ''' </summary>
   Private Sub RescheduleAmount(ByRef intYear As Integer, ByRef intMonth As Integer, ByRef intDay As Integer, ByRef intHour As Integer, ByRef intMinute As Integer, ByVal strLength As String)
      If strLength.EndsWith("YEAR") Then
         intYear = Convert.ToInt32(strLength.Replace(" YEAR", ""))
      ElseIf strLength.EndsWith("YEARS") Then
         intYear = Convert.ToInt32(strLength.Replace(" YEARS", ""))
      ElseIf strLength.EndsWith("MONTH") Then
         intMonth = Convert.ToInt32(strLength.Replace(" MONTH", ""))
      ElseIf strLength.EndsWith("MONTHS") Then
         intMonth = Convert.ToInt32(strLength.Replace(" MONTHS", ""))
      ElseIf strLength.EndsWith("WEEK") Then
         intDay = Convert.ToInt32(strLength.Replace(" WEEK", "")) * 7
      ElseIf strLength.EndsWith("WEEKS") Then
         intDay = Convert.ToInt32(strLength.Replace(" WEEKS", "")) * 7
      ElseIf strLength.EndsWith("DAY") Then
         intDay = Convert.ToInt32(strLength.Replace(" DAY", ""))
      ElseIf strLength.EndsWith("DAYS") Then
         intDay = Convert.ToInt32(strLength.Replace(" DAYS", ""))
      ElseIf strLength.EndsWith("HOUR") Then
         intHour = Convert.ToInt32(strLength.Replace(" HOUR", ""))
      ElseIf strLength.EndsWith("HOURS") Then
         intHour = Convert.ToInt32(strLength.Replace(" HOURS", ""))
      ElseIf strLength.EndsWith("MINUTE") Then
         intMinute = Convert.ToInt32(strLength.Replace(" MINUTE", ""))
      ElseIf strLength.EndsWith("MINUTES") Then
         intMinute = Convert.ToInt32(strLength.Replace(" MINUTES", ""))
      End If
   End Sub

   ''' <summary>
   ''' One handler serves all three style buttons and picks the style from the sender's Name, which
   ''' is late-bound.
   ''' </summary>
   Private Sub UiBtnStyleList_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles UiBtnStyleList.Click, UiBtnStylePivot.Click, UiBtnStyleChart.Click
      Try
         System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
         Me.SuspendLayout()
         Me.usrGridExGeneric.SuspendLayout()

         ' A sender name not listed leaves ComponentStyle unchanged, but preferences and the list
         ' are still reloaded.
         Select Case (sender.Name)
            Case "UiBtnStyleList"
               ComponentStyle = Utilities.GallanexEnumorators.ComponentStyle.Grid
            Case "UiBtnStyleChart"
               ComponentStyle = Utilities.GallanexEnumorators.ComponentStyle.Chart
            Case "UiBtnStylePivot"
               ComponentStyle = Utilities.GallanexEnumorators.ComponentStyle.Pivot
         End Select

         ' ComponentStyle is set first, so LoadPreferences and RefreshList work with the newly
         ' chosen style.
         LoadPreferences()
         RefreshList()

         Me.ResumeLayout()
         Me.usrGridExGeneric.ResumeLayout()
         System.Windows.Forms.Cursor.Current = Cursors.Default
      Catch ex As Exception
         LogError.Write(ex, "UiBtnStyleList_Click")
      End Try
   End Sub

   Private Sub btnCloseFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseFilter.Click
      TogglePanelFilter()
   End Sub

   Private Sub btnCloseTag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseTag.Click
      TogglePanelTagMode()
   End Sub

   ''' <summary>
   ''' Runs each time the header drop-down opens, even though the name refers to CommandClick, so
   ''' the labels always match the current state. Every item starts with its plain caption and
   ''' "_OFF" icon. It switches to "- Close" and the active icon only when its panel or feature is
   ''' showing.
   ''' </summary>
   Private Sub uiToolbarV5_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuHeaderDropDwon.Popup
      Try
         'Pivot
         mnuHeaderPivot.Text = "Pivot"
         mnuHeaderPivot.ImageKey = "tb_Pivot_OFF.png"
         ' Pivot counts as open only when the pivot control exists and its panel is not closed.
         ' Chart below uses the same rule.
         If (usrPivotGeneric IsNot Nothing) AndAlso (uiPanelPivot.Closed = False) Then
            mnuHeaderPivot.Text = "Pivot - Close"
            mnuHeaderPivot.ImageKey = "tb_Pivot.png"
         End If

         'Chart
         mnuHeaderChart.Text = "Chart"
         mnuHeaderChart.ImageKey = "tb_Chart_OFF.png"
         If (usrChartGeneric IsNot Nothing) AndAlso (uiPanelChart.Closed = False) Then
            mnuHeaderChart.Text = "Chart - Close"
            mnuHeaderChart.ImageKey = "tb_Chart.png"
         End If

         'Filter
         If uiPanelFilter.Visible = True Then
            mnuHeaderFilter.ImageKey = "tb_Query16.png"
            mnuHeaderFilter.Text = "Filter - Close"
         Else
            mnuHeaderFilter.ImageKey = "tb_Query16_OFF.png"
            mnuHeaderFilter.Text = "Filter"
         End If

         'TagMode
         If uiPanelTagMode.Visible = True Then
            mnuHeaderTagMode.ImageKey = "tb_TagMode.png"
            mnuHeaderTagMode.Text = "Tag - Close"
         Else
            mnuHeaderTagMode.ImageKey = "tb_TagMode_OFF.png"
            mnuHeaderTagMode.Text = "Tag"
         End If

         If usrGridExGeneric.uiPanelFindVisibleMode = True Then
            mnuHeaderFind.ImageKey = "tb_Find.png"
            mnuHeaderFind.Text = "Find - Close"
         Else
            mnuHeaderFind.ImageKey = "tb_Find_OFF.png"
            mnuHeaderFind.Text = "Find"
         End If

         If usrGridExGeneric.GridEX.GroupByBoxVisible = True Then
            mnuHeaderGroupBy.ImageKey = "tb_Group.png"
            mnuHeaderGroupBy.Text = "Grouping - Close"
         Else
            mnuHeaderGroupBy.ImageKey = "tb_Group_OFF.png"
            mnuHeaderGroupBy.Text = "Grouping"
         End If
      Catch ex As Exception
      End Try
   End Sub

   Private Sub mnuHeader1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuHeader1.Click

   End Sub

   Private Sub mnuGotoNotAttached_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuGotoNotAttached.Popup

   End Sub

   ''' <summary>
   ''' The ByRef canceled flag lets a handler report back to the raiser that the command should not
   ''' go ahead.
   ''' </summary>
   Public Delegate Sub EventHandlerCommand(ByVal sender As Object, ByVal CommandKey As String, ByVal usrViewGeneric As usrViewGeneric, ByRef canceled As Boolean)
   Public Delegate Sub EventHandlerDoubleClicked(ByVal sender As Object, ByVal e As CustomDoubleClickEventArgs)
   Public Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
   Public Delegate Sub EventHandlerEntitySelected(ByVal sender As Object, ByVal e As CustomEntityItemSelectedEventArgs)
End Class
