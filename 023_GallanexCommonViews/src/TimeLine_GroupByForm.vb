' Lets the user pick up to four nested grouping levels for a Janus TimeLine, each a field plus a
' sort direction, along with expand/collapse mode and the row-header option. ShowDialog fills four
' field combos, copies the timeline's current groups into them, shows the form modally and, only
' on OK, has CreateGroups rebuild the timeline's groups and write each level to per-database
' preference keys. The SelectedIndexChanged handlers chain the combos so a level can hold a field
' only when the level above does; selecting "(None)" at one level resets and disables every level
' below it. ShowDialog must run before CreateGroups because it stores the host framework and
' preferences object that CreateGroups reads.
Imports Janus.Windows.TimeLine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.Framework

Public Class TimeLine_GroupByForm

    ''' <summary>
    ''' Stored by ShowDialog for CreateGroups, which builds every preference key from the
    ''' framework's current database name.
    ''' </summary>
    Private PreferencesCVP As Preferences_Calendar
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Prepares the controls from the timeline's present state, shows the form modally, then
    ''' applies the choices only if the form closed with OK. It returns the form's DialogResult,
    ''' which CreateGroups changes to Cancel if applying fails; if preparation throws, the error is
    ''' logged and the form is not shown.
    ''' </summary>
    Public Function ShowDialog(ByVal HostFramework As ActFramework, ByVal timeLine As TimeLine, ByVal PreferencesCVP As Preferences_Calendar) As DialogResult
        Try
            Me.HostFramework = HostFramework
            Me.PreferencesCVP = PreferencesCVP

            ' Each combo gets the same list with "(None)" at index 0; the handlers and
            ' CreateGroups treat index 0 as "no level".
            FillFieldList(timeLine.Fields, cboField0)
            FillFieldList(timeLine.Fields, cboField1)
            FillFieldList(timeLine.Fields, cboField2)
            FillFieldList(timeLine.Fields, cboField3)

            ' Item order matters: CreateGroups maps index 0 to ExpandMode and any other index to
            ' CollapseMode, and any mode other than CollapseMode is shown here as expanded.
            cboExpandCollapse.Items.Add("All Expanded")
            cboExpandCollapse.Items.Add("All Collapsed")
            If timeLine.GroupMode = GroupMode.CollapseMode Then
                cboExpandCollapse.SelectedIndex = 1
            Else
                cboExpandCollapse.SelectedIndex = 0
            End If

            chkRowHeader.Checked = timeLine.ShowLastGroupAsRowHeader

            ' Levels are set in order 0 to 3 because each SetGroup fires its combo's handler,
            ' which enables the next combo and moves it from -1 to "(None)" before that level is
            ' set. With no groups, setting level 0 to "(None)" cascades down, leaving levels 1 to
            ' 3 at "(None)" and disabled. Groups past the fourth are ignored.
            With timeLine.Groups
                If .Count = 0 Then
                    SetGroup(Nothing, True, cboField0, optAscending0, optDescending0)
                Else
                    If .Count >= 1 Then
                        With .Item(0)
                            SetGroup(.Field, .SortOrder = Janus.Windows.TimeLine.SortOrder.Ascending, cboField0, optAscending0, optDescending0)
                        End With
                    End If
                    If .Count >= 2 Then
                        With .Item(1)
                            SetGroup(.Field, .SortOrder = Janus.Windows.TimeLine.SortOrder.Ascending, cboField1, optAscending1, optDescending1)
                        End With
                    End If
                    If .Count >= 3 Then
                        With .Item(2)
                            SetGroup(.Field, .SortOrder = Janus.Windows.TimeLine.SortOrder.Ascending, cboField2, optAscending2, optDescending2)
                        End With
                    End If
                    If .Count >= 4 Then
                        With .Item(3)
                            SetGroup(.Field, .SortOrder = Janus.Windows.TimeLine.SortOrder.Ascending, cboField3, optAscending3, optDescending3)
                        End With
                    End If
                End If
            End With

            MyBase.ShowDialog()

            ' Both button handlers only call Close, so whether anything is applied depends solely
            ' on the DialogResult the form holds once closed.
            If MyBase.DialogResult = Windows.Forms.DialogResult.OK Then
                CreateGroups(timeLine)
            End If

            Return MyBase.DialogResult
        Catch ex As Exception
            LogError.Write(ex, "ShowDialog")
        End Try

        Return MyBase.DialogResult
    End Function

    ''' <summary>
    ''' Writes the chosen levels to preferences and replaces the timeline's groups. All eight keys
    ''' are blanked first so unused levels end up empty: with database "Demo" and two levels,
    ''' Demo.timeline.group3 and group4 keys stay empty. Order is stored as "TRUE" for ascending or
    ''' "FALSE" for descending, from Boolean.ToString upper-cased.
    ''' </summary>
    Private Sub CreateGroups(ByVal timeLine As TimeLine)
        Try
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group1.DataMember", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group1.Order", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group2.DataMember", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group2.Order", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group3.DataMember", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group3.Order", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group4.DataMember", String.Empty)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group4.Order", String.Empty)

            Dim numGroups As Integer

            ' The count comes from the deepest level not at "(None)", and the cascade handlers
            ' keep every level above it set. For example, fields chosen at levels 0 and 1 only
            ' give numGroups 2.
            If cboField3.SelectedIndex > 0 Then
                numGroups = 4
            ElseIf cboField2.SelectedIndex > 0 Then
                numGroups = 3
            ElseIf cboField1.SelectedIndex > 0 Then
                numGroups = 2
            ElseIf cboField0.SelectedIndex > 0 Then
                numGroups = 1
            Else
                numGroups = 0
            End If

            ' With numGroups 0 the upper bound is -1, which declares an empty array, so the
            ' AddRange below leaves the timeline with no groups.
            Dim groups(numGroups - 1) As TimeLineGroup

            If numGroups > 0 Then
                ' The item's Value is the TimeLineField captured by FillFieldList, and its Text is
                ' that field's DataMember, which is the value stored in preferences.
                groups(0) = CreateGroup(CType(CType(cboField0.SelectedItem, TimeLine_ComboItem).Value, TimeLineField), optAscending0.Checked)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group1.DataMember", CType(cboField0.SelectedItem, TimeLine_ComboItem).Text)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group1.Order", optAscending0.Checked.ToString.ToUpper)
            End If
            If numGroups > 1 Then
                groups(1) = CreateGroup(CType(CType(cboField1.SelectedItem, TimeLine_ComboItem).Value, TimeLineField), optAscending1.Checked)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group2.DataMember", CType(cboField1.SelectedItem, TimeLine_ComboItem).Text)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group2.Order", optAscending1.Checked.ToString.ToUpper)
            End If
            If numGroups > 2 Then
                groups(2) = CreateGroup(CType(CType(cboField2.SelectedItem, TimeLine_ComboItem).Value, TimeLineField), optAscending2.Checked)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group3.DataMember", CType(cboField2.SelectedItem, TimeLine_ComboItem).Text)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group3.Order", optAscending2.Checked.ToString.ToUpper)
            End If
            If numGroups > 3 Then
                groups(3) = CreateGroup(CType(CType(cboField3.SelectedItem, TimeLine_ComboItem).Value, TimeLineField), optAscending3.Checked)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group4.DataMember", CType(cboField3.SelectedItem, TimeLine_ComboItem).Text)
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".timeline.group4.Order", optAscending3.Checked.ToString.ToUpper)
            End If

            If cboExpandCollapse.SelectedIndex = 0 Then
                timeLine.GroupMode = GroupMode.ExpandMode
            Else
                timeLine.GroupMode = GroupMode.CollapseMode
            End If

            timeLine.ShowLastGroupAsRowHeader = chkRowHeader.Checked

            ' Groups are replaced only after the preferences and mode are written. If anything
            ' throws earlier, the timeline keeps its old groups, but keys already written stay
            ' written.
            timeLine.Groups.Clear()
            timeLine.Groups.AddRange(groups)

        Catch ex As Exception
            LogError.Write(ex, "CreateGroups")
            ' Makes ShowDialog return Cancel after a failed apply.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Try
    End Sub

    ''' <summary>
    ''' Builds one level. Ascending keeps the TimeLineGroup's default sort order and only descending
    ''' is set explicitly. Returns Nothing if construction throws.
    ''' </summary>
    Private Function CreateGroup(ByVal field As TimeLineField, ByVal ascending As Boolean) As TimeLineGroup
        Try
            Dim group As New TimeLineGroup
            group.Field = field
            If Not ascending Then
                group.SortOrder = Janus.Windows.TimeLine.SortOrder.Descending
            End If

            Return group
        Catch ex As Exception
            LogError.Write(ex, "CreateGroup")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds a combo with "(None)" (Value Nothing) at index 0, followed by one
    ''' TimeLine_ComboItem per field, displayed through its Text property. Fields whose DataMember
    ''' starts with ico_, isCleared or EntityManagerName are left out, so they can't be chosen as
    ''' group levels.
    ''' </summary>
    Private Sub FillFieldList(ByVal fields As TimeLineFieldCollection, ByVal combo As System.Windows.Forms.ComboBox)
        Try
            combo.DisplayMember = "Text"
            combo.Items.Clear()
            combo.Items.Add(New TimeLine_ComboItem("(None)", Nothing))

            Dim field As TimeLineField
            Dim i As Integer
            For i = 0 To fields.Count - 1
                field = fields(i)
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
    ''' Shows one existing level in a combo and its radio pair. Matching is by reference to the same
    ''' TimeLineField object; if no item matches, such as a field FillFieldList left out, the combo
    ''' keeps its current selection. A Nothing field selects "(None)", which starts the cascade in
    ''' that combo's handler.
    ''' </summary>
    Private Sub SetGroup(ByVal field As TimeLineField, ByVal ascending As Boolean, ByVal combo As System.Windows.Forms.ComboBox, _
                         ByVal optAscending As System.Windows.Forms.RadioButton, ByVal optDescending As System.Windows.Forms.RadioButton)
        Try
            If field Is Nothing Then
                combo.SelectedIndex = 0
            Else
                Dim comboItem As TimeLine_ComboItem
                For Each comboItem In combo.Items
                    If comboItem.Value Is field Then
                        combo.SelectedItem = comboItem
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
    ''' Setting the next combo to "(None)" raises that combo's own handler when its index actually
    ''' changes, so a reset here runs down through every lower level. Choosing a field enables the
    ''' next level and only moves it from no selection to "(None)", without picking a field for it.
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
                If cboField1.SelectedIndex = -1 Then cboField1.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboField0_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Same chain one level down, driving cboField2 and through it cboField3.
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
                If cboField2.SelectedIndex = -1 Then cboField2.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboField1_SelectedIndexChanged")
        End Try
    End Sub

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
                If cboField3.SelectedIndex = -1 Then cboField3.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboField2_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Last level, so there is no further combo to reset or enable; only its sort radios follow the
    ''' selection.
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
    ''' Setting level 0 to "(None)" clears every level through the handler cascade, so CreateGroups
    ''' sees numGroups 0 if the user then confirms.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            cboField0.SelectedIndex = 0
        Catch ex As Exception
            LogError.Write(ex, "btnClear_Click")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
