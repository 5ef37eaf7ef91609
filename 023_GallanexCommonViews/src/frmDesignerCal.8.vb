' Fills the calendar designer's drop-downs for one custom entity and restores the saved choices.
' The entity manager supplies field descriptors, which go into the date, label and group lists
' according to their field type code. The layout list is filled from .dly files on disk. Saved
' choices come from the entity's project row (dates, layout, and the semicolon-separated label
' list) and from toolkit preferences keyed by the current database name (groups). Each list is
' cleared, filled and sorted before any saved choice is matched, so matching works against the
' final contents.
Imports System.IO
Imports Gallanex.Common.Classes

Partial Public Class frmDesignerCal
	Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

	'project branch stuff

	Public Delegate Sub CustomEventArgs()

	''' <summary>
	''' Every match is made on the DisplayName text. If two fields share a name, the later one in
	''' the list wins. A saved name with no match leaves the earlier default selected.
	''' </summary>
	Private Sub PopulateProjectDropDowns(ByVal EntityName As String)
		Try
			' Descriptors show their DisplayName property, while the "(none)" placeholders are
			' plain strings and display as they are.
			cboStartDate.DisplayMember = "DisplayName"
			cboEndDate.DisplayMember = "DisplayName"

			cboLabel1.DisplayMember = "DisplayName"
			cboLabel2.DisplayMember = "DisplayName"
			cboDataEntry.DisplayMember = "DisplayName"
			cboGroup1.DisplayMember = "DisplayName"
			cboGroup2.DisplayMember = "DisplayName"
			cboGroup3.DisplayMember = "DisplayName"
			cboGroup4.DisplayMember = "DisplayName"

			' The first segment names the Label1 field and the second names the Label2 field; no
			' further segments are read here.
			strFieldsProject = drEntityProject("CalendarDescription").ToString.Split(CChar(";"))

			Dim mgrCustomEntity As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, EntityName)

			' Clearing first stops a repeat call, for example for another entity, from adding its
			' fields on top of the previous list.
			cboLabel1.Items.Clear()
			cboLabel2.Items.Clear()

			cboGroup1.Items.Clear()
			cboGroup2.Items.Clear()
			cboGroup3.Items.Clear()
			cboGroup4.Items.Clear()

			cboStartDate.Items.Clear()
			cboEndDate.Items.Clear()

			cboDataEntry.Items.Clear()


			cboLabel1.Items.Add("(none)")
            cboLabel2.Items.Add("(none)")

			cboGroup1.Items.Add("(none)")
			cboGroup2.Items.Add("(none)")
			cboGroup3.Items.Add("(none)")
			cboGroup4.Items.Add("(none)")

			cboLabel1.SelectedIndex = 0
            cboLabel2.SelectedIndex = 0

			cboGroup1.SelectedIndex = 0
			cboGroup2.SelectedIndex = 0
			cboGroup3.SelectedIndex = 0
			cboGroup4.SelectedIndex = 0


			' Only field type codes 10 and 12 go into the start and end date lists, and codes 1 to
			' 6, 16 and 17 go into the label and group lists. A field with any other code appears
			' in none of them.
			For Each mdfCurrent In mgrCustomEntity.GetCustomEntityFieldDescriptors

                If mdfCurrent.ACTFieldType = 10 Or mdfCurrent.ACTFieldType = 12 Then
					cboStartDate.Items.Add(mdfCurrent)
					cboEndDate.Items.Add(mdfCurrent)
				End If

                If mdfCurrent.ACTFieldType = 16 Or mdfCurrent.ACTFieldType = 1 Or mdfCurrent.ACTFieldType = 2 Or mdfCurrent.ACTFieldType = 3 Or mdfCurrent.ACTFieldType = 5 Or mdfCurrent.ACTFieldType = 17 Or mdfCurrent.ACTFieldType = 4 Or mdfCurrent.ACTFieldType = 6 Then
                    cboLabel1.Items.Add(mdfCurrent)
                    cboLabel2.Items.Add(mdfCurrent)
                    cboGroup1.Items.Add(mdfCurrent)
                    cboGroup2.Items.Add(mdfCurrent)
                    cboGroup3.Items.Add(mdfCurrent)
                    cboGroup4.Items.Add(mdfCurrent)
                End If
            Next

			Dim intIndex As Int32 = 0
			' A missing folder leaves the layout list empty.
			Dim dirDataEntry As New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\" + EntityName)
			If dirDataEntry.Exists Then
				For Each fInfoFile As FileInfo In dirDataEntry.GetFiles("*.dly")

					cboDataEntry.Items.Add(fInfoFile.Name)

					' The comparison ignores case, so a saved name "Task.dly" matches a file
					' "TASK.DLY". If that is the third file found, intIndex becomes 2. With no
					' match, the first file stays selected.
					If fInfoFile.Name.ToUpper = drEntityProject("CalendarDataEntryForm").ToString.ToUpper Then
						intIndex = Me.cboDataEntry.Items.Count - 1
					End If
				Next
			End If
			' With no .dly files no layout is selected.
			If cboDataEntry.Items.Count > 0 Then cboDataEntry.SelectedIndex = intIndex


			' Sorting reorders the entries after the placeholders were selected by index.
			' cboDataEntry is left unsorted, so the position recorded for the saved layout still
			' points at the same file.
			cboStartDate.Sorted = True
            cboEndDate.Sorted = True

            cboLabel1.Sorted = True
            cboLabel2.Sorted = True

            cboGroup1.Sorted = True
            cboGroup2.Sorted = True
            cboGroup3.Sorted = True
            cboGroup4.Sorted = True

            ' Selecting by value finds the placeholder wherever sorting moved it, and it stays
            ' selected when no saved field matches below.
            cboLabel1.SelectedItem = "(none)"
            cboLabel2.SelectedItem = "(none)"
            cboGroup1.SelectedItem = "(none)"
            cboGroup2.SelectedItem = "(none)"
            cboGroup3.SelectedItem = "(none)"
            cboGroup4.SelectedItem = "(none)"

			For Each cmbItem In cboStartDate.Items
				' The date lists hold only descriptors, so this cast never meets a placeholder
				' string.
				If DirectCast(cmbItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = drEntityProject("CalendarStartDate").ToString Then
					cboStartDate.SelectedItem = cmbItem
				End If
			Next

			For Each cmbItem In cboEndDate.Items
				If DirectCast(cmbItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = drEntityProject("CalendarEndDate").ToString Then
					cboEndDate.SelectedItem = cmbItem
				End If
			Next

			If strFieldsProject.Length > 0 Then
				For Each cmbItem In cboLabel1.Items
					' The empty branch skips the "(none)" string, because a DirectCast of it to a
					' descriptor would throw.
					If TypeOf cmbItem Is String Then
					ElseIf DirectCast(cmbItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = strFieldsProject(0).ToString Then
						cboLabel1.SelectedItem = cmbItem
					End If
				Next
			End If

			If strFieldsProject.Length > 1 Then
				For Each cmbItem In cboLabel2.Items
					If TypeOf cmbItem Is String Then
					ElseIf DirectCast(cmbItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = strFieldsProject(1).ToString Then
						cboLabel2.SelectedItem = cmbItem
					End If
				Next
			Else
				cboLabel2.SelectedIndex = 0
			End If

			For Each cmbItem In cboEndDate.Items
                If DirectCast(cmbItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = drEntityProject("CalendarEndDate").ToString Then
                    cboEndDate.SelectedItem = cmbItem
                End If
            Next

            'groups
            For Each cmbItem In cboGroup1.Items
                If TypeOf cmbItem Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                    ' The preference key is the current database name plus a fixed suffix, so each
                    ' database keeps its own group choices. A stored value that matches no field
                    ' leaves "(none)" selected.
                    If DirectCast(cmbItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = Me.PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group1") Then
                        cboGroup1.SelectedItem = cmbItem
                    End If
                End If
            Next

            For Each cmbItem In cboGroup2.Items
                If TypeOf cmbItem Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                    If DirectCast(cmbItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = Me.PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group2") Then
                        cboGroup2.SelectedItem = cmbItem
                    End If
                End If
            Next

            For Each cmbItem In cboGroup3.Items
                If TypeOf cmbItem Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                    If DirectCast(cmbItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = Me.PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group3") Then
                        cboGroup3.SelectedItem = cmbItem
                    End If
                End If
            Next

            For Each cmbItem In cboGroup4.Items
                If TypeOf cmbItem Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                    If DirectCast(cmbItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = Me.PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group4") Then
                        cboGroup4.SelectedItem = cmbItem
                    End If
                End If
            Next

		Catch ex As Exception
			' Any failure is logged and not rethrown, so the lists stay as far as they were filled
			' and selected when the error happened.
			Utilities.LogError.Write(ex, "PopulateProjectDropDowns")
		End Try
	End Sub
End Class
