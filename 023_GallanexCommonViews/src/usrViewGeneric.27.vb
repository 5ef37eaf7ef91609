' Decides when this list control must reload its grid through RefreshList, based on what the host
' application is showing. The host raises a view change or a tab change, and each handler compares
' the current view name, HostTableName, EntityTabMode, EntityViewMode and the caption of the
' selected tab in the host's "Tabs" control. Captions are compared against EntityDisplayName,
' against fixed captions and against caption text read from Preferences. Every caption test is a
' case-insensitive prefix match, done by upper-casing both sides. The tab handlers do nothing
' while the shared isLoggingOff flag is set. Every method except RefreshListDetails catches its
' errors and writes them through LogError instead of raising them.
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.UI
Imports Janus.Windows.GridEX
Imports System.Windows

Partial Public Class usrViewGeneric
	Inherits System.Windows.Forms.UserControl

#Region " private variables "

	'Preferences

	'Hosts information

#End Region

#Region " Properties "


#End Region

#Region " ACT Methods "

	''' <summary>
	''' Dispatches on the host's current view name. Detail views decide from the selected tab's
	''' caption. List views decide from HostTableName and from whether this control is visible.
	''' </summary>
	Private Sub HostApplicationCurrentViewChanged(Sender As Object, e As EventArgs)
		Try

			Select Case HostApplication.CurrentViewName
				Case "Act.UI.IContactDetailView"
					If EntityTabMode = GallanexEnumorators.EntityTabMode.Contact Then
						If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab IsNot Nothing Then
							If EntityTabMode = GallanexEnumorators.EntityTabMode.Contact Then
								If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
									RefreshList()
								End If
							End If
							' VB's And evaluates both operands, so the caption and the display
							' name are both computed even when one side is already False.
							If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith("OPPORTUNITIES") And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
								RefreshList()
							End If
							' Uses the caption text stored in Preferences, so a renamed
							' opportunity tab still matches.
							If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Opportunity.Text").ToUpper) And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
								RefreshList()
							End If
							If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith("ACTIVITIES") And EntityDisplayName.ToUpper = "ACTIVITY" Then
								RefreshList()
							End If
							If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Task.Text").ToUpper) And EntityDisplayName.ToUpper = "ACTIVITY" Then
								RefreshList()
							End If
						End If
					End If

				' A list view refreshes only when this control is bound to the same table and is
				' visible.
				Case "Act.UI.IContactListView"
					If Me.HostTableName = ACTData.ACTTableName.Contact Then
						If Me.Visible Then
							' Host handlers are detached for the duration of the refresh and
							' reattached afterwards. If RefreshList throws, control goes straight
							' to the Catch and the reattach call is not reached.
							RemoveHostAppplicationHandlers()
							RefreshList()
							AddHostAppplicationHandlers()
						End If
					End If

				Case "Act.UI.ICompanyListView"
					If HostTableName = ACTData.ACTTableName.Company Then
						If Me.Visible Then
							RemoveHostAppplicationHandlers()
							RefreshList()
							AddHostAppplicationHandlers()
						End If
					End If

				Case "Act.UI.IGroupListView"
					If HostTableName = ACTData.ACTTableName.Group Then
						If Me.Visible Then
							RemoveHostAppplicationHandlers()
							RefreshList()
							AddHostAppplicationHandlers()
						End If
					End If

				Case "Act.UI.IOpportunityView"
					If Me.HostTableName = ACTData.ACTTableName.Opportunity Then
						If Me.Visible Then
							RemoveHostAppplicationHandlers()
							RefreshList()
							AddHostAppplicationHandlers()
						End If
					End If

				' Follows the contact detail logic, but is gated by HostTableName being
				' Opportunity. The EntityTabMode check applies only to the first prefix test; the
				' four tests after it run for any tab mode.
				Case "Act.UI.IOpportunityDetailView"
					If HostTableName = ACTData.ACTTableName.Opportunity Then
						If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab IsNot Nothing Then
							If EntityTabMode = GallanexEnumorators.EntityTabMode.Opportunity Then
								If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
									RefreshList()
								End If
							End If
							If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith("OPPORTUNITIES") And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
								RefreshList()
							End If
							If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Opportunity.Text").ToUpper) And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
								RefreshList()
							End If
							If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith("ACTIVITIES") And EntityDisplayName.ToUpper = "ACTIVITY" Then
								RefreshList()
							End If
							If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Task.Text").ToUpper) And EntityDisplayName.ToUpper = "ACTIVITY" Then
								RefreshList()
							End If
						End If
					End If

				' Unlike the list views above, the task view refreshes without checking
				' Me.Visible.
				Case "Act.UI.ITaskView"
					If HostTableName = ACTData.ACTTableName.Activity Then
						RemoveHostAppplicationHandlers()
						RefreshList()
						AddHostAppplicationHandlers()
					End If

				' Any other view name, including the company and group detail views, returns
				' without refreshing.
				Case Else
					Exit Sub

			End Select

		Catch ex As Exception
			LogError.Write(ex, "usrViewGeneric_VisibleChanged")
		End Try
	End Sub

	''' <summary>
	''' Takes no parameters and looks up the "Tabs" control again on every call. It applies the same
	''' five caption tests as the contact detail case of the view-change handler, and several tests
	''' can refresh in one call.
	''' </summary>
	Private Sub ContactTabControl_SelectedIndexChanged()
		Try
			If isLoggingOff Then Exit Sub

			Dim tc As Control

			tc = ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView)
			' Checks for a missing tab control here, so a view without "Tabs" simply does nothing.
			If tc IsNot Nothing Then
				If CType(tc, TabControl).SelectedTab IsNot Nothing Then
					If CType(tc, TabControl).SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
						RefreshList()
					End If
					If CType(tc, TabControl).SelectedTab.Text.ToUpper.StartsWith("OPPORTUNITIES") And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
						RefreshList()
					End If
					If CType(tc, TabControl).SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Opportunity.Text").ToUpper) And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
						RefreshList()
					End If
					If CType(tc, TabControl).SelectedTab.Text.ToUpper.StartsWith("ACTIVITIES") And EntityDisplayName.ToUpper = "ACTIVITY" Then
						RefreshList()
					End If
					If CType(tc, TabControl).SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Task.Text").ToUpper) And EntityDisplayName.ToUpper = "ACTIVITY" Then
						RefreshList()
					End If
				End If
			End If


		Catch ex As Exception
			LogError.Write(ex, "ContactTabControl_SelectedIndexChanged")
		End Try
	End Sub

	''' <summary>
	''' Refreshes when the selected tab's caption starts with EntityDisplayName. The lookup is cast
	''' directly, so if FindControl returns Nothing, reading SelectedTab throws. That exception is
	''' caught and logged rather than propagated.
	''' </summary>
	Private Sub GroupTabControl_SelectedIndexChanged()
		Try
			If isLoggingOff Then Exit Sub


			If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab IsNot Nothing Then
				If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
					RefreshList()
				End If
			End If

		Catch ex As Exception
			LogError.Write(ex, "GroupTabControl_SelectedIndexChanged")
		End Try
	End Sub

	''' <summary>
	''' Same single prefix test as the group handler, with the same behaviour when no "Tabs" control
	''' exists.
	''' </summary>
	Private Sub CompanyTabControl_SelectedIndexChanged()
		Try
			If isLoggingOff Then Exit Sub

			If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab IsNot Nothing Then
				If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
					RefreshList()
				End If
			End If


		Catch ex As Exception
			LogError.Write(ex, "CompanyTabControl_SelectedIndexChanged")
		End Try
	End Sub

	''' <summary>
	''' Same single prefix test as the group and company handlers.
	''' </summary>
	Private Sub OpportunityTabControl_SelectedIndexChanged()
		Try
			If isLoggingOff Then Exit Sub

			If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab IsNot Nothing Then
				If CType(ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView), TabControl).SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
					RefreshList()
				End If
			End If


		Catch ex As Exception
			LogError.Write(ex, "OpportunityTabControl_SelectedIndexChanged")
		End Try
	End Sub

	''' <summary>
	''' Tries view-specific caption rules in order. In the contact, company and group blocks, the
	''' first match refreshes and exits, which skips the ListHistory section at the end. The contact
	''' detail view passes True to RefreshList; the other views use its default. There is no Try
	''' here, so exceptions from FindControl, Preferences or the host propagate to the caller.
	''' </summary>
	Private Sub RefreshListDetails()
		Dim tc As TabControl

		tc = ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView)
		If tc IsNot Nothing Then
			If tc.SelectedTab IsNot Nothing Then
				If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.Contact Then
					If EntityTabMode = GallanexEnumorators.EntityTabMode.Contact Then

						' Once a match is found, later rules are never evaluated, so the order of
						' these tests decides which one wins.
						If tc.SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
							RefreshList(True)
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("OPPORTUNITIES") And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
							RefreshList(True)
							Exit Sub
						End If

						If tc.SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Opportunity.Text").ToUpper) And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
							RefreshList(True)
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("ACTIVITIES") And EntityDisplayName.ToUpper = "ACTIVITY" Then
							RefreshList(True)
							Exit Sub
						End If
						' A History entity matches only a tab whose caption starts with "HISTORY".
						If tc.SelectedTab.Text.ToUpper.StartsWith("HISTORY") And EntityDisplayName.ToUpper = "HISTORY" Then
							RefreshList(True)
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Task.Text").ToUpper) And EntityDisplayName.ToUpper = "ACTIVITY" Then
							RefreshList(True)
							Exit Sub
						End If
						' Both the Group_Membership and Company_Membership entities map to the tab
						' whose caption starts with "GROUPS/COMPANIES". The literal is
						' upper-cased, so EntityDisplayName matches in any casing.
						If tc.SelectedTab.Text.ToUpper.StartsWith("GROUPS/COMPANIES") And EntityDisplayName.ToUpper = "Group_Membership".ToUpper Then
							RefreshList(True)
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("GROUPS/COMPANIES") And EntityDisplayName.ToUpper = "Company_Membership".ToUpper Then
							RefreshList(True)
							Exit Sub
						End If
					End If
				End If

				' Company detail uses the same rule table as contact detail but calls RefreshList
				' without an argument.
				If HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.Company Then
					If EntityTabMode = GallanexEnumorators.EntityTabMode.Company Then

						If tc.SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("OPPORTUNITIES") And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Opportunity.Text").ToUpper) And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
							RefreshList()
							Exit Sub
						End If

						If tc.SelectedTab.Text.ToUpper.StartsWith("ACTIVITIES") And EntityDisplayName.ToUpper = "ACTIVITY" Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("HISTORY") And EntityDisplayName.ToUpper = "HISTORY" Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Task.Text").ToUpper) And EntityDisplayName.ToUpper = "ACTIVITY" Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("GROUPS/COMPANIES") And EntityDisplayName.ToUpper = "Group_Membership".ToUpper Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("GROUPS/COMPANIES") And EntityDisplayName.ToUpper = "Company_Membership".ToUpper Then
							RefreshList()
							Exit Sub
						End If
					End If
				End If

				' Group detail uses the same rule table, with one difference noted on the next
				' test.
				If HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.Group Then
					If EntityTabMode = GallanexEnumorators.EntityTabMode.Group Then

						If tc.SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("ACTIVITIES") And EntityDisplayName.ToUpper = "HISTORY" Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("OPPORTUNITIES") And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Opportunity.Text").ToUpper) And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("ACTIVITIES") And EntityDisplayName.ToUpper = "ACTIVITY" Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Task.Text").ToUpper) And EntityDisplayName.ToUpper = "ACTIVITY" Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("GROUPS/COMPANIES") And EntityDisplayName.ToUpper = "Group_Membership".ToUpper Then
							RefreshList()
							Exit Sub
						End If
						If tc.SelectedTab.Text.ToUpper.StartsWith("GROUPS/COMPANIES") And EntityDisplayName.ToUpper = "Company_Membership".ToUpper Then
							RefreshList()
							Exit Sub
						End If
					End If
				End If

				' Opportunity detail has no Exit Sub, so every matching test refreshes. Execution
				' then continues into the ListHistory section, which can refresh once more.
				If HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.Opportunity Then

					If tc.SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
						RefreshList()
					End If
					If tc.SelectedTab.Text.ToUpper.StartsWith("OPPORTUNITIES") And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
						RefreshList()
					End If
					If tc.SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Opportunity.Text").ToUpper) And EntityDisplayName.ToUpper = "OPPORTUNITY" Then
						RefreshList()
					End If
					If tc.SelectedTab.Text.ToUpper.StartsWith("ACTIVITIES") And EntityDisplayName.ToUpper = "ACTIVITY" Then
						RefreshList()
					End If
					If tc.SelectedTab.Text.ToUpper.StartsWith(Preferences.GetValue("ACT.Entity.Task.Text").ToUpper) And EntityDisplayName.ToUpper = "ACTIVITY" Then
						RefreshList()
					End If


					If HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.Company Then
						If EntityTabMode = GallanexEnumorators.EntityTabMode.Company Then
							If tc.SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
								RefreshList()
								Exit Sub
							End If
						End If
					End If


					If HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.Group Then
						If EntityTabMode = GallanexEnumorators.EntityTabMode.Group Then

							If tc.SelectedTab.Text.ToUpper.StartsWith(EntityDisplayName.ToUpper) Then
								RefreshList()
								Exit Sub
							End If
						End If
					End If

				End If
			End If
		End If


		' Reached only when no earlier block exited. In ListHistory mode it refreshes for the
		' Contact, Company, Group and Opportunity tab modes regardless of the selected tab. Report
		' mode and any other value do nothing.
		If EntityViewMode = GallanexEnumorators.EntityViewMode.ListHistory Then
			Select Case EntityTabMode
				Case GallanexEnumorators.EntityTabMode.Contact
					' Keeps gCurrentContactID in step with the host's current contact before
					' refreshing. If CurrentContact is Nothing, reading ID throws, and with no Try
					' in this method the exception reaches the caller.
					If gCurrentContactID <> HostApplication.ApplicationState.CurrentContact.ID Then
						gCurrentContactID = HostApplication.ApplicationState.CurrentContact.ID
					End If
					RefreshList()
				Case GallanexEnumorators.EntityTabMode.Company
					RefreshList()
				Case GallanexEnumorators.EntityTabMode.Group
					RefreshList()
				Case GallanexEnumorators.EntityTabMode.Opportunity
					RefreshList()

				Case GallanexEnumorators.EntityTabMode.Report
			End Select
		End If
	End Sub

	Public Sub RefreshRow(RowLocation As Integer)
		Try


		Catch ex As Exception
			LogError.Write(ex, "RefreshRow")
		End Try
	End Sub

	''' <summary>
	''' Refreshes the whole list, not a single contact, and only while the contact list view is
	''' showing and the host's current contact list holds fewer than 5000 entries. For example, 4999
	''' entries refresh and 5000 do not.
	''' </summary>
	Public Sub RefreshContact(Conact As Act.Framework.Contacts.Contact)
		Try

			If HostApplication.ApplicationState.CurrentContactList.Count < 5000 Then
				If HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
					RefreshList()
				End If
			End If


		Catch ex As Exception
			LogError.Write(ex, "RefreshContact")
		End Try
	End Sub

	''' <summary>
	''' Shows the wait cursor, then refreshes only when this control is visible, is bound to the
	''' custom list table, and has the second entry of lstLookups selected. An index of 0, or -1
	''' when nothing is selected, skips the refresh.
	''' </summary>
	Public Sub RefreshContactCustomList()
		Try
			Cursor.Current = Cursors.WaitCursor

			If Me.Visible Then
				If HostTableName = ACTData.ACTTableName.CustomList Then
					If lstLookups.SelectedIndex = 1 Then
						RefreshList()
					End If
				End If
			End If

		Catch ex As Exception
			LogError.Write(ex, "RefreshContactCustomList")
		End Try
	End Sub

#End Region

#Region " User Interface Functions "

#End Region

End Class
