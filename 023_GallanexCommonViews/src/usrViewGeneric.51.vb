' Fills two filter combo boxes with the pick lists that fit the host table, then restores each
' box's saved selection from preferences. LoadPreferencesCustomPickList_1 builds the first list
' from the logged-on framework's field descriptors, plus fixed entries chosen by HostTableName.
' LoadPreferencesCustomPickList_2 copies the first box's items, so it must run after the first
' method. Each method detaches its SelectedIndexChanged handler while it restores the selection
' and reattaches it afterwards. Each clears its stored preference when no saved match is found,
' and both log exceptions instead of raising them.
Imports Act.Framework.Companies
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Preferences
Imports Act.Framework.CustomEntities
Imports Act.Framework.RecurringEntities
Imports Act.Framework.Security
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Constants
Imports Gallanex.Common.Classes.Options
Imports Gallanex.Common.Classes.RecordSelection
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Objects
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects
Imports Gallanex.Common.UI


Partial Public Class usrViewGeneric
	Inherits System.Windows.Forms.UserControl

#Region "Member Variables"

#End Region

	''' <summary>
	''' Builds the first filter list for the current table and selects the entry whose text matches
	''' the saved preference.
	''' </summary>
	Private Sub LoadPreferencesCustomPickList_1()

		Dim strCurrentCustomField1 As String

		Try

			' The list is cleared first, so calling this again replaces the entries instead of
			' adding duplicates.
			cboFilterPickLists1.Items.Clear()
			cboFilterPickLists1.DisplayMember = "Name"

			' This entry is added before the login check, so the box always holds at least one
			' item.
			cboFilterPickLists1.Items.Add(New ObjectNamed("", "<none>"))

			If HostFramework.IsLoggedOn = True Then

				Select Case HostTableName

					Case ACTData.ACTTableName.Company
						For Each oFs As CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
							' Only fields that have a pick list are offered. The label is the
							' field's DisplayName, or its Alias when DisplayName is Nothing.
							If HostFramework.PickLists.GetPickList(oFs) IsNot Nothing Then
								cboFilterPickLists1.Items.Add(New ObjectNamed(HostFramework.PickLists.GetPickList(oFs).Name, IIf(oFs.DisplayName = Nothing, oFs.Alias, oFs.DisplayName)))
							End If
						Next

					Case ACTData.ACTTableName.Person
						For Each oFs As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
							If HostFramework.PickLists.GetPickList(oFs) IsNot Nothing Then
								cboFilterPickLists1.Items.Add(New ObjectNamed(HostFramework.PickLists.GetPickList(oFs).Name, IIf(oFs.DisplayName = Nothing, oFs.Alias, oFs.DisplayName)))
							End If
						Next

					' Partnership, Person and Contact all read the contact field descriptors, so
					' they produce the same list.
					Case ACTData.ACTTableName.Partnership
						For Each oFs As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
							If HostFramework.PickLists.GetPickList(oFs) IsNot Nothing Then
								cboFilterPickLists1.Items.Add(New ObjectNamed(HostFramework.PickLists.GetPickList(oFs).Name, IIf(oFs.DisplayName = Nothing, oFs.Alias, oFs.DisplayName)))
							End If
						Next

					Case ACTData.ACTTableName.Contact
						For Each oFs As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
							If HostFramework.PickLists.GetPickList(oFs) IsNot Nothing Then
								cboFilterPickLists1.Items.Add(New ObjectNamed(HostFramework.PickLists.GetPickList(oFs).Name, IIf(oFs.DisplayName = Nothing, oFs.Alias, oFs.DisplayName)))
							End If
						Next

					Case ACTData.ACTTableName.Group
						For Each oFs As GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
							If HostFramework.PickLists.GetPickList(oFs) IsNot Nothing Then
								cboFilterPickLists1.Items.Add(New ObjectNamed(HostFramework.PickLists.GetPickList(oFs).Name, IIf(oFs.DisplayName = Nothing, oFs.Alias, oFs.DisplayName)))
							End If
						Next

					' Activities get two fixed entries first. Custom-entity fields are added only
					' when EntityManagerExtended is set.
					Case ACTData.ACTTableName.Activity
						cboFilterPickLists1.Items.Add(New ObjectNamed("ACTIVITY ACTIVITY_TYPE", "Activity Types"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("ACTIVITY PRIORITY", "Activity Priorities"))
						If Me.EntityManagerExtended IsNot Nothing Then
							For Each oFs As CustomEntityFieldDescriptor In Me.EntityManagerExtended.GetFieldDescriptors
								If HostFramework.PickLists.GetPickList(oFs) IsNot Nothing Then
									cboFilterPickLists1.Items.Add(New ObjectNamed(HostFramework.PickLists.GetPickList(oFs).Name, IIf(oFs.DisplayName = Nothing, oFs.Alias, oFs.DisplayName)))
								End If
							Next
						End If


					Case ACTData.ACTTableName.Opportunity
						cboFilterPickLists1.Items.Add(New ObjectNamed("OPPORTUNITY STATUS", "Status"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("OPPORTUNITY STAGE", "Stage"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("OPPORTUNITY PROCESS", "Process"))
						For Each oFs As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
							If HostFramework.PickLists.GetPickList(oFs) IsNot Nothing Then
								cboFilterPickLists1.Items.Add(New ObjectNamed(HostFramework.PickLists.GetPickList(oFs).Name, IIf(oFs.DisplayName = Nothing, oFs.Alias, oFs.DisplayName)))
							End If
						Next

					' Sale gets the same fixed and opportunity entries as Opportunity, plus the
					' product fields that have pick lists.
					Case ACTData.ACTTableName.Sale
						cboFilterPickLists1.Items.Add(New ObjectNamed("OPPORTUNITY STATUS", "Status"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("OPPORTUNITY STAGE", "Stage"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("OPPORTUNITY PROCESS", "Process"))
						For Each oFs As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
							If HostFramework.PickLists.GetPickList(oFs) IsNot Nothing Then
								cboFilterPickLists1.Items.Add(New ObjectNamed(HostFramework.PickLists.GetPickList(oFs).Name, IIf(oFs.DisplayName = Nothing, oFs.Alias, oFs.DisplayName)))
							End If
						Next
						For Each oFs As ProductFieldDescriptor In HostFramework.Products.GetFieldDescriptors
							If HostFramework.PickLists.GetPickList(oFs) IsNot Nothing Then
								cboFilterPickLists1.Items.Add(New ObjectNamed(HostFramework.PickLists.GetPickList(oFs).Name, IIf(oFs.DisplayName = Nothing, oFs.Alias, oFs.DisplayName)))
							End If
						Next

					' Documents and notes get only fixed entries. No field descriptors are read
					' for them.
					Case ACTData.ACTTableName.Document
						cboFilterPickLists1.Items.Add(New ObjectNamed("Created By", "Created By"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Edited By", "Edited By"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Has Attachments", "Has Attachments"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Private", "Private"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Types", "Types"))

					Case ACTData.ACTTableName.Note
						cboFilterPickLists1.Items.Add(New ObjectNamed("Created By", "Created By"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Edited By", "Edited By"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Has Attachments", "Has Attachments"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Private", "Private"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Types", "Types"))

					Case ACTData.ACTTableName.File
						cboFilterPickLists1.Items.Add(New ObjectNamed("Name", "Name"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Size", "Size"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("File Type", "File Type"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Date Modified", "Date Modified"))
						cboFilterPickLists1.Items.Add(New ObjectNamed("Path", "Path"))

					Case ACTData.ACTTableName.Campaign

					' Every other table reads its field descriptors from EntityManager.
					Case Else
						For Each oFs As CustomEntityFieldDescriptor In Me.EntityManager.GetFieldDescriptors
							If HostFramework.PickLists.GetPickList(oFs) IsNot Nothing Then
								cboFilterPickLists1.Items.Add(New ObjectNamed(HostFramework.PickLists.GetPickList(oFs).Name, IIf(oFs.DisplayName = Nothing, oFs.Alias, oFs.DisplayName)))
							End If
						Next

				End Select

			End If

			' The box sorts its items once here, so the index-0 fallback below refers to the first
			' item after sorting.
			cboFilterPickLists1.Sorted = True

			' The handler is detached so that setting SelectedItem or SelectedIndex while
			' restoring does not run the change logic.
			RemoveHandler cboFilterPickLists1.SelectedIndexChanged, AddressOf cboFilterPickLists1_SelectedIndexChanged
			' The key is built from EntityName. For example, "Contact" gives
			' "Contact.Filter.CurrentCustom1FieldName".
			strCurrentCustomField1 = Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName")
			For Each oItem As ObjectNamed In cboFilterPickLists1.Items
				' The match is case-insensitive on Text, and the first matching item wins.
				If oItem.Text.ToString.ToUpper = strCurrentCustomField1.ToUpper Then
					cboFilterPickLists1.SelectedItem = oItem
					Exit For
				End If
			Next
			' With only one item there is nothing to restore, so that item is selected and the
			' preference is left unchanged.
			If cboFilterPickLists1.Items.Count = 1 Then
				cboFilterPickLists1.SelectedIndex = 0
			Else
				' When the saved name matched nothing, the first item is selected and the stored
				' preference is cleared, so the stale value is not looked up again.
				If cboFilterPickLists1.SelectedIndex = -1 Then
					cboFilterPickLists1.SelectedIndex = 0
					Preferences.SetValue(EntityName & ".Filter.CurrentCustom1FieldName", "")
				End If
			End If
			' The handler is reattached only when no exception occurred. If an exception is raised
			' earlier, the catch block skips this line.
			AddHandler cboFilterPickLists1.SelectedIndexChanged, AddressOf cboFilterPickLists1_SelectedIndexChanged

		Catch ex As Exception
			' The error is logged under the method name, and the combo box is left as far as it
			' got.
			LogError.Write(ex, "LoadPreferencesCustomPickList1")
		End Try

	End Sub

	''' <summary>
	''' Builds the second filter list from the first box's items and restores its own saved
	''' selection.
	''' </summary>
	Private Sub LoadPreferencesCustomPickList_2()

		Dim strCurrentCustomField2 As String

		Try

			cboFilterPickLists2.Items.Clear()
			cboFilterPickLists2.DisplayMember = "Name"

			' This depends on cboFilterPickLists1 being filled already. If the first box is empty,
			' the second box stays empty too.
			For Each oField As ObjectNamed In cboFilterPickLists1.Items
				cboFilterPickLists2.Items.Add(oField)
			Next

			' The box is sorted here as well, so both boxes order the same items the same way.
			cboFilterPickLists2.Sorted = True

			' The handler is detached for the same reason as in the first method: restoring the
			' selection must not fire it.
			RemoveHandler cboFilterPickLists2.SelectedIndexChanged, AddressOf cboFilterPickLists2_SelectedIndexChanged
			' This uses a separate key, so the two boxes can each remember a different field.
			strCurrentCustomField2 = Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName")
			For Each oItem As ObjectNamed In cboFilterPickLists2.Items
				If oItem.Text.ToString.ToUpper = strCurrentCustomField2.ToUpper Then
					cboFilterPickLists2.SelectedItem = oItem
					Exit For
				End If
			Next
			' With a single item, that item is selected and the preference is left unchanged.
			If cboFilterPickLists2.Items.Count = 1 Then
				cboFilterPickLists2.SelectedIndex = 0
			Else
				' When nothing matched, the first item is selected and the stored second-field
				' name is cleared.
				If cboFilterPickLists2.SelectedIndex = -1 Then
					cboFilterPickLists2.SelectedIndex = 0
					Preferences.SetValue(EntityName & ".Filter.CurrentCustom2FieldName", "")
				End If
			End If
			AddHandler cboFilterPickLists2.SelectedIndexChanged, AddressOf cboFilterPickLists2_SelectedIndexChanged

		Catch ex As Exception
			' The error is logged, and the handler stays detached if the exception came before the
			' AddHandler line.
			LogError.Write(ex, "LoadPreferencesCustomPickList2")
		End Try

	End Sub


End Class
