' Lets the user pick up to four nested grouping levels for a Janus TimeLine, each with a field and
' a sort direction, plus the expand/collapse mode and whether the last group shows as a row
' header. The ShowDialog overload loads the timeline's fields and current groups into four field
' combo boxes and shows the form modally. On OK, it rebuilds the timeline's groups through
' CreateGroups and CreateGroup. The SelectedIndexChanged handlers chain the levels, so a level set
' to "(None)" resets and disables the level below it, and through that every lower level. This
' keeps the chosen levels contiguous from the top. The result is also written to preference keys
' prefixed with the current database name.
Imports Janus.Windows.TimeLine
Imports Gallanex.Common.Utilities

Public Class TimeLine_GroupByForm
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Preference store kept from ShowDialog so CreateGroups can save the chosen grouping.
    ''' </summary>
    Private PreferencesCVP As Classes.Preferences_Calendar
    ''' <summary>
    ''' Supplies CurrentDatabase, which prefixes every preference key written in CreateGroups.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Loads the dialog from the timeline's current state, runs it modally, and applies the
    ''' selection to the same timeline only when the result is OK. The caller's timeline is changed
    ''' in place.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal HostFramework As Act.Framework.ActFramework, ByVal timeLine As Janus.Windows.TimeLine.TimeLine, ByVal PreferencesCVP As Classes.Preferences_Calendar) As System.Windows.Forms.DialogResult
        Try
            Me.HostFramework = HostFramework
            Me.PreferencesCVP = PreferencesCVP

            ' Each combo gets its own item list. SetGroup below depends on these items already
            ' being present, because it matches groups against them.
            FillFieldList(timeLine.Fields, cboField0)
            FillFieldList(timeLine.Fields, cboField1)
            FillFieldList(timeLine.Fields, cboField2)
            FillFieldList(timeLine.Fields, cboField3)

            cboExpandCollapse.Items.Add("All Expanded")
            cboExpandCollapse.Items.Add("All Collapsed")

            ' Any mode other than AllCollapsed is shown as "All Expanded", index 0.
            If (timeLine.GroupMode = Janus.Windows.TimeLine.GroupMode.AllCollapsed) Then
                cboExpandCollapse.SelectedIndex = 1
            Else
                cboExpandCollapse.SelectedIndex = 0
            End If

            chkRowHeader.Checked = timeLine.ShowLastGroupAsRowHeader

            With timeLine.Groups
                If .Count = 0 Then
                    ' Selecting index 0 raises cboField0_SelectedIndexChanged, which sets
                    ' cboField1 to 0 and in turn cascades down to cboField2 and cboField3, leaving
                    ' every level at "(None)" and disabled.
                    SetGroup(Nothing, True, cboField0, optAscending0, optDescending0)
                Else
                    Dim group As Janus.Windows.TimeLine.TimeLineGroup
                    ' Only the first four groups can be shown. Any further groups are not loaded
                    ' and are dropped if the user presses OK.
                    If .Count >= 1 Then
                        group = .Item(0)
                        SetGroup(group.Field, group.SortOrder = Janus.Windows.TimeLine.SortOrder.Ascending, cboField0, optAscending0, optDescending0)
                    End If
                    If .Count >= 2 Then
                        group = .Item(1)
                        SetGroup(group.Field, group.SortOrder = Janus.Windows.TimeLine.SortOrder.Ascending, cboField1, optAscending1, optDescending1)
                    End If
                    If .Count >= 3 Then
                        group = .Item(2)
                        SetGroup(group.Field, group.SortOrder = Janus.Windows.TimeLine.SortOrder.Ascending, cboField2, optAscending2, optDescending2)
                    End If
                    If .Count >= 4 Then
                        group = .Item(3)
                        SetGroup(group.Field, group.SortOrder = Janus.Windows.TimeLine.SortOrder.Ascending, cboField3, optAscending3, optDescending3)
                    End If
                End If
            End With

            ' Calls the base modal ShowDialog. The overload's own parameters are already stored in
            ' the fields above.
            ShowDialog()

            If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
                CreateGroups(timeLine)
            End If

            Return Me.DialogResult
        Catch ex As Exception
            ' On an exception, the value returned is whatever DialogResult the form held at that
            ' point.
            LogError.Write(ex, "ShowDialog")
        End Try
        Return Me.DialogResult
    End Function

    Private Sub CreateGroups(ByVal timeLine As Janus.Windows.TimeLine.TimeLine)
        Try
            ' All eight keys are blanked first, so a level left unused this time does not keep a
            ' value saved earlier.
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group1.DataMember", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group1.Order", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group2.DataMember", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group2.Order", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group3.DataMember", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group3.Order", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group4.DataMember", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group4.Order", String.Empty)

            ' The deepest level with a real field decides the count. Index 0 is "(None)". Example:
            ' levels 0 and 1 set and levels 2 and 3 at "(None)" give groupCount = 2.
            Dim groupCount As Integer
            If cboField3.SelectedIndex > 0 Then
                groupCount = 4
            ElseIf cboField2.SelectedIndex > 0 Then
                groupCount = 3
            ElseIf cboField1.SelectedIndex > 0 Then
                groupCount = 2
            ElseIf cboField0.SelectedIndex > 0 Then
                groupCount = 1
            Else
                groupCount = 0
            End If

            ' Declares upper bound groupCount - 1. When groupCount is 0, this is an empty array,
            ' so AddRange below adds nothing and the timeline ends ungrouped.
            Dim groups(groupCount - 1) As TimeLineGroup
            If groupCount > 0 Then
                groups(0) = CreateGroup(CType(CType(cboField0.SelectedItem, TimeLine_ComboItem).Value, Janus.Windows.TimeLine.TimeLineField), optAscending0.Checked)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group1.DataMember", CType(cboField0.SelectedItem, TimeLine_ComboItem).Text)
                ' Boolean.ToString gives "True" or "False", so the stored order is "TRUE" or
                ' "FALSE". The DataMember key stores the item text, which FillFieldList sets to
                ' the field's DataMember.
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group1.Order", optAscending0.Checked.ToString.ToUpper())

            End If
            If groupCount > 1 Then
                groups(1) = CreateGroup(CType(CType(cboField1.SelectedItem, TimeLine_ComboItem).Value, Janus.Windows.TimeLine.TimeLineField), optAscending1.Checked)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group2.DataMember", CType(cboField1.SelectedItem, TimeLine_ComboItem).Text)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group2.Order", optAscending1.Checked.ToString.ToUpper())
            End If
            If groupCount > 2 Then
                groups(2) = CreateGroup(CType(CType(cboField2.SelectedItem, TimeLine_ComboItem).Value, Janus.Windows.TimeLine.TimeLineField), optAscending2.Checked)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group3.DataMember", CType(cboField2.SelectedItem, TimeLine_ComboItem).Text)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group3.Order", optAscending2.Checked.ToString.ToUpper())
            End If
            If groupCount > 3 Then
                groups(3) = CreateGroup(CType(CType(cboField3.SelectedItem, TimeLine_ComboItem).Value, Janus.Windows.TimeLine.TimeLineField), optAscending3.Checked)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group4.DataMember", CType(cboField3.SelectedItem, TimeLine_ComboItem).Text)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".timeline.group4.Order", optAscending3.Checked.ToString.ToUpper())
            End If

            ' Index 0 is "All Expanded" and index 1 is "All Collapsed", matching the order in
            ' which ShowDialog adds the items.
            If cboExpandCollapse.SelectedIndex = 0 Then
                timeLine.GroupMode = Janus.Windows.TimeLine.GroupMode.AllExpanded
            Else
                timeLine.GroupMode = Janus.Windows.TimeLine.GroupMode.AllCollapsed
            End If

            timeLine.ShowLastGroupAsRowHeader = chkRowHeader.Checked

            ' Groups are cleared just before being rebuilt, so the timeline ends with exactly the
            ' levels chosen in the dialog.
            timeLine.Groups.Clear()
            timeLine.Groups.AddRange(groups)

        Catch ex As Exception
            LogError.Write(ex, "CreateGroups")
            ' Forcing Cancel makes ShowDialog report failure to its caller. An exception raised
            ' before Groups.Clear leaves the timeline's groups as they were.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Try
    End Sub

    ''' <summary>
    ''' Builds one grouping level. For ascending, it leaves the SortOrder a new TimeLineGroup starts
    ''' with and sets only Descending explicitly. On an exception, it returns Nothing.
    ''' </summary>
    Private Function CreateGroup(ByVal field As Janus.Windows.TimeLine.TimeLineField, ByVal ascending As Boolean) As Janus.Windows.TimeLine.TimeLineGroup
        Try
            Dim group As New Janus.Windows.TimeLine.TimeLineGroup
            group.Field = field

            If ascending = False Then
                group.SortOrder = Janus.Windows.TimeLine.SortOrder.Descending
            End If

            Return group
        Catch ex As Exception
            LogError.Write(ex, "CreateGroup")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds a combo's items so that index 0 is always "(None)" with a Nothing value. The
    ''' handlers and CreateGroups rely on this when they treat SelectedIndex 0 as "no group" and
    ''' &gt; 0 as a real field.
    ''' </summary>
    Private Sub FillFieldList(ByVal fields As Janus.Windows.TimeLine.TimeLineFieldCollection, ByVal combo As ComboBox)
        Try
            Dim field As Janus.Windows.TimeLine.TimeLineField

            ' Makes the combo display each TimeLine_ComboItem's Text rather than its ToString
            ' result.
            combo.DisplayMember = "Text"
            combo.Items.Clear()
            combo.Items.Add(New TimeLine_ComboItem("(None)", Nothing))

            For ii As Integer = 0 To fields.Count - 1
                field = fields(ii)

                ' Fields whose DataMember begins with "ico_", "isCleared" or "EntityManagerName"
                ' are never offered for grouping. The test is a prefix match.
                If field.DataMember.StartsWith("ico_") Then
                    Continue For
                End If

                If field.DataMember.StartsWith("isCleared") Then
                    Continue For
                End If

                If field.DataMember.StartsWith("EntityManagerName") Then
                    Continue For
                End If

                combo.Items.Add(New TimeLine_ComboItem(field.DataMember, field))
            Next
        Catch ex As Exception
            LogError.Write(ex, "FillFieldList")
        End Try
    End Sub

    ''' <summary>
    ''' Puts one level's existing field and direction into its combo and radio buttons. Setting the
    ''' combo raises its SelectedIndexChanged handler, which enables or disables the levels below.
    ''' </summary>
    Private Sub SetGroup(ByVal field As Janus.Windows.TimeLine.TimeLineField, ByVal ascending As Boolean, ByVal combo As ComboBox, ByVal optAscending As RadioButton, ByVal optDescending As RadioButton)
        Try
            If field Is Nothing Then
                combo.SelectedIndex = 0
            Else
                Dim listItem As TimeLine_ComboItem
                For Each listItem In combo.Items
                    ' The match is by reference, so only the same TimeLineField objects that
                    ' FillFieldList added from timeLine.Fields are found. If no item matches, the
                    ' combo keeps its current selection.
                    If listItem.Value Is field Then
                        combo.SelectedItem = listItem
                        Exit For
                    End If
                Next
            End If

            If ascending Then
                optAscending.Checked = True
            Else
                optDescending.Checked = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetGroup")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the levels contiguous. "(None)" here resets and disables level 1, which cascades
    ''' further through its own handler. A real field enables level 1 and, if it has no selection
    ''' yet (-1), starts it at "(None)".
    ''' </summary>
    Private Sub cboField0_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField0.SelectedIndexChanged
        Try
            If cboField0.SelectedIndex = 0 Then
                optAscending0.Enabled = False
                optDescending0.Enabled = False

                cboField1.SelectedIndex = 0
                cboField1.Enabled = False
            Else
                optAscending0.Enabled = True
                optDescending0.Enabled = True
                cboField1.Enabled = True
                ' At -1, CreateGroups would treat this level as unset, but the sort buttons and
                ' lower levels would not have been put into their "(None)" state. Selecting 0 runs
                ' that handler.
                If cboField1.SelectedIndex = -1 Then
                    cboField1.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboField0_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Same chaining as level 0, one step lower: "(None)" here resets and disables level 2, and
    ''' through it level 3.
    ''' </summary>
    Private Sub cboField1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField1.SelectedIndexChanged
        Try
            If cboField1.SelectedIndex = 0 Then
                optAscending1.Enabled = False
                optDescending1.Enabled = False

                cboField2.SelectedIndex = 0
                cboField2.Enabled = False
            Else
                optAscending1.Enabled = True
                optDescending1.Enabled = True
                cboField2.Enabled = True
                If cboField2.SelectedIndex = -1 Then
                    cboField2.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboField1_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Same chaining, one step lower: "(None)" here resets and disables level 3.
    ''' </summary>
    Private Sub cboField2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField2.SelectedIndexChanged
        Try
            If cboField2.SelectedIndex = 0 Then
                optAscending2.Enabled = False
                optDescending2.Enabled = False

                cboField3.SelectedIndex = 0
                cboField3.Enabled = False
            Else
                optAscending2.Enabled = True
                optDescending2.Enabled = True
                cboField3.Enabled = True
                If cboField3.SelectedIndex = -1 Then
                    cboField3.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboField2_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The last level has no level below it, so only its own sort buttons are enabled or disabled.
    ''' </summary>
    Private Sub cboField3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField3.SelectedIndexChanged
        Try
            If cboField3.SelectedIndex = 0 Then
                optAscending3.Enabled = False
                optDescending3.Enabled = False
            Else
                optAscending3.Enabled = True
                optDescending3.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboField3_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Resetting the top level is enough, because the handler cascade sets every lower level to
    ''' "(None)" and disables it. If level 0 is already at index 0, no event is raised, but the
    ''' lower levels are already "(None)" by the same chaining.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            cboField0.SelectedIndex = 0
        Catch ex As Exception
            LogError.Write(ex, "btnClear_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Only closes the form. ShowDialog then reads the DialogResult the form holds, and
    ''' CreateGroups runs only when that result is OK.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Does not assign DialogResult here. Whether the groups are applied depends on the
    ''' DialogResult the form holds when ShowDialog returns.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
