' Opens, creates and installs sticky-note records that live in a custom sub-entity table of the
' host framework. The short edit and add entry points fill in missing preference objects, wrap the
' item's list in a new BindingSource with a fresh grid, and pass everything to the full overloads.
' The full overloads move the binding source to the item and open frmSubEntityItemEditSmartNotes,
' either modeless or as a dialog. Adding also copies creation arguments into named note fields,
' links the record to contacts, companies, groups or opportunities, and replaces "<TBL_...>"
' placeholder values with data from linked records. The table-check overloads either report
' whether the custom table exists or, when it is missing, run a permission check, a welcome
' prompt, a template import and seeding of sample records.
Imports Act.Shared.Collections
Imports Act.UI.Design

Imports Action = Act.Framework.Actions.Action
Imports Entities = Act.Framework.Entities
Imports Actions = Act.Framework.Actions

Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.InteropServices

Imports Gallanex.Common.Interfaces
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Data
Imports Gallanex.Common.UI
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes.SmartNotes

Imports Janus.Windows.GridEX

Imports Act.Framework.Plugins
Imports Act.UI.Core

Public Class SmartNotes

	''' <summary>
	''' Used to look up the custom table descriptor, as the table name passed to the import, and as
	''' the template file name (Stickies.zip).
	''' </summary>
	Public Shared SmartNotesCustomTableName As String = "Stickies"
	''' <summary>
	''' Appears only in the success message shown after the table is created.
	''' </summary>
	Public Shared SmartNotesCustomTableDisplayName As String = "Stickies"

	''' <summary>
	''' Edit entry point for a bare item. The parent manager, parent item and icon are passed on as
	''' Nothing. The full overload's Boolean comes back boxed as Object.
	''' </summary>
	Public Shared Function SmartNoteItemEdit(
		ByVal HostApplication As Object,
		ByVal HostFramework As Act.Framework.ActFramework,
		ByVal subentityitem As CustomSubEntityGallanex,
		ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
		ByVal PreferencesDIT As Preferences_Impact,
		ByVal PreferencesEntity As Preferences_View,
		ByVal PreferencesSNFA As Preferences_SmartNotes,
		ByVal ShowDialog As Boolean
	) As Object

		' Both preference objects are rebuilt when either one is missing, so a supplied one is
		' replaced too. The shared flag is True only for the exact string "TRUE".
		If (PreferencesDIT Is Nothing) Or (PreferencesEntity Is Nothing) Then
			Dim productfolder As String = String.Format("{0}\{1}Gallanex.UI.Toolkit\", GetPreferencePath(), GallanexSupportFolder)
			Dim productfoldershared As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
			PreferencesDIT = New Preferences_Impact(productfolder, productfoldershared, HostFramework.CurrentDatabase)

			PreferencesEntity = New Preferences_View(productfolder, productfoldershared, HostFramework.CurrentDatabase, entitymanager.ManagedEntity.Name, IIf(PreferencesDIT.SharedPreferences = "TRUE", True, False), String.Empty)
		End If

		Dim entitylist As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
		entitylist = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(subentityitem, entitymanager)

		' Declared As Object, so DataSource, Count, indexing and ID on the list all resolve by
		' late binding.
		Dim entitybindingsource As Object = New BindingSource
		entitybindingsource.DataSource = entitylist

		' A new grid instance that is never placed on a form; it is only handed through to the
		' editor.
		Dim gridex As New Janus.Windows.GridEX.GridEX

		Return SmartNoteItemEdit(
			HostApplication,
			HostFramework,
			EntityViewMode.EditItem,
			EntityTabMode.Dashboard,
			subentityitem,
			Nothing,
			Nothing,
			entitymanager.ManagedEntity.Name,
			entitymanager,
			entitybindingsource,
			gridex,
			PreferencesEntity,
			PreferencesDIT,
			PreferencesSNFA,
			Nothing,
			ShowDialog
		)

	End Function

	''' <summary>
	''' Returns True only when the form is shown as a dialog, the user confirms with OK and the
	''' binding source still has a current item, which is then saved. The modeless path and any
	''' exception end at the final Return False.
	''' </summary>
	Public Shared Function SmartNoteItemEdit(
		ByVal HostApplication As Object,
		ByVal HostFramework As Act.Framework.ActFramework,
		ByVal EntityViewMode As EntityViewMode,
		ByVal EntityTabMode As EntityTabMode,
		ByVal subentityitem As CustomSubEntityGallanex,
		ByVal parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
		ByVal parententityitem As CustomSubEntityGallanex,
		ByVal entityname As String,
		ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal entitybindingsource As BindingSource, ByVal gridex As Janus.Windows.GridEX.GridEX,
		ByVal prefsEntityView As Preferences_View,
		ByVal prefsToolkit As Preferences_Impact,
		ByVal PreferencesSNFA As Preferences_SmartNotes,
		ByVal entityIcon As Icon,
		ByVal ShowDialog As Boolean
	) As Boolean

		Try

			' Linear search by ID over the bound list. If no ID matches, Position is left
			' unchanged, so the form opens on whatever item was already current. With three items
			' and the match at index 2, Position becomes 2.
			Dim position As Integer = (entitybindingsource.DataSource.Count - 1)
			For I As Integer = 0 To position
				If (subentityitem.ID = CType(entitybindingsource.DataSource(I).ID, Guid)) Then
					Try
						entitybindingsource.Position = I
					Catch ex As Exception
						Throw
					End Try
					Exit For
				End If
			Next

			Dim subviewer As frmSubEntityItemEditSmartNotes = Nothing
			subviewer = New frmSubEntityItemEditSmartNotes(
				HostApplication, HostFramework,
				EntityViewMode,
				EntityTabMode,
				entityname,
				entitymanager, entitybindingsource,
				subentityitem,
				parententitymanager, parententityitem,
				gridex,
				prefsEntityView,
				prefsToolkit,
				entityIcon, -1, PreferencesSNFA)

			' In the modeless case the item is saved before the form opens. This branch returns no
			' value, so the method ends with False.
			If (Not ShowDialog) Then
				subentityitem.Update()
				subviewer.ShowEntity()
			Else
				' On OK the save goes to the binding source's current item, which may differ from
				' subentityitem if the form moved the position.
				If (subviewer.ShowEntityDialog = Windows.Forms.DialogResult.OK) Then
					Dim cCustomSubEntityGallanex As CustomSubEntityGallanex = entitybindingsource.Current
					If Not cCustomSubEntityGallanex Is Nothing Then
						cCustomSubEntityGallanex.Update()
						Return True
					Else
						Return False
					End If
				Else
					Return False
				End If
			End If
		Catch ex As Exception
			' Errors are logged and not rethrown, so the caller just sees False.
			LogError.Write(ex, "SmartNote:SmartNoteItemEdit")
		End Try

		Return False

	End Function

	''' <summary>
	''' Add entry point. It builds the binding source the same way as the edit path and passes a new
	''' CreateNoteEventArgs, so field values come from that object's defaults. It returns the new
	''' item, or Nothing.
	''' </summary>
	Public Shared Function SmartNoteItemAdd(
		ByVal HostApplication As Act.UI.ActApplication,
		ByVal HostFramework As Act.Framework.ActFramework,
		ByVal subentityitem As CustomSubEntityGallanex,
		ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
		ByVal cContactList As Act.Framework.Contacts.ContactList,
		ByVal cCompanyList As Act.Framework.Companies.CompanyList,
		ByVal cGroupList As Act.Framework.Groups.GroupList,
		ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList,
		ByVal PreferencesDIT As Preferences_Impact,
		ByVal PreferencesEntity As Preferences_View,
		ByVal PreferencesSNFA As Preferences_SmartNotes,
		ByVal ShowDialog As Boolean
	) As CustomSubEntityGallanex

		' Same preference rebuild as the edit path: both objects are replaced when either is
		' missing.
		If (PreferencesDIT Is Nothing) Or (PreferencesEntity Is Nothing) Then
			Dim productfolder As String = String.Format("{0}\{1}Gallanex.UI.Toolkit\", GetPreferencePath(), GallanexSupportFolder)
			Dim productfoldershared As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
			PreferencesDIT = New Preferences_Impact(productfolder, productfoldershared, HostFramework.CurrentDatabase)

			PreferencesEntity = New Preferences_View(productfolder, productfoldershared, HostFramework.CurrentDatabase, entitymanager.ManagedEntity.Name, IIf(PreferencesDIT.SharedPreferences = "TRUE", True, False), String.Empty)
		End If

		Dim entitylist As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
		entitylist = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(subentityitem, entitymanager)

		Dim entitybindingsource As Object = New BindingSource
		entitybindingsource.DataSource = entitylist

		Dim gridex As New Janus.Windows.GridEX.GridEX

		Return SubEntityItemAdd(
				HostApplication,
				HostFramework,
				EntityViewMode.AddItem,
				EntityTabMode.Dashboard,
				New CreateNoteEventArgs(),
				entitymanager.ManagedEntity.Name,
				entitymanager,
				entitybindingsource,
				Nothing,
				Nothing,
				gridex,
				cContactList,
				cCompanyList,
				cGroupList,
				cOpportunityList,
				PreferencesDIT,
				PreferencesEntity,
				PreferencesSNFA,
				ShowDialog
				)
	End Function

	''' <summary>
	''' Full add path. The binding source must expose an indexable DataSource whose items have an
	''' ID, because the position search uses late binding.
	''' </summary>
	Public Shared Function SubEntityItemAdd(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode,
																			ByVal CreateNoteEventArgs As CreateNoteEventArgs,
																			ByVal entityname As String,
																			ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal entitybindingsource As BindingSource,
																			ByVal parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal parententityitem As CustomSubEntityGallanex,
																			ByVal cGridex As Janus.Windows.GridEX.GridEX,
																			ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal cCompanyList As Act.Framework.Companies.CompanyList, ByVal cGroupList As Act.Framework.Groups.GroupList, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList,
																			ByVal PreferencesDIT As Preferences_Impact,
																			ByVal PreferencesEntity As Preferences_View,
																			ByVal PreferencesSNFA As Preferences_SmartNotes,
																			ByVal ShowDialog As Boolean) As CustomSubEntityGallanex
		Try
			' When there is no list to link, no record is created and Nothing is returned.
			If ((cContactList Is Nothing) And (cCompanyList Is Nothing) And (cGroupList Is Nothing) And (cOpportunityList Is Nothing)) Then
				Return Nothing
			End If

			' AddNew places the item in the bound list. It is saved later by Update, here or
			' through the form.
			Dim subentityitem_New As CustomSubEntityGallanex = entitybindingsource.AddNew()
			Dim cFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

			' Same ID search as the edit path. It makes Current refer to the new item before the
			' opportunity link and the final Update, both of which go through Current.
			Dim position As Integer = (entitybindingsource.DataSource.Count - 1)
			For I As Integer = 0 To position
				If (subentityitem_New.ID = CType(entitybindingsource.DataSource(I).ID, Guid)) Then
					Try
						entitybindingsource.Position = I
					Catch ex As Exception
						Throw
					End Try
					Exit For
				End If
			Next

			' Each creation argument is written only if it differs from its type's default and the
			' manager has a field with that name. A Width of 0 or an empty Color leaves the field
			' untouched.
			If (CreateNoteEventArgs.NoteText IsNot Nothing) Then
				cFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Note", entitymanager)
				If (cFieldDescriptor IsNot Nothing) Then
					cFieldDescriptor.SetValue(subentityitem_New, CreateNoteEventArgs.NoteText)
				End If
			End If

			If (CreateNoteEventArgs.BackColor <> Nothing) Then
				cFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", entitymanager)
				If (cFieldDescriptor IsNot Nothing) Then
					' Colors are stored as ARGB integers; for example, opaque white becomes -1.
					cFieldDescriptor.SetValue(subentityitem_New, CreateNoteEventArgs.BackColor.ToArgb())
				End If
			End If

			If (CreateNoteEventArgs.BackColorGradient <> Nothing) Then
				cFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NoteColor2", entitymanager)
				If (cFieldDescriptor IsNot Nothing) Then
					cFieldDescriptor.SetValue(subentityitem_New, CreateNoteEventArgs.BackColorGradient.ToArgb())
				End If
			End If

			If (CreateNoteEventArgs.Width <> Nothing) Then
				cFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NoteWidth", entitymanager)
				If (cFieldDescriptor IsNot Nothing) Then
					cFieldDescriptor.SetValue(subentityitem_New, CreateNoteEventArgs.Width)
				End If
			End If

			If (CreateNoteEventArgs.Height <> Nothing) Then
				cFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NoteHeight", entitymanager)
				If (cFieldDescriptor IsNot Nothing) Then
					cFieldDescriptor.SetValue(subentityitem_New, CreateNoteEventArgs.Height)
				End If
			End If

			If (CreateNoteEventArgs.Top <> Nothing) Then
				cFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NotePositionX", entitymanager)
				If (cFieldDescriptor IsNot Nothing) Then
					cFieldDescriptor.SetValue(subentityitem_New, CreateNoteEventArgs.Top)
				End If
			End If

			If (CreateNoteEventArgs.Left <> Nothing) Then
				cFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("NotePositionY", entitymanager)
				If (cFieldDescriptor IsNot Nothing) Then
					cFieldDescriptor.SetValue(subentityitem_New, CreateNoteEventArgs.Left)
				End If
			End If

			' Links are set before placeholder substitution, which reads the first linked contact,
			' company and group back from the item itself.
			If (cContactList IsNot Nothing) Then
				subentityitem_New.SetContacts(cContactList)
			End If

			If (cCompanyList IsNot Nothing) Then
				subentityitem_New.SetCompanies(cCompanyList)
			End If

			If (cGroupList IsNot Nothing) Then
				subentityitem_New.SetGroups(cGroupList)
			End If

			If (cOpportunityList IsNot Nothing) Then
				entitybindingsource.Current.SetOpportunities(cOpportunityList)
			End If

			' Placeholder pass: every field whose current value starts with one of the four
			' "<TBL_...." prefixes is overwritten. The prefix and every ">" are stripped to form
			' the lookup key, so "<TBL_CONTACT.City>" looks up "City".
			Dim cCustomEntityFieldDescriptors As Act.Framework.CustomEntities.CustomEntityFieldDescriptor() = entitymanager.GetCustomEntityFieldDescriptors()
			For Each pCustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In cCustomEntityFieldDescriptors
				' Each field has its own Try, so a failure while reading or substituting one field
				' is swallowed and the loop moves on.
				Try

					Dim ANYstring As String = pCustomEntityFieldDescriptor.GetValue(subentityitem_New)

					If (ANYstring IsNot Nothing) Then
						If (ANYstring.ToString.StartsWith("<TBL_CONTACT.")) Then
							Dim contactfieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
							contactfieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ANYstring.Replace("<TBL_CONTACT.", "").Replace(">", ""), HostFramework)
							If (contactfieldDescriptor IsNot Nothing) Then
								' An empty string is written when the item has no linked records
								' or the source value is Nothing. If the key matches no field, the
								' placeholder text is kept. The company and group branches below
								' follow the same rule.
								If (subentityitem_New.GetContacts().Count > 0 AndAlso contactfieldDescriptor.GetValue(subentityitem_New.GetContacts()(0)) IsNot Nothing) Then
									pCustomEntityFieldDescriptor.SetValue(subentityitem_New, contactfieldDescriptor.GetValue(subentityitem_New.GetContacts()(0)).ToString())
								Else
									pCustomEntityFieldDescriptor.SetValue(subentityitem_New, String.Empty)
								End If
							End If
						End If

						If (ANYstring.ToString.StartsWith("<TBL_COMPANY.")) Then
							Dim companyfieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
							companyfieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(ANYstring.Replace("<TBL_COMPANY.", "").Replace(">", ""), HostFramework)
							If (companyfieldDescriptor IsNot Nothing) Then
								If (subentityitem_New.GetCompanies().Count > 0 AndAlso companyfieldDescriptor.GetValue(subentityitem_New.GetCompanies()(0)) IsNot Nothing) Then
									pCustomEntityFieldDescriptor.SetValue(subentityitem_New, companyfieldDescriptor.GetValue(subentityitem_New.GetCompanies()(0)).ToString())
								Else
									pCustomEntityFieldDescriptor.SetValue(subentityitem_New, String.Empty)
								End If
							End If
						End If

						If (ANYstring.ToString.StartsWith("<TBL_GROUP.")) Then
							Dim groupfieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Nothing
							groupfieldDescriptor = Groups.GetGroupFieldDescriptorByANY(ANYstring.Replace("<TBL_GROUP.", "").Replace(">", ""), HostFramework)
							If (groupfieldDescriptor IsNot Nothing) Then
								If (subentityitem_New.GetGroups().Count > 0 AndAlso groupfieldDescriptor.GetValue(subentityitem_New.GetGroups()(0)) IsNot Nothing) Then
									pCustomEntityFieldDescriptor.SetValue(subentityitem_New, groupfieldDescriptor.GetValue(subentityitem_New.GetGroups()(0)).ToString())
								Else
									pCustomEntityFieldDescriptor.SetValue(subentityitem_New, String.Empty)
								End If
							End If
						End If

						If (ANYstring.ToString.StartsWith("<TBL_OPPORTUNITY.")) Then
							Dim opportunityfieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = Nothing
							opportunityfieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY(ANYstring.Replace("<TBL_OPPORTUNITY.", "").Replace(">", ""), HostFramework)
							If (opportunityfieldDescriptor IsNot Nothing) Then
								' Opportunity placeholders are resolved only when the host
								' entry assembly version is above 12.0.0.0. On other hosts the
								' placeholder text stays. The value comes from the first
								' opportunity in the list linked to the note.
								If (System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0)) Then
									' Reads from the cOpportunityList argument rather than from
									' the item. When that list is Nothing or empty, indexing
									' throws and the field is set to an empty string.
									Dim opportunityitem As Act.Framework.Opportunities.OpportunityList = cOpportunityList
									Try
										pCustomEntityFieldDescriptor.SetValue(subentityitem_New, opportunityfieldDescriptor.GetValue(opportunityitem(0)))
									Catch ex As Exception
										pCustomEntityFieldDescriptor.SetValue(subentityitem_New, String.Empty)
									End Try
								End If
							End If
						End If

					End If

				Catch ex As Exception

				End Try
			Next

			' When OpenNote is set, the form opens with a fixed pale-yellow gradient.
			If (CreateNoteEventArgs.OpenNote) Then

				Dim subdialog As frmSubEntityItemEditSmartNotes = Nothing
				subdialog = New frmSubEntityItemEditSmartNotes(HostApplication, HostFramework, EntityViewMode, EntityTabMode, entityname, entitymanager, entitybindingsource, subentityitem_New, parententitymanager, parententityitem, cGridex, PreferencesEntity, PreferencesDIT, Nothing, -1, PreferencesSNFA)
				subdialog.BackColorGradient(
						Color.FromArgb(253, 253, 203),
						Color.FromArgb(253, 249, 161)
					)

				' In the modeless case the item is returned once the form opens; this method does
				' not call Update itself.
				If (Not ShowDialog) Then
					subdialog.ShowEntity()
				Else
					If (subdialog.ShowEntityDialog() = DialogResult.OK) Then
						subentityitem_New.Update()
						Return subentityitem_New
					Else
						' On Cancel the item stays in the bound list, but this method does not
						' save it.
						Return Nothing
					End If
				End If
			Else
				' Without a form, the new record is saved immediately through Current.
				entitybindingsource.Current.Update()
			End If

			Return subentityitem_New
		Catch ex As Exception
			' Errors are logged and the method falls through to return Nothing.
			LogError.Write(ex, "MartNotes:NewSubEntityItem")
			Exit Try
		End Try

		Return Nothing

	End Function


	''' <summary>
	''' Returns True exactly when the descriptor lookup returns an object. Lookup errors are logged
	''' and give False.
	''' </summary>
	Public Shared Function SmartNotesCustomTablesInstalled(ByVal HostFramework As Act.Framework.ActFramework) As Boolean

		Dim cCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing

		Try
			cCustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, SmartNotesCustomTableName)
			If cCustomEntityDescriptor Is Nothing Then
				Return False
			Else
				Return True
			End If
		Catch ex As Exception
			LogError.Write(ex, "CustomTablesInstalled:HostFramework")
		End Try

		Return False

	End Function

	''' <summary>
	''' Install flow. It returns False when the table already exists, when the user cannot modify
	''' the database, or on error. Once the table was missing and the permission check passed, it
	''' returns True whether or not the prompt was accepted or the import succeeded.
	''' </summary>
	Public Shared Function SmartNotesCustomTablesInstalled(ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesSNFA As Preferences_SmartNotes, ByVal PreferencesDIT As Preferences_Impact) As Boolean

		Dim cCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing

		Try
			cCustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, SmartNotesCustomTableName)
			If cCustomEntityDescriptor Is Nothing Then

				' When not logged on, preferences are built with an empty user and the database
				' name "_Startup".
				If PreferencesDIT Is Nothing Then
					Dim productfolder As String = String.Format("{0}\{1}\Gallanex.UI.Toolkit\", GetPreferencePath(), GallanexSupportFolder)
					Dim productfoldershared As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
					Dim databaseuser As String = String.Empty
					Dim databasename As String = "_Startup"

					If (HostFramework.IsLoggedOn) Then
						databaseuser = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
						databasename = HostFramework.CurrentDatabase
					End If
					PreferencesDIT = New Preferences_Impact(String.Format("{0}\{1}Gallanex.UI.SmartNotes\", GetPreferencePath(), GallanexSupportFolder), databaseuser, databasename)
				End If

				' Subscriber databases get an information message, and other refusals get a
				' warning. Both stop before the welcome prompt.
				If (Not ACTData.CanUserModifyDatabase(HostFramework)) Then
					If (HostFramework.ActDatabase.IsSubscriber) Then
						MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Else
						MessageBox.Show("You do not have privileges to make changes to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
					End If
					Return False
				End If

				Dim dmessage As New frmWelcomeSmartNotes(PreferencesSNFA)
				' Only a Yes answer runs the template copy and the import.
				If dmessage.ShowDialog = Windows.Forms.DialogResult.Yes Then

					Dim path1 As String = String.Format("{0}\Plugins\Gallanex Computing\CustomViewTemplates\Views\", Application.StartupPath)
					Dim filepath1 As String = path1 + SmartNotesCustomTableName + ".zip"

					Dim path2 As String = String.Format("{0}\plugins\{1}\CustomViewTemplates\", Application.StartupPath, GallanexSupportFolder)
					Dim filepath2 As String = path2 + SmartNotesCustomTableName + ".zip"

					' The primary template location is preferred. The secondary file is copied
					' over only when the primary is missing, after creating its folder. An
					' existing primary file is never overwritten.
					If Not (File.Exists(filepath1)) And File.Exists(filepath2) Then
						If Not (Directory.Exists(Computer.JustPath(filepath1))) Then
							Directory.CreateDirectory(Computer.JustPath(filepath1))
						End If
						File.Copy(filepath2, filepath1)
					End If

					If File.Exists(filepath1) Then
						' The combined flags let the table attach to contacts, companies, groups
						' and opportunities.
						Dim customparentdescriptor As Act.Framework.CustomEntities.ParentEntity = 0
						customparentdescriptor = Act.Framework.CustomEntities.ParentEntity.Contact Or Act.Framework.CustomEntities.ParentEntity.Company Or Act.Framework.CustomEntities.ParentEntity.Group Or Act.Framework.CustomEntities.ParentEntity.Opportunity
						If CustomSubEntity.ImportCustomTableSettings(HostFramework, SmartNotesCustomTableName, SmartNotesCustomTableName, SmartNotesCustomTableName + " table to track manual notes.", customparentdescriptor, True, PreferencesDIT.PreferenceFolderShared, filepath1, String.Empty, True, True, True, True, True, True, True, True, True, True, True) Then
							' Seeds two sample notes linked to the current user's contact record.
							' Seeding failures are swallowed, so the switch and the success
							' message still follow.
							Try

								Dim entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, SmartNotesCustomTableName)
								Dim entitybindingsource As Object = New BindingSource()
								Dim entitylist As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityList(entitymanager, HostFramework.Contacts.GetMyRecord(), Nothing, Nothing)
								entitybindingsource.DataSource = entitylist

								Dim subentityitem_New As CustomSubEntityGallanex = entitybindingsource.AddNew()

								subentityitem_New.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord()))
								CustomSubEntity.GetFieldDescriptorByANYString("Position", entitymanager).SetValue(subentityitem_New, "Calendar Toolkit Rollout")
								CustomSubEntity.GetFieldDescriptorByANYString("Note", entitymanager).SetValue(subentityitem_New, "Installation of SmartNotes as soon as possible.")
								subentityitem_New.Update()

								subentityitem_New = entitybindingsource.AddNew()
								subentityitem_New.SetContacts(CommonPlugin.ACTFM.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord()))
								CustomSubEntity.GetFieldDescriptorByANYString("Position", entitymanager).SetValue(subentityitem_New, "Calendar Toolkit Rollout")
								CustomSubEntity.GetFieldDescriptorByANYString("Note", entitymanager).SetValue(subentityitem_New, "Installation of SmartNotes as soon as possible.")
								subentityitem_New.Update()

							Catch ex As Exception
							End Try

							' The master switch is turned on only after a successful import.
							PreferencesSNFA.SetValue("MasterSwitch", "TRUE")
							MessageBox.Show("A custom table named '" & SmartNotesCustomTableDisplayName & "' has been successfully added.", "Gallanex.UI.SmartNotes.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)
						End If

					Else
						' Reached when neither template location held the file.
						MessageBox.Show("File is missing: " & filepath1 & vbCr & vbCr & "Please reinstall.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Warning)
					End If

				End If

				Return True
			End If

			Return False

		Catch ex As Exception
			LogError.Write(ex, "ExtendedCustomTablesInstalled")
		End Try

		Return False

	End Function

End Class
