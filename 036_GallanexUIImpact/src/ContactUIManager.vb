' Adds phone and email action buttons beside contact-field picklists in the host's views, removes
' them again, renames menus, explorer-bar groups and tabs to entity labels taken from preferences,
' and builds the context menus behind the buttons. NuPicklistControlsPopulate must run first: it
' walks a control tree and fills shared lists on ImpactforACT. NuPicklistControlsAddHandler then
' reads those lists and places a 24x22 button over each phone or email field. It also shrinks that
' field's text box and four of its containers by 24 pixels. RemoveHandlerForDetailsView gives
' those pixels back and deletes the buttons. A button's MouseDown opens a menu whose items lead to
' OnMenuItemClickPhone or OnMenuItemClickEmail.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes
Imports System.IO
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports Act.Framework.Extensibility
Imports Act.Framework.Contacts
Imports Act.Framework.ViewDescriptors
Imports Act.Framework.Database
Imports Act.UI.MultiInstanceContainer.Core
Imports BCSDK2002
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.ToolStripBuilder
Imports Act.UI.Forms.TabbedBrowser

''' <summary>
''' The host objects and the Preferences field set in the constructor are only used to open forms
''' and merge documents. The button and rename logic reads the shared ImpactforACT.Preferences
''' instead.
''' </summary>
Public Class ContactUIManager
	Private HostApplication As Act.UI.ActApplication
	Private HostFramework As Act.Framework.ActFramework
	Private Preferences As Gallanex.Common.Classes.Preferences_Impact

	Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)
		Me.HostApplication = HostApplication
		Me.HostFramework = HostFramework
		Me.Preferences = Preferences
	End Sub
	''' <summary>
	''' Walks the tree depth-first and sorts picklist and contact check-box controls into two shared
	''' lists. The lists outlive the call, so repeated walks add to them, and the IndexOf checks
	''' keep each control in a list once. An exception is logged and ends the walk at that point.
	''' </summary>
	Friend Sub NuPicklistControlsPopulate(ByVal ctrlParent As Control)
		Try
			' The lists are created only on first use, so a later call keeps what earlier calls
			' collected.
			If ImpactforACT.aNuPicklistControlRenameViews Is Nothing Then ImpactforACT.aNuPicklistControlRenameViews = New ArrayList
			If ImpactforACT.aContactCheckBoxRenameViews Is Nothing Then ImpactforACT.aContactCheckBoxRenameViews = New ArrayList

			For Each ctrlChild As Control In ctrlParent.Controls
				' Picklists need an exact match of the ToString text, while check boxes only need
				' that text to contain the type name.
				If ctrlChild.ToString = "Act.UI.PickList.NuPicklistControl" Then
					If ImpactforACT.aNuPicklistControlRenameViews.IndexOf(ctrlChild) = -1 Then ImpactforACT.aNuPicklistControlRenameViews.Add(ctrlChild)
				ElseIf ctrlChild.ToString.IndexOf("Act.Framework.ComponentModel.ContactCheckBox") <> -1 Then
					If ImpactforACT.aContactCheckBoxRenameViews.IndexOf(ctrlChild) = -1 Then ImpactforACT.aContactCheckBoxRenameViews.Add(ctrlChild)
				Else
					' Only controls that matched neither type are descended into, so children of a
					' collected picklist or check box are never collected.
					If ctrlChild.HasChildren Then NuPicklistControlsPopulate(ctrlChild)
				End If
			Next
		Catch ex As Exception
			LogError.Write(ex, "NuPicklistControlsPopulate")
		End Try
	End Sub
	''' <summary>
	''' Iterates without a declared type, so NuPickList.FieldName is resolved late-bound at run
	''' time. Each picklist is passed both as the tree to search and as the anchor that positions
	''' its button.
	''' </summary>
	Friend Sub NuPicklistControlsAddHandler(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
		Try
			For Each NuPickList In ImpactforACT.aNuPicklistControlRenameViews
				NuPicklistControlAddHandler(HostApplication, HostFramework, NuPickList, NuPickList.FieldName, NuPickList)
			Next
		Catch ex As Exception
			LogError.Write(ex, "NuPicklistControlsAddHandler")
		End Try
	End Sub
	''' <summary>
	''' Recurses through the picklist's children until it reaches text boxes, while ParentNuPickList
	''' stays the original picklist so every button is placed against its bounds. When both switches
	''' are off it returns at once, and nothing is added or resized.
	''' </summary>
	Friend Sub NuPicklistControlAddHandler(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ctrlNuPickList As Control, ByVal FieldName As String, ByVal ParentNuPickList As Control)
           Try
               ' A switch is on only when its preference text equals "true" in any letter case;
               ' any other value turns it off.
               Dim PhoneAllow As Boolean = IIf(ImpactforACT.Preferences.GetValue("PhoneButtonSwitch").ToString.ToUpper = "TRUE", True, False)
               Dim EmailAllow As Boolean = IIf(ImpactforACT.Preferences.GetValue("EmailButtonSwitch").ToString.ToUpper = "TRUE", True, False)

               If Not PhoneAllow And Not EmailAllow Then Exit Sub
               For Each ctrlTextBox As Control In ctrlNuPickList.Controls
                   If TypeOf ctrlTextBox Is System.Windows.Forms.TextBox Then
                       Try
                           ' An empty field name, or one with no matching contact field
                           ' descriptor, leaves the control untouched.
                           If FieldName <> String.Empty Then
                               Dim oField As Act.Framework.Contacts.ContactFieldDescriptor = Common.Classes.Contacts.GetContactFieldDescriptorByDataMember(HostFramework, FieldName)
                               If oField IsNot Nothing Then

                                   ' The picklist's position and size in its parent's coordinates
                                   ' anchor the button to the picklist's bottom-right corner.
                                   Dim ButtonLeft As Integer = ParentNuPickList.Location.X
                                   Dim ButtonTop As Integer = ParentNuPickList.Location.Y
                                   Dim ButtonWidth As Integer = ParentNuPickList.Width
                                   Dim ButtonHeight As Integer = ParentNuPickList.Height

                                   Select Case oField.ACTFieldType
                                       Case Database.FieldDataType.Phone
                                           ' The button name is the prefix plus the field name,
                                           ' looked up in the picklist's parent. If it already
                                           ' exists, nothing is added and the widths are not
                                           ' shrunk again, so each field gives up its 24 pixels
                                           ' only once.
                                           If ACTAPPFunctions.FindControlByName("UiBtnGallanexPhone" & FieldName, ParentNuPickList.Parent) IsNot Nothing Then Exit Select
                                           If PhoneAllow Then
                                               Dim btnGallanexPickerButton As New System.Windows.Forms.Button
                                               btnGallanexPickerButton.BackColor = System.Drawing.SystemColors.Control
                                               btnGallanexPickerButton.Name = "UiBtnGallanexPhone" & FieldName
                                               btnGallanexPickerButton.Tag = FieldName
                                               btnGallanexPickerButton.Font = New Font("Verdana", 7)
                                               btnGallanexPickerButton.RightToLeft = RightToLeft.No
                                               btnGallanexPickerButton.Size = New Size(24, 22)
                                               btnGallanexPickerButton.TabIndex = 1
                                               btnGallanexPickerButton.TabStop = False
                                               btnGallanexPickerButton.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("ButtonPhone.bmp")
                                               ' For a picklist at (100, 50) sized 200x22, the
                                               ' button lands at x = 100 + 200 - 24 + 2 = 278 and y
                                               ' = 50 + 22 - 22 = 50. It covers the picklist's last
                                               ' 22 pixels and sticks out 2 pixels past its right
                                               ' edge.
                                               btnGallanexPickerButton.Location = New Point((ButtonLeft + ButtonWidth) - btnGallanexPickerButton.Size.Width + 2, (ButtonTop + ButtonHeight) - btnGallanexPickerButton.Size.Height + 0)

                                               ' Wired to MouseDown rather than Click, so the menu
                                               ' opens on press; the handler ignores the right
                                               ' button.
                                               AddHandler btnGallanexPickerButton.MouseDown, AddressOf UiBtnPhone_MouseClick
                                               ParentNuPickList.Parent.Controls.Add(btnGallanexPickerButton)
                                               ' The button is found again by name in the parent so
                                               ' it can be raised above the picklist, which it
                                               ' overlaps.
                                               Dim btn As Button = ACTAPPFunctions.FindControlByName(btnGallanexPickerButton.Name, ParentNuPickList.Parent)
                                               btn.BringToFront()
                                               ' The text box and four levels of its containers
                                               ' each shrink by the button's 24 pixel width, so the
                                               ' field does not run under the button.
                                               ctrlTextBox.Width -= 24
                                               ctrlTextBox.Parent.Width -= 24
                                               ctrlTextBox.Parent.Parent.Width -= 24
                                               ctrlTextBox.Parent.Parent.Parent.Width -= 24
                                               ctrlTextBox.Parent.Parent.Parent.Parent.Width -= 24
                                           End If
                                       ' Mirrors the phone case with the email image and handler,
                                       ' but uses a nested If in place of Exit Select for the
                                       ' duplicate check.
                                       Case Database.FieldDataType.Email
                                           'Email
                                           If ACTAPPFunctions.FindControlByName("UiBtnGallanexEmail" & FieldName, ParentNuPickList.Parent) Is Nothing Then
                                               If EmailAllow Then
                                                   Dim btnGallanexPickerButton As New System.Windows.Forms.Button
                                                   btnGallanexPickerButton.BackColor = System.Drawing.SystemColors.Control
                                                   btnGallanexPickerButton.Name = "UiBtnGallanexEmail" & FieldName
                                                   btnGallanexPickerButton.Tag = FieldName
                                                   btnGallanexPickerButton.Font = New Font("Verdana", 7)
                                                   btnGallanexPickerButton.RightToLeft = RightToLeft.No
                                                   btnGallanexPickerButton.Size = New Size(24, 22)
                                                   btnGallanexPickerButton.TabIndex = 1
                                                   btnGallanexPickerButton.TabStop = False
                                                   btnGallanexPickerButton.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("ButtonEmails.bmp")
                                                   btnGallanexPickerButton.Location = New Point((ButtonLeft + ButtonWidth) - btnGallanexPickerButton.Size.Width + 2, (ButtonTop + ButtonHeight) - btnGallanexPickerButton.Size.Height + 0)

                                                   AddHandler btnGallanexPickerButton.MouseDown, AddressOf UiBtnEmail_MouseClick
                                                   ParentNuPickList.Parent.Controls.Add(btnGallanexPickerButton)
                                                   Dim btn As Button = ACTAPPFunctions.FindControlByName(btnGallanexPickerButton.Name, ParentNuPickList.Parent)
                                                   btn.BringToFront()
                                                   ctrlTextBox.Width -= 24
                                                   ctrlTextBox.Parent.Width -= 24
                                                   ctrlTextBox.Parent.Parent.Width -= 24
                                                   ctrlTextBox.Parent.Parent.Parent.Width -= 24
                                                   ctrlTextBox.Parent.Parent.Parent.Parent.Width -= 24
                                               End If
                                           End If
                                   End Select
                               End If
                           End If
                       Catch ex As Exception
                           ' This inner catch logs a failure for one text box and lets the loop
                           ' carry on with the picklist's other children.
                           LogError.Write(ex, "NuPicklistControlAddHandler")
                       End Try
                   Else
                       ' Containers that are not text boxes are searched further, with the same
                       ' field name and anchor picklist.
                       If ctrlTextBox.HasChildren Then NuPicklistControlAddHandler(HostApplication, HostFramework, ctrlTextBox, FieldName, ParentNuPickList)
                   End If
               Next

           Catch ex As Exception
               LogError.Write(ex, "NuPicklistControlAddHandler")
           End Try
       End Sub
	''' <summary>
	''' Undoes NuPicklistControlAddHandler for a whole tree. Widths are restored while the buttons
	''' still exist, because RemoveHandlerForPickList finds the buttons by name before widening.
	''' This level's buttons are removed only after the loop.
	''' </summary>
	Friend Sub RemoveHandlerForDetailsView(ByVal ctrlParent As Control)
		Try
			Dim ArraySelect As New ArrayList
			For Each ctrlChild As Control In ctrlParent.Controls
				' FieldName is read late-bound through CObj, since Control has no such member.
				If ctrlChild.ToString = "Act.UI.PickList.NuPicklistControl" Then RemoveHandlerForPickList(ctrlChild, CObj(ctrlChild).FieldName, ctrlChild)
				' The length test only filters before the prefix tests.
				If ctrlChild.Name.Length > 20 Then
					' Calculator buttons are also removed here, along with the phone and email
					' buttons this class adds.
					If ctrlChild.Name.StartsWith("UiBtnGallanexCalculator") OrElse ctrlChild.Name.StartsWith("UiBtnGallanexPhone") OrElse ctrlChild.Name.StartsWith("UiBtnGallanexEmail") Then
						ArraySelect.Add(ctrlChild)
					End If
				End If

				' Recursion covers every child with children of its own, including picklists
				' already handled above, so nested buttons are removed at their own level.
				If ctrlChild.HasChildren Then RemoveHandlerForDetailsView(ctrlChild)
			Next
			' Removal waits until the For Each over ctrlParent.Controls has finished, so the
			' collection being enumerated is not changed during the loop.
			For Each cntrlRemove In ArraySelect
				ctrlParent.Controls.Remove(cntrlRemove)
			Next
		Catch ex As Exception
			LogError.Write(ex, "RemoveHandlerForDetailsView")
		End Try
	End Sub
	''' <summary>
	''' Widens a text box and its four ancestors by 24 pixels only while a phone or email button for
	''' the field still exists in the picklist's parent. Calling it after the buttons are gone does
	''' nothing, but calling it twice while they exist widens twice.
	''' </summary>
	Private Sub RemoveHandlerForPickList(ByVal ctrlPickList As Control, ByVal FieldName As String, ByVal ParentNuPickList As Control)
		Try
			For Each ctrlTextBox As Control In ctrlPickList.Controls
				' The field's button is removed by the caller, so the field and its four ancestors
				' get back the 24 pixels NuPicklistControlAddHandler took from them.
				If TypeOf ctrlTextBox Is System.Windows.Forms.TextBox AndAlso (ACTAPPFunctions.FindControlByName("UiBtnGallanexPhone" & FieldName, ParentNuPickList.Parent) IsNot Nothing OrElse ACTAPPFunctions.FindControlByName("UiBtnGallanexEmail" & FieldName, ParentNuPickList.Parent) IsNot Nothing) Then
					ctrlTextBox.Width += 24
					ctrlTextBox.Parent.Width += 24
					ctrlTextBox.Parent.Parent.Width += 24
					ctrlTextBox.Parent.Parent.Parent.Width += 24
					ctrlTextBox.Parent.Parent.Parent.Parent.Width += 24
				End If
				' Recursion passes each child as the new control to scan, keeping the field name
				' and anchor picklist.
				If ctrlPickList.HasChildren Then RemoveHandlerForPickList(ctrlTextBox, FieldName, ParentNuPickList)
			Next
		Catch ex As Exception
			LogError.Write(ex, "RemoveHandlerForPickList")
		End Try
	End Sub
	''' <summary>
	''' Fills an empty label from the current view name. Detail views get the entity label plus "
	''' Details"; list, task and opportunity views get it plus " List". The text is proper-cased and
	''' written late-bound through sender.text.
	''' </summary>
	Private Sub ViewBarLabel_TextChanged(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal sender As Object, ByVal sLabelText As String, ByVal bImage As System.Drawing.Bitmap)
		If sLabelText = String.Empty Then
			Dim currentView As String = HostApplication.CurrentViewName
			Select Case currentView
				Case "Act.UI.IContactDetailView"
					sLabelText = ImpactforACT.Preferences.GetValue("ACT.Entity.Contact.Text") & " Details"
				Case "Act.UI.IContactListView"
					sLabelText = ImpactforACT.Preferences.GetValue("ACT.Entity.Contact.Text") & " List"
				Case "Act.UI.IGroupDetailView"
					sLabelText = ImpactforACT.Preferences.GetValue("ACT.Entity.Group.Text") & " Details"
				Case "Act.UI.IGroupListView"
					sLabelText = ImpactforACT.Preferences.GetValue("ACT.Entity.Group.Text") & " List"
				Case "Act.UI.ICompanyDetailView"
					sLabelText = ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text") & " Details"
				Case "Act.UI.ICompanyListView"
					sLabelText = ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text") & " List"
				Case "Act.UI.ITaskView"
					sLabelText = ImpactforACT.Preferences.GetValue("ACT.Entity.Task.Text") & " List"
				Case "Act.UI.IOpportunityView"
					sLabelText = ImpactforACT.Preferences.GetValue("ACT.Entity.Opportunity.Text") & " List"
				Case Else
					sLabelText = Common.Utilities.Strings.ProperCase(sLabelText) & " List"
			End Select
		End If
		' Nothing is written when the label text is still empty.
		If sLabelText = String.Empty Then Exit Sub
		sender.text = Common.Utilities.Strings.ProperCase(sLabelText)
		If bImage IsNot Nothing Then
			' The image is drawn into a 24x24 canvas at 25x25. The extra pixel on each edge falls
			' outside the canvas and is clipped.
			Dim bmp As New Bitmap(24, 24)
			Dim g As Graphics = Graphics.FromImage(bmp)
			g.DrawImage(bImage, 0, 0, bmp.Width + 1, bmp.Height + 1)
			' The Graphics object is disposed before the new bitmap is given to the
			' CommandBarLabel sender.
			g.Dispose()
			DirectCast(sender, CommandBarLabel).Image = bmp
		End If
	End Sub
	''' <summary>
	''' Renames host menus, views, explorer-bar groups and tabs to entity labels from preferences,
	''' or restores the defaults when lOriginal is True. sEntityName, in any case, is "ALL" or a
	''' single entity. It limits only the menu-and-view renames; the explorer groups and tabs are
	''' always processed.
	''' </summary>
	Friend Sub ChangeMenuText(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal sEntityName As String, ByVal lOriginal As Boolean)
           ' This switch check sits outside the Try, so anything it throws reaches the caller
           ' rather than the log.
           Dim RenameViews As Boolean = IIf(ImpactforACT.Preferences.GetValue("RenameViewsSwitch").ToString.ToUpper = "TRUE", True, False)
           If Not RenameViews Then Exit Sub
           Try
               ' A missing "Connected Menus" command bar ends the rename before anything is
               ' changed.
               If HostApplication.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then Exit Sub
               If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "CONTACT" Then Common.Classes.ACTAPPFunctions.RenameCONTACTMenuAndView(ImpactforACT.Preferences.GetValue("ACT.Entity.Contact.Text"), HostApplication, lOriginal)
               ' The group rename is given the company label too, and the company rename is given
               ' the contact label.
               If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "GROUP" Then Common.Classes.ACTAPPFunctions.RenameGROUPMenuAndView(ImpactforACT.Preferences.GetValue("ACT.Entity.Group.Text"), ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text"), HostApplication, lOriginal)
               If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "COMPANY" Then Common.Classes.ACTAPPFunctions.RenameCOMPANYMenuAndView(ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text"), ImpactforACT.Preferences.GetValue("ACT.Entity.Contact.Text"), HostApplication, lOriginal)
               If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "OPPORTUNITY" Then Common.Classes.ACTAPPFunctions.RenameOPPORTUNITYMenuAndView(ImpactforACT.Preferences.GetValue("ACT.Entity.Opportunity.Text"), HostApplication, lOriginal)
               If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "TASK" Then Common.Classes.ACTAPPFunctions.RenameTASKMenuAndView(ImpactforACT.Preferences.GetValue("ACT.Entity.Task.Text"), HostApplication, lOriginal)

               ' Each group is renamed only if its key exists. lOriginal chooses the fixed default
               ' text; otherwise the preference label is used, with " List" added for list groups.
               ' A contact label "Client" gives "Clients"-free text "Client" and "Client List".
               If ImpactforACT.UltraExplorerBar IsNot Nothing Then
                   If ImpactforACT.UltraExplorerBar.Groups.Exists("Contacts") Then ImpactforACT.UltraExplorerBar.Groups.Item("Contacts").Text = IIf(lOriginal, "Contacts", ImpactforACT.Preferences.GetValue("ACT.Entity.Contact.Text"))
                   If ImpactforACT.UltraExplorerBar.Groups.Exists("ContactList") Then ImpactforACT.UltraExplorerBar.Groups.Item("ContactList").Text = IIf(lOriginal, "Contact List", ImpactforACT.Preferences.GetValue("ACT.Entity.Contact.Text") & " List")

                   If ImpactforACT.UltraExplorerBar.Groups.Exists("Companies") Then ImpactforACT.UltraExplorerBar.Groups.Item("Companies").Text = IIf(lOriginal, "Companies", ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text"))
                   If ImpactforACT.UltraExplorerBar.Groups.Exists("CompaniesList") Then ImpactforACT.UltraExplorerBar.Groups.Item("CompaniesList").Text = IIf(lOriginal, "Company List", ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text") & " List")

                   If ImpactforACT.UltraExplorerBar.Groups.Exists("Groups") Then ImpactforACT.UltraExplorerBar.Groups.Item("Groups").Text = IIf(lOriginal, "Groups", ImpactforACT.Preferences.GetValue("ACT.Entity.Group.Text"))
                   If ImpactforACT.UltraExplorerBar.Groups.Exists("GroupsList") Then ImpactforACT.UltraExplorerBar.Groups.Item("GroupsList").Text = IIf(lOriginal, "Group List", ImpactforACT.Preferences.GetValue("ACT.Entity.Group.Text") & " List")

                   If ImpactforACT.UltraExplorerBar.Groups.Exists("Opportunities") Then ImpactforACT.UltraExplorerBar.Groups.Item("Opportunities").Text = IIf(lOriginal, "Opportunities", ImpactforACT.Preferences.GetValue("ACT.Entity.Opportunity.Text"))
                   If ImpactforACT.UltraExplorerBar.Groups.Exists("OpportunitiesList") Then ImpactforACT.UltraExplorerBar.Groups.Item("OpportunitiesList").Text = IIf(lOriginal, "Opportunity List", ImpactforACT.Preferences.GetValue("ACT.Entity.Opportunity.Text") & " List")

                   If ImpactforACT.UltraExplorerBar.Groups.Exists("TaskList") Then ImpactforACT.UltraExplorerBar.Groups.Item("TaskList").Text = IIf(lOriginal, "Task List", ImpactforACT.Preferences.GetValue("ACT.Entity.Task.Text") & " List")
               End If

               ' Tabs are renamed whatever sEntityName is. The groups tab joins two labels, so
               ' "Team" and "Account" give "Team/Account".
               Common.Classes.ACTAPPFunctions.RenameTABS("opportunityTab", "Opportunities", ImpactforACT.Preferences.GetValue("ACT.Entity.Opportunity.Text"), HostApplication, lOriginal)
               Common.Classes.ACTAPPFunctions.RenameTABS("activitiesTab", "Activities", ImpactforACT.Preferences.GetValue("ACT.Entity.Task.Text"), HostApplication, lOriginal)
               Common.Classes.ACTAPPFunctions.RenameTABS("groupsTab", "Groups/Companies", ImpactforACT.Preferences.GetValue("ACT.Entity.Group.Text") & "/" & ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text"), HostApplication, lOriginal)

           Catch ex As Exception
               LogError.Write(ex, "RenameMenus")
           End Try
       End Sub
	''' <summary>
	''' Chooses an action by the clicked item's text. UiBtnPhone_MouseClick only builds the "Record
	''' History..." and "Send Text Message..." items, each tagged with the field's data member.
	''' </summary>
	Private Sub OnMenuItemClickPhone(ByVal sender As Object, ByVal e As EventArgs)
		Try
			Dim oMenuItem As Common.Classes.ACTMenusStyles.IconMenuItem = DirectCast(sender, Common.Classes.ACTMenusStyles.IconMenuItem)
			Select Case DirectCast(oMenuItem, MenuItem).Text
				Case "Dial Phone...", "Record History..."
					Dim PhoneNumber As String = oMenuItem.Tag
					' The dial form opens modeless and receives only the host objects and
					' preferences.
					Dim frm As New frmPhoneDial(HostApplication, HostFramework, Preferences)
					frm.Show()
				Case "Send Text Message..."
					Dim sFieldDataMember As String = oMenuItem.Tag
					' The field's value is read from the current contact and handed to the modal
					' text-message form with that contact. A descriptor that is not found makes
					' oField Nothing, and the resulting exception is logged.
					Dim oField As Act.Framework.Contacts.ContactFieldDescriptor = Common.Classes.Contacts.GetContactFieldDescriptorByDataMember(HostFramework, sFieldDataMember)
					Dim frm As New frmPhoneTextMessage(HostApplication, HostFramework, Preferences, oField.GetValue(HostApplication.ApplicationState.CurrentContact), HostApplication.ApplicationState.CurrentContact)
					frm.ShowDialog()
			End Select
		Catch ex As Exception
			LogError.Write(ex, "OnMenuItemClick")
		End Try
	End Sub
	''' <summary>
	''' An item tagged "EDIT" opens the template editor. Any other tag is a template file path,
	''' which is merged for the current contact into the temp folder as HTML. The message body is
	''' then read from that file and sent through Outlook.
	''' </summary>
	Private Sub OnMenuItemClickEmail(ByVal sender As Object, ByVal e As EventArgs)
		Try
			Dim oMenuItem As Common.Classes.ACTMenusStyles.IconMenuItem = DirectCast(sender, Common.Classes.ACTMenusStyles.IconMenuItem)
			Select Case oMenuItem.Tag
				Case "EDIT"
					Dim oBrowseEmail As New frmEmailTemplates(HostApplication, HostFramework)
					oBrowseEmail.ShowDialog()
				Case Else
					Dim templateName As String = DirectCast(oMenuItem, MenuItem).Tag.ToString
					Dim CurrentDocuments As New Common.DocEngine.MergeDocuments(HostFramework, HostApplication.ApplicationState.CurrentContact)

					Dim sBodySignature As String = String.Empty
					Dim blnHasAttachments As Boolean = False
					Dim blnAddGallanexSignoff As Boolean = False
                       Dim blnSendAsSignle As Boolean = True
					' The file name's base name becomes the output name:
					' "C:\Templates\Welcome.tpl" gives "Welcome.tpl" and then "Welcome". A path
					' with no backslash is used whole; a name with no dot makes Substring throw,
					' and the outer catch logs it.
					Dim FileFullNamePath As String = templateName.Substring(templateName.LastIndexOf("\") + 1)
					Dim TemplateFormatSuffix As String = ".HTM"
					FileFullNamePath = FileFullNamePath.Substring(0, FileFullNamePath.LastIndexOf("."))

					Try
						Dim strTempHtmPathName As String = CurrentDocuments.GetMessageBodyFromHTML(CurrentDocuments.MergeTemplate(templateName, Path.GetTempPath, FileFullNamePath, TemplateFormatSuffix))

						Common.DocEngine.Email.SendEmailviaOutLook(HostApplication.ApplicationState.CurrentContact, strTempHtmPathName, CurrentDocuments.EmailSubjectLine, True, False, False, Nothing, True)
					Finally
						CurrentDocuments.ProgressBarClose()
						CurrentDocuments.Dispose(True)
					End Try
			End Select
		Catch ex As Exception
			LogError.Write(ex, "OnMenuItemClick")
		End Try
	End Sub
	''' <summary>
	''' Builds and shows the template menu for an email button on any press except the right button.
	''' Templates come from the shared dataset, sorted by title, followed by a separator and "Edit
	''' Templates...".
	''' </summary>
	Private Sub UiBtnEmail_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Try
			If e.Button = Windows.Forms.MouseButtons.Right Then
				Return
			End If
			Dim menuComboEmail As New ContextMenu
			Dim menuEdit As Object
			Dim strDefaultWordDocument As String

			' The templates XML is read only when the table is missing, so later clicks reuse the
			' dataset already loaded.
			If ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates") Is Nothing Then ImpactforACT.oDSEmailTemplates.ReadXml(Common.DocEngine.PreferencesDataSet.GetXMLTemplatesName("EMAILS"))
			Dim PicklistTable As DataTable = ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates")
			' An empty filter selects every row, sorted by title ascending.
			Dim drSelect As DataRow() = ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Select("", "EmailTemplateTitle")
			For Each oRow In drSelect
				Dim ItemTemplateName As Object = New Common.Classes.ACTMenusStyles.IconMenuItem(oRow("EmailTemplateTitle"), Nothing, AddressOf OnMenuItemClickEmail, Shortcut.None)
				ItemTemplateName.Tag = oRow("EmailTemplateLocation")
				' Field receives the button's Tag, which is the field name, set late-bound on the
				' menu item.
				ItemTemplateName.Field = sender.tag

				Dim SendAsSingle As Boolean = True
				strDefaultWordDocument = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
				' With the host's own word processor, TPL and HTM templates are listed and other
				' types are hidden. With any other word processor, TPL is hidden and every other
				' type is listed. For example, "ACT" with "htm" gives SendAsSingle False, so the
				' item is shown.
				If strDefaultWordDocument = "ACT! Word Processor" Or strDefaultWordDocument = "ACT" Then
					If oRow("EmailTemplateType").ToString.ToUpper = "TPL" Or oRow("EmailTemplateType").ToString.ToUpper = "HTM" Then
						SendAsSingle = False
					Else
						SendAsSingle = True
					End If
				ElseIf oRow("EmailTemplateType").ToString.ToUpper = "TPL" Then
					SendAsSingle = True
				Else
					SendAsSingle = False
				End If
				If SendAsSingle = False Then menuComboEmail.MenuItems.Add(ItemTemplateName)
			Next
			Dim itemSep As Object = New Common.Classes.ACTMenusStyles.SeperatorMenuItem("-")
			menuComboEmail.MenuItems.Add(itemSep)

			menuEdit = New Common.Classes.ACTMenusStyles.IconMenuItem("Edit Templates...", Nothing, AddressOf OnMenuItemClickEmail, Shortcut.None)
			menuEdit.Tag = "EDIT"
			menuComboEmail.MenuItems.Add(menuEdit)

			' The menu opens at the mouse point in the button's own coordinates.
			menuComboEmail.Show(DirectCast(sender, System.Windows.Forms.Control), New System.Drawing.Point(e.X, e.Y))
		Catch ex As Exception
			LogError.Write(ex, "UiBtnEmail_MouseClick")
		End Try
	End Sub
	''' <summary>
	''' Builds a two-item menu for a phone button, ignoring the right button. Both items carry the
	''' button's Tag, the field name, so OnMenuItemClickPhone can find the field.
	''' </summary>
	Private Sub UiBtnPhone_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Try
			If e.Button = Windows.Forms.MouseButtons.Right Then
				Return
			End If
			Dim menuComboPhone As New ContextMenu

			Dim itemHistory As Object = New Common.Classes.ACTMenusStyles.IconMenuItem("Record History...", Nothing, AddressOf OnMenuItemClickPhone, Shortcut.None)
			itemHistory.Tag = sender.tag
			menuComboPhone.MenuItems.Add(itemHistory)

			Dim itemSendText As Object = New Common.Classes.ACTMenusStyles.IconMenuItem("Send Text Message...", Nothing, AddressOf OnMenuItemClickPhone, Shortcut.None)
			itemSendText.Tag = sender.tag
			menuComboPhone.MenuItems.Add(itemSendText)

			menuComboPhone.Show(DirectCast(sender, System.Windows.Forms.Control), New System.Drawing.Point(e.X, e.Y))
		Catch ex As Exception
			LogError.Write(ex, "UiBtnEmail_MouseClick")
		End Try
	End Sub
End Class
