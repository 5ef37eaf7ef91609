' Adds phone and email buttons beside the host's contact detail fields and removes them again, and
' renames entity labels across menus, explorer-bar groups and tabs. NuPicklistControlsPopulate
' walks a form's control tree and stores picklist and checkbox controls in shared lists on
' ImpactforACT. NuPicklistControlsAddHandler then visits the stored picklists and, for telephone
' and email fields, puts a 24-pixel button over the field's right edge and narrows the field to
' make room. Each button's MouseDown opens a context menu whose items go to OnMenuItemClickPhone
' or OnMenuItemClickEmail, which open history, text-message or template forms, or merge a template
' and send it as email for the current contact. RemoveHandlerForDetailsView gives back the widths
' and removes the buttons. Switches read through the shared Preferences object turn each feature
' on or off and supply the entity labels.
Imports Act.Framework
Imports Infragistics.Win.UltraWinExplorerBar
Imports System.Windows.Forms
Imports Act.UI

Public Class ContactUIManager

    Private HostApplication As Act.UI.ActApplication  ' Holds a reference to the ACT! Application object
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Source of every switch ("PhoneButtonSwitch", "EmailButtonSwitch", "RenameViewsSwitch") and
    ''' of the "ACT.Entity.*.Text" labels used below; each switch counts as on only when its value,
    ''' upper-cased, equals "TRUE", so "true" and "True" also turn it on.
    ''' </summary>
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact

    ''' <summary>
    ''' Stores the host objects and preferences that the menu click handlers use later, because
    ''' those handlers receive only the sender and event arguments.
    ''' </summary>
    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
    End Sub

    ''' <summary>
    ''' Walks ctrlParent's control tree depth first and gathers every picklist control and contact
    ''' checkbox into shared ArrayLists on ImpactforACT. A matched control is not searched further;
    ''' only unmatched controls that have children are walked. It must run before
    ''' NuPicklistControlsAddHandler, which reads the picklist list.
    ''' </summary>
    Friend Sub NuPicklistControlsPopulate(ByVal ctrlParent As Control)
        Try

            ' The lists are created on first use only, so controls gathered from earlier forms
            ' stay in them across calls.
            If ImpactforACT.aNuPicklistControlRenameViews Is Nothing Then ImpactforACT.aNuPicklistControlRenameViews = New ArrayList
            If ImpactforACT.aContactCheckBoxRenameViews Is Nothing Then ImpactforACT.aContactCheckBoxRenameViews = New ArrayList

            Dim ctrl As Control
            For Each ctrl In ctrlParent.Controls
                ' Matching is done on ToString, which for a Control begins with the type's full
                ' name. The picklist needs an exact match, while the checkbox uses a contains test
                ' that still matches if ToString adds extra text after the type name.
                If ctrl.ToString = "Act.UI.PickList.NuPicklistControl" Then
                    ' The IndexOf check keeps a control from being added twice when the same form
                    ' is walked again.
                    If ImpactforACT.aNuPicklistControlRenameViews.IndexOf(ctrl) = -1 Then
                        ImpactforACT.aNuPicklistControlRenameViews.Add(ctrl)
                    End If
                ElseIf ctrl.ToString.IndexOf("Act.Framework.ComponentModel.ContactCheckBox") <> -1 Then
                    If ImpactforACT.aContactCheckBoxRenameViews.IndexOf(ctrl) = -1 Then
                        ImpactforACT.aContactCheckBoxRenameViews.Add(ctrl)
                    End If
                Else
                    If ctrl.HasChildren Then
                        NuPicklistControlsPopulate(ctrl)
                    End If
                End If
            Next

        Catch ex As Exception
            ' Any failure ends the whole walk; the controls gathered so far stay in the lists.
            Gallanex.Common.Utilities.LogError.Write(ex, "NuPicklistControlsPopulate")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the button setup for each picklist gathered by NuPicklistControlsPopulate, passing each
    ''' picklist both as the container to search and as the anchor for button placement.
    ''' </summary>
    Friend Sub NuPicklistControlsAddHandler(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework)
        Try
            ' Items are typed as Object, so FieldName is resolved late-bound at run time. If the
            ' list was never created, or an item has no FieldName, the outer catch logs the error
            ' and the rest of the list is skipped.
            For Each ctrlNuPickList As Object In ImpactforACT.aNuPicklistControlRenameViews
                NuPicklistControlAddHandler(HostApplication, HostFramework, ctrlNuPickList, ctrlNuPickList.FieldName, ctrlNuPickList)
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "NuPicklistControlsAddHandler")
        End Try
    End Sub

    ''' <summary>
    ''' Searches ctrlNuPickList's subtree for text boxes. For each one whose field descriptor is a
    ''' telephone or email type, it adds one action button to the picklist's parent and shrinks the
    ''' text box and its ancestors by the button's width. FieldName and ParentNuPickList stay those
    ''' of the top-level picklist through the recursion, so nested text boxes still place the button
    ''' against the picklist itself.
    ''' </summary>
    Friend Sub NuPicklistControlAddHandler(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal ctrlNuPickList As Control, ByVal FieldName As String, ByVal ParentNuPickList As Control)
        Try

            Dim lPhones As Boolean = IIf(Preferences.GetValue("PhoneButtonSwitch").ToString.ToUpper = "TRUE", True, False)
            Dim lEmail As Boolean = IIf(Preferences.GetValue("EmailButtonSwitch").ToString.ToUpper = "TRUE", True, False)

            ' With both switches off, nothing is searched and no button is created.
            If lPhones = False And lEmail = False Then Exit Sub

            Dim ctrl As Control
            For Each ctrl In ctrlNuPickList.Controls

                If TypeOf ctrl Is System.Windows.Forms.TextBox Then

                    Try

                        Dim contactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
                        ' With an empty FieldName the descriptor stays Nothing and the text box is
                        ' skipped.
                        If FieldName <> String.Empty Then contactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDataMember(HostFramework, FieldName)
                        If Not contactFieldDescriptor Is Nothing Then

                            Dim lContactEmailControlY As Integer = ParentNuPickList.Location.Y
                            Dim lContactEmailControlx As Integer = ParentNuPickList.Location.X
                            Dim lContactEmailControlW As Integer = ParentNuPickList.Width
                            Dim lContactEmailControlH As Integer = ParentNuPickList.Height

                            ' Only Telephone and Email field types get a button; every other type
                            ' falls through the Select with no change.
                            Select Case contactFieldDescriptor.ACTFieldType


                                Case Act.Framework.Database.FieldDataType.Telephone

                                    ' The button name includes the field name, and a lookup by
                                    ' that name in the parent blocks a second button when setup
                                    ' runs again for the same field.
                                    If (Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName("UiBtnGallanexPhone" & FieldName, ParentNuPickList.Parent) Is Nothing) Then

                                        If lPhones = True Then
                                            '
                                            ' If a phone number and phone buttons button exists then place them in
                                            '
                                            Dim UiBtnPhone As New System.Windows.Forms.Button

                                            UiBtnPhone.BackColor = System.Drawing.SystemColors.Control
                                            UiBtnPhone.Name = "UiBtnGallanexPhone" & FieldName
                                            UiBtnPhone.Tag = FieldName
                                            UiBtnPhone.Font = New Drawing.Font("Verdana", 7)
                                            UiBtnPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
                                            UiBtnPhone.Size = New System.Drawing.Size(24, 22)
                                            UiBtnPhone.TabIndex = 1
                                            UiBtnPhone.TabStop = False

                                            UiBtnPhone.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("ButtonPhone.bmp")
                                            ' Aligns the button's bottom-right corner with the
                                            ' picklist's bottom-right corner, 2 pixels further
                                            ' right. For example, a picklist at X=100, Y=50 with
                                            ' width 200 and height 22 gives X = 100+200-24+2 = 278
                                            ' and Y = 50+22-22 = 50.
                                            UiBtnPhone.Location = New System.Drawing.Point((lContactEmailControlx + lContactEmailControlW) - (UiBtnPhone.Size.Width) + 2, (lContactEmailControlY + lContactEmailControlH) - (UiBtnPhone.Size.Height) + 0)

                                            ' MouseDown is used rather than Click, so the handler
                                            ' gets the button and the pointer position it needs to
                                            ' show the menu.
                                            AddHandler UiBtnPhone.MouseDown, AddressOf Me.UiBtnPhone_MouseClick

                                            ' The button goes into the picklist's parent rather
                                            ' than the picklist, which is why the lookup above and
                                            ' the removal code search ParentNuPickList.Parent.
                                            ParentNuPickList.Parent.Controls.Add(UiBtnPhone)

                                            Dim ctrlUiBtnPhone As Button = Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName(UiBtnPhone.Name, ParentNuPickList.Parent)
                                            ' The button is looked up again by name and brought to
                                            ' the front so it draws above the picklist it
                                            ' overlaps.
                                            ctrlUiBtnPhone.BringToFront()

                                            ' The text box and its next four ancestors each lose
                                            ' the button's 24 pixels so the field ends where the
                                            ' button begins. This needs at least four ancestors;
                                            ' with fewer, the exception is logged by the inner
                                            ' catch after the button has already been added.
                                            ' RemoveHandlerForPickList adds the same 24 pixels
                                            ' back.
                                            ctrl.Width -= 24
                                            ctrl.Parent.Width -= 24
                                            ctrl.Parent.Parent.Width -= 24
                                            ctrl.Parent.Parent.Parent.Width -= 24
                                            ctrl.Parent.Parent.Parent.Parent.Width -= 24

                                        End If

                                    End If

                                ' Same steps as the telephone case, with an email image and the
                                ' email click handler.
                                Case Act.Framework.Database.FieldDataType.Email

                                    If (Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName("UiBtnGallanexEmail" & FieldName, ParentNuPickList.Parent) Is Nothing) Then

                                        If lEmail = True Then
                                            '
                                            '  Email
                                            Dim UiBtnEmail As New System.Windows.Forms.Button

                                            UiBtnEmail.BackColor = System.Drawing.SystemColors.Control
                                            UiBtnEmail.Name = "UiBtnGallanexEmail" & FieldName
                                            UiBtnEmail.Tag = FieldName
                                            UiBtnEmail.Font = New Drawing.Font("Verdana", 7)
                                            UiBtnEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
                                            UiBtnEmail.Size = New System.Drawing.Size(24, 22)
                                            UiBtnEmail.TabIndex = 1
                                            UiBtnEmail.TabStop = False

                                            UiBtnEmail.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("ButtonEmails.bmp")
                                            ' Same placement rule as the phone button; a field
                                            ' holds only one of the two because a descriptor has a
                                            ' single field type.
                                            UiBtnEmail.Location = New System.Drawing.Point((lContactEmailControlx + lContactEmailControlW) - (UiBtnEmail.Size.Width) + 2, (lContactEmailControlY + lContactEmailControlH) - (UiBtnEmail.Size.Height) + 0)

                                            AddHandler UiBtnEmail.MouseDown, AddressOf Me.UiBtnEmail_MouseClick

                                            ParentNuPickList.Parent.Controls.Add(UiBtnEmail)

                                            Dim CtrlUiBtnEmail As Button = Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName(UiBtnEmail.Name, ParentNuPickList.Parent)
                                            CtrlUiBtnEmail.BringToFront()

                                            ' Adjust all the Text boxes to accomodate any buttons

                                            ctrl.Width -= 24
                                            ctrl.Parent.Width -= 24
                                            ctrl.Parent.Parent.Width -= 24
                                            ctrl.Parent.Parent.Parent.Width -= 24
                                            ctrl.Parent.Parent.Parent.Parent.Width -= 24

                                        End If

                                    End If

                            End Select

                        End If
                    Catch ex As Exception
                        ' This catch covers one text box, so a failure there does not stop the
                        ' loop from reaching the remaining child controls.
                        Gallanex.Common.Utilities.LogError.Write(ex, "NuPicklistControlAddHandler")
                    End Try
                Else
                    If ctrl.HasChildren Then
                        ' Goes deeper into containers that are not text boxes, keeping the
                        ' original field name and anchor.
                        NuPicklistControlAddHandler(HostApplication, HostFramework, ctrl, FieldName, ParentNuPickList)
                    End If
                End If

            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "NuPicklistControlAddHandler")
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the button setup under ctrlParent, recursively. For each picklist it gives the 24
    ''' pixels back to the field's text box and ancestors, and it removes every control whose name
    ''' begins with one of the two button prefixes. Buttons are gathered during the loop and removed
    ''' only afterwards, because removing them inside the For Each would change the collection being
    ''' walked.
    ''' </summary>
    Friend Sub RemoveHandlerForDetailsView(ByVal ctrlParent As Control)

        Try

            Dim aButtons As New ArrayList

            Dim ctrl As Control
            For Each ctrl In ctrlParent.Controls

                If ctrl.ToString = "Act.UI.PickList.NuPicklistControl" Then

                    ' Runs while the buttons are still present, since they are removed only after
                    ' this loop ends; the width restore depends on finding them.
                    RemoveHandlerForPickList(ctrl, CObj(ctrl).FieldName, ctrl)

                End If

                ' The length check keeps Substring(0, 18) from throwing on names shorter than 18
                ' characters.
                If ctrl.Name.Length > 17 Then
                    ' Both prefixes are exactly 18 characters, matching the names built in
                    ' NuPicklistControlAddHandler.
                    If ctrl.Name.Substring(0, 18) = "UiBtnGallanexPhone" Or ctrl.Name.Substring(0, 18) = "UiBtnGallanexEmail" Then
                        aButtons.Add(ctrl)
                    End If
                End If

                ' Recursion happens for every control with children, including picklists, so
                ' buttons nested at any depth are found.
                If ctrl.HasChildren Then
                    RemoveHandlerForDetailsView(ctrl)
                End If
            Next

            ' Each button is removed from the parent that was walked, which is the same parent
            ' NuPicklistControlAddHandler added it to.
            For Each oCtrl In aButtons

                ctrlParent.Controls.Remove(oCtrl)

            Next

        Catch theException As Exception
            Gallanex.Common.Utilities.LogError.Write(theException, "RemoveHandlerForDetailsView")
        End Try

    End Sub

    ''' <summary>
    ''' Searches the picklist subtree for text boxes and, where a button exists for FieldName beside
    ''' the picklist, widens each text box and its four ancestors by 24 pixels, reversing
    ''' NuPicklistControlAddHandler.
    ''' </summary>
    Private Sub RemoveHandlerForPickList(ByVal ctrlPickList As Control, ByVal FieldName As String, ByVal ParentNuPickList As Control)
        Try

            Dim ctrl As Control
            For Each ctrl In ctrlPickList.Controls

                If TypeOf ctrl Is System.Windows.Forms.TextBox Then
                    ' The field's button is removed by the caller, so the field and its four
                    ' ancestors get back the 24 pixels NuPicklistControlAddHandler took from them.
                    If Not Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName("UiBtnGallanexPhone" & FieldName, ParentNuPickList.Parent) Is Nothing Or Not Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName("UiBtnGallanexEmail" & FieldName, ParentNuPickList.Parent) Is Nothing Then
                        ctrl.Width += 24
                        ctrl.Parent.Width += 24
                        ctrl.Parent.Parent.Width += 24
                        ctrl.Parent.Parent.Parent.Width += 24
                        ctrl.Parent.Parent.Parent.Parent.Width += 24
                    End If
                End If

                If ctrlPickList.HasChildren Then
                    ' Every child is visited in turn with the same field name and anchor, so text
                    ' boxes at any depth are reached.
                    RemoveHandlerForPickList(ctrl, FieldName, ParentNuPickList)
                End If

            Next

        Catch theException As Exception
            Gallanex.Common.Utilities.LogError.Write(theException, "RemoveHandlerForPickList")
        End Try

    End Sub

    ''' <summary>
    ''' Sets a command-bar label's text and image. An empty sLabelText is first replaced by a
    ''' caption built from the current view name and the renamed entity label; for example, with
    ''' "ACT.Entity.Contact.Text" set to "Client", the contact detail view gives "Client Details".
    ''' The text is then proper-cased before it is shown.
    ''' </summary>
    Private Sub ViewBarLabel_TextChanged(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal sLabelText As String, ByVal bImage As Bitmap)
        If sLabelText = String.Empty Then
            Select Case HostApplication.CurrentViewName

                Case "Act.UI.IContactDetailView"
                    sLabelText = Preferences.GetValue("ACT.Entity.Contact.Text") & " Details"

                Case "Act.UI.IContactListView"
                    sLabelText = Preferences.GetValue("ACT.Entity.Contact.Text") & " List"

                Case "Act.UI.IGroupDetailView"
                    sLabelText = Preferences.GetValue("ACT.Entity.Group.Text") & " Details"

                Case "Act.UI.IGroupListView"
                    sLabelText = Preferences.GetValue("ACT.Entity.Group.Text") & " List"

                Case "Act.UI.ICompanyDetailView"
                    sLabelText = Preferences.GetValue("ACT.Entity.Company.Text") & " Details"

                Case "Act.UI.ICompanyListView"
                    sLabelText = Preferences.GetValue("ACT.Entity.Company.Text") & " List"

                Case "Act.UI.ITaskView"
                    sLabelText = Preferences.GetValue("ACT.Entity.Task.Text") & " List"

                Case "Act.UI.IOpportunityView"
                    sLabelText = Preferences.GetValue("ACT.Entity.Opportunity.Text") & " List"

                Case Else
                    sLabelText = Gallanex.Common.Utilities.Strings.ProperCase(sLabelText) & " List"

            End Select
        End If

        If sLabelText <> String.Empty Then

            ' sender is used late-bound here but cast to CommandBarLabel below; there is no Try in
            ' this method, so a sender of any other type raises the exception to the caller.
            sender.text = Gallanex.Common.Utilities.Strings.ProperCase(sLabelText)

            If Not bImage Is Nothing Then

                ' The given image is redrawn, scaled, into a new 24 by 24 bitmap, so any source
                ' size ends up at the label's icon size.
                Dim d_bmp As New Bitmap(24, 24)
                Dim d_gfx As Graphics = Graphics.FromImage(d_bmp)

                With d_gfx
                    .DrawImage(bImage, 0, 0, d_bmp.Width + 1, d_bmp.Height + 1)
                End With
                ' The Graphics object is disposed once drawing is done; the bitmap itself stays
                ' with the label.
                d_gfx.Dispose()

                CType(sender, Act.UI.Core.CommandBarLabel).Image = d_bmp

            End If

        End If

    End Sub

    ''' <summary>
    ''' Renames entity captions across the host's menus, explorer-bar groups and record tabs.
    ''' sEntityName, compared case-insensitively, picks one entity or "ALL". lOriginal True restores
    ''' the built-in captions and False applies the labels from preferences. The tab renames run
    ''' whatever sEntityName is.
    ''' </summary>
    Friend Sub ChangeMenuText(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal UltraExplorerBar As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar, ByVal sEntityName As String, ByVal lOriginal As Boolean)

        ' With the rename switch off, no caption is touched, whether it is being renamed or
        ' restored.
        If Preferences.GetValue("RenameViewsSwitch").ToString.ToUpper <> "TRUE" Then
            Exit Sub
        End If

        Try

            ' If the "Connected Menus" command bar does not exist, the method stops before any
            ' menu, group or tab is changed.
            If HostApplication.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing = True Then Exit Sub

            '
            ' Change the Text of the Groups
            '
            If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "CONTACT" Then
                Gallanex.Common.Classes.ACTAPPFunctions.RenameCONTACTMenuAndView(Preferences.GetValue("ACT.Entity.Contact.Text"), HostApplication, lOriginal)
            End If
            If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "GROUP" Then
                Gallanex.Common.Classes.ACTAPPFunctions.RenameGROUPMenuAndView(Preferences.GetValue("ACT.Entity.Group.Text"), Preferences.GetValue("ACT.Entity.Group.Text"), HostApplication, lOriginal)
            End If
            If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "COMPANY" Then
                Gallanex.Common.Classes.ACTAPPFunctions.RenameCOMPANYMenuAndView(Preferences.GetValue("ACT.Entity.Company.Text"), Preferences.GetValue("ACT.Entity.Contact.Text"), HostApplication, lOriginal)
            End If
            If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "OPPORTUNITY" Then
                Gallanex.Common.Classes.ACTAPPFunctions.RenameOPPORTUNITYMenuAndView(Preferences.GetValue("ACT.Entity.Opportunity.Text"), HostApplication, lOriginal)
            End If
            If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "TASK" Then
                Gallanex.Common.Classes.ACTAPPFunctions.RenameTASKMenuAndView(Preferences.GetValue("ACT.Entity.Task.Text"), HostApplication, lOriginal)
            End If

            If UltraExplorerBar Is Nothing = False Then
                ' Each group is changed only if a group with that key exists, so a bar without
                ' some of these keys is handled. IIf evaluates both branches, so the preference
                ' lookup runs even when restoring.
                If UltraExplorerBar.Groups.Exists("Contacts") Then UltraExplorerBar.Groups("Contacts").Text = IIf(lOriginal, "Contacts", Preferences.GetValue("ACT.Entity.Contact.Text"))
                If UltraExplorerBar.Groups.Exists("ContactList") Then UltraExplorerBar.Groups("ContactList").Text = IIf(lOriginal, "Contact List", Preferences.GetValue("ACT.Entity.Contact.Text") & " List")
                If UltraExplorerBar.Groups.Exists("Companies") Then UltraExplorerBar.Groups("Companies").Text = IIf(lOriginal, "Companies", Preferences.GetValue("ACT.Entity.Company.Text"))
                If UltraExplorerBar.Groups.Exists("CompaniesList") Then UltraExplorerBar.Groups("CompaniesList").Text = IIf(lOriginal, "Company List", Preferences.GetValue("ACT.Entity.Company.Text") & " List")
                If UltraExplorerBar.Groups.Exists("Groups") Then UltraExplorerBar.Groups("Groups").Text = IIf(lOriginal, "Groups", Preferences.GetValue("ACT.Entity.Group.Text"))
                If UltraExplorerBar.Groups.Exists("GroupsList") Then UltraExplorerBar.Groups("GroupsList").Text = IIf(lOriginal, "Group List", Preferences.GetValue("ACT.Entity.Group.Text") & " List")
                If UltraExplorerBar.Groups.Exists("Opportunities") Then UltraExplorerBar.Groups("Opportunities").Text = IIf(lOriginal, "Opportunities", Preferences.GetValue("ACT.Entity.Opportunity.Text"))
                If UltraExplorerBar.Groups.Exists("OpportunitiesList") Then UltraExplorerBar.Groups("OpportunitiesList").Text = IIf(lOriginal, "Opportunity List", Preferences.GetValue("ACT.Entity.Opportunity.Text") & " List")
                If UltraExplorerBar.Groups.Exists("TaskList") Then UltraExplorerBar.Groups("TaskList").Text = IIf(lOriginal, "Task List", Preferences.GetValue("ACT.Entity.Task.Text") & " List")
            End If

            ' The shared helper receives each tab's key, its built-in caption and the renamed
            ' caption; the groups tab joins the group and company labels with a slash.
            Gallanex.Common.Classes.ACTAPPFunctions.RenameTABS("opportunityTab", "Opportunities", Preferences.GetValue("ACT.Entity.Opportunity.Text"), HostApplication, lOriginal)
            Gallanex.Common.Classes.ACTAPPFunctions.RenameTABS("activitiesTab", "Activities", Preferences.GetValue("ACT.Entity.Task.Text"), HostApplication, lOriginal)
            Gallanex.Common.Classes.ACTAPPFunctions.RenameTABS("groupsTab", "Groups/Companies", Preferences.GetValue("ACT.Entity.Group.Text") & "/" & Preferences.GetValue("ACT.Entity.Company.Text"), HostApplication, lOriginal)

        Catch e As Exception
            Gallanex.Common.Utilities.LogError.Write(e, "RenameMenus")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the phone button's menu items, chosen by item text. The record-history text opens a
    ''' modeless history form. The text-message item reads the field name from the item's Tag, gets
    ''' that field's value for the current contact, and passes it to a modal text-message form.
    ''' </summary>
    Private Sub OnMenuItemClickPhone(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim mnuMenuItem As Gallanex.Common.Classes.ACTMenusStyles.IconMenuItem = CType(sender, Gallanex.Common.Classes.ACTMenusStyles.IconMenuItem)

            Select Case mnuMenuItem.Text
                Case "Dial Phone...", "Record History..."
                    Dim oTag As String = CType(mnuMenuItem, Menu).Tag
                    Dim frmPhone As New frmRecordHistoryExtended(HostApplication, HostFramework, Preferences, Nothing)
                    frmPhone.Show()

                Case "Send Text Message..."
                    Dim sFieldDescriptor As String = CType(mnuMenuItem, Menu).Tag
                    Dim contactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDataMember(HostFramework, sFieldDescriptor)
                    ' The value comes from the current contact, not from the on-screen text box,
                    ' so it reflects the stored record.
                    Dim sPlain As String = contactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact)
                    '
                    ' Send SMS
                    Dim frmPhone As New frmPhoneTextMessage(HostApplication, HostFramework, Preferences, sPlain, HostApplication.ApplicationState.CurrentContact)
                    ' ShowDialog blocks until the text-message form closes, while the history form
                    ' above is shown modeless.
                    frmPhone.ShowDialog()
            End Select


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OnMenuItemClick")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the email button's menu items. Tag "EDIT" opens the template editor; any other Tag
    ''' is a template file path set in UiBtnEmail_MouseClick, which is merged for the current
    ''' contact, turned into a message body and subject, and sent.
    ''' </summary>
    Private Sub OnMenuItemClickEmail(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim mnuMenuItem As Gallanex.Common.Classes.ACTMenusStyles.IconMenuItem = CType(sender, Gallanex.Common.Classes.ACTMenusStyles.IconMenuItem)

            Dim oTag As Object = CType(mnuMenuItem, Menu).Tag
            Select Case oTag
                Case "EDIT"
                    Dim frmPhone As New frmEmailTemplates(HostApplication, HostFramework)
                    frmPhone.ShowDialog()
                Case Else

                    Dim sStyleSheet As String = CType(mnuMenuItem, Menu).Tag.ToString
                    Dim oMergeDocuments As New Gallanex.Common.DocEngine.MergeDocuments(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentContact)

                    Dim stemp As String = String.Empty

                    Dim lSilent As Boolean = False
                    Dim lActivity As Boolean = False
                    Dim lTempClean As Boolean = True

                    Try

                    ' Takes the file name without folder or extension; for example
                    ' "...\EmailTemplates\HTML - Email Template.htm" gives "HTML - Email
                    ' Template". A path with no "." makes Substring throw; the Finally still runs
                    ' and the outer catch logs the error.
                    Dim sFileName As String = sStyleSheet.Substring(sStyleSheet.LastIndexOf("\") + 1)
                    Dim sFileExtension As String = ".HTM"
                    sFileName = sFileName.Substring(0, sFileName.LastIndexOf("."))
                    Dim oPreferences As Object = New Gallanex.Common.DocEngine.PreferencesDataSet(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\\" & "Gallanex.Common.DocEngine\\")

                    ' The merged copy is written to the system temp folder under the template's
                    ' base name with a .HTM extension, and its path is returned for extracting the
                    ' body.
                    Dim sStyleSheetNew As String = oMergeDocuments.MergeTemplate(sStyleSheet, System.IO.Path.GetTempPath(), sFileName, sFileExtension, CType(oPreferences, Gallanex.Common.DocEngine.PreferencesDataSet))

                    Dim wbMain As String = oMergeDocuments.GetMessageBodyFromHTML(sStyleSheetNew, CType(oPreferences, Gallanex.Common.DocEngine.PreferencesDataSet))

                    Gallanex.Common.DocEngine.Email.SendEmailviaOutLook(HostApplication.ApplicationState.CurrentContact, wbMain, oMergeDocuments.EmailSubjectLine(CType(oPreferences, Gallanex.Common.DocEngine.PreferencesDataSet)), True, False, False, Nothing, True)

                    Finally
                        ' The progress bar is closed and the merger disposed once the send
                        ' returns or fails.
                        oMergeDocuments.ProgressBarClose()
                        ' Runs after the send finishes or fails, so the merger is always closed
                        ' before the outer catch sees an error.
                        oMergeDocuments.Dispose()
                    End Try

            End Select

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OnMenuItemClick")
        End Try
    End Sub

    ''' <summary>
    ''' Builds and shows a context menu of email templates for a non-right-button press;
    ''' right-button presses do nothing. The templates table on ImpactforACT is loaded once and
    ''' reused by later clicks.
    ''' </summary>
    Private Sub UiBtnEmail_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        '
        '  Email
        ' Show a ContextMenu
        '
        Try

            If e.Button = MouseButtons.Right Then
            Else

                Dim mnuContext As New ContextMenu

                ' Loads the table only the first time: from EmailTemplates.xml under the plugin
                ' folder if it exists, or otherwise builds a table with three default rows (HTM,
                ' RTF and DOC) pointing at files in that folder.
                If ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates") Is Nothing = True Then
                    Dim oPreferences As Object = New Gallanex.Common.DocEngine.PreferencesDataSet(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\" & "Gallanex.Common.DocEngine\")
                    Dim sFileTemplates As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\EmailTemplates\EmailTemplates.xml"
                    If IO.File.Exists(sFileTemplates) = True Then
                        ImpactforACT.oDSEmailTemplates.ReadXml(sFileTemplates)
                    Else
                        Dim dt As New System.Data.DataTable("EmailTemplates")
                        dt.Columns.Add("Guid")
                        dt.Columns.Add("EmailTemplateTitle")
                        dt.Columns.Add("EmailTemplateLocation")
                        dt.Columns.Add("EmailTemplateType")
                        ImpactforACT.oDSEmailTemplates.Tables.Add(dt)

                        Dim dr As System.Data.DataRow = ImpactforACT.oDSEmailTemplates.Tables(0).NewRow()
                        dr("Guid") = System.Guid.NewGuid()
                        dr("EmailTemplateTitle") = "HTML - Email Template.htm"
                        dr("EmailTemplateLocation") = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\EmailTemplates\HTML - Email Template.htm"
                        dr("EmailTemplateType") = "HTM"
                        ImpactforACT.oDSEmailTemplates.Tables(0).Rows.Add(dr)

                        dr = ImpactforACT.oDSEmailTemplates.Tables(0).NewRow()
                        dr("Guid") = System.Guid.NewGuid()
                        dr("EmailTemplateTitle") = "RTF - Email Template.rtf"
                        dr("EmailTemplateLocation") = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\EmailTemplates\RTF - Email Template.rtf"
                        dr("EmailTemplateType") = "RTF"
                        ImpactforACT.oDSEmailTemplates.Tables(0).Rows.Add(dr)

                        dr = ImpactforACT.oDSEmailTemplates.Tables(0).NewRow()
                        dr("Guid") = System.Guid.NewGuid()
                        dr("EmailTemplateTitle") = "WORD - Email Template.doc"
                        dr("EmailTemplateLocation") = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\EmailTemplates\WORD - Email Template.doc"
                        dr("EmailTemplateType") = "DOC"
                        ImpactforACT.oDSEmailTemplates.Tables(0).Rows.Add(dr)

                        ' AcceptChanges marks the default rows as unchanged, so they match rows
                        ' read from the file.
                        ImpactforACT.oDSEmailTemplates.AcceptChanges()
                    End If
                End If

                Dim dtTemplates As System.Data.DataTable = ImpactforACT.oDSEmailTemplates.Tables.Item("EmailTemplates")
                Dim drTemplates As System.Data.DataRow()
                ' An empty filter selects every row, sorted by template title, which sets the menu
                ' order.
                drTemplates = ImpactforACT.oDSEmailTemplates.Tables.Item("EmailTemplates").Select("", "EmailTemplateTitle")
                For Each drTemplate As DataRow In drTemplates
                    Dim mnuNew As Object = New Gallanex.Common.Classes.ACTMenusStyles.IconMenuItem(CStr(drTemplate("EmailTemplateTitle")), Nothing, New EventHandler(AddressOf OnMenuItemClickEmail), Shortcut.None)
                    ' The item's Tag carries the template path, which OnMenuItemClickEmail reads
                    ' as the file to merge; Field carries the field name from the button's Tag.
                    mnuNew.Tag = drTemplate("EmailTemplateLocation")
                    mnuNew.Field = sender.tag

                    Dim lShow As Boolean = True

                    Dim sDefaultWordProcesser As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

                    ' Items are added when lShow ends False. With the host's own word processor
                    ' ("ACT! Word Processor" or "ACT") that means TPL and HTM templates; with any
                    ' other word processor it means every type except TPL.
                    If sDefaultWordProcesser = "ACT! Word Processor" Or sDefaultWordProcesser = "ACT" Then
                        If drTemplate("EmailTemplateType").ToString.ToUpper = "TPL" Or drTemplate("EmailTemplateType").ToString.ToUpper = "HTM" Then
                            lShow = False
                        Else
                            lShow = True
                        End If
                    Else
                        If drTemplate("EmailTemplateType").ToString.ToUpper = "TPL" Then
                            lShow = True
                        Else
                            lShow = False
                        End If
                    End If

                    If lShow = False Then mnuContext.MenuItems.Add(mnuNew)

                Next

                '
                ' Seperator
                '
                Dim mnuSep6 As Object = New Gallanex.Common.Classes.ACTMenusStyles.SeperatorMenuItem("-")
                ' The separator and the "Edit Templates..." item always come last, so the editor
                ' can be reached even when no template passes the filter.
                mnuContext.MenuItems.Add(mnuSep6)

                Dim mnuEditStyleSheet As Object = New Gallanex.Common.Classes.ACTMenusStyles.IconMenuItem("Edit Templates...", Nothing, New EventHandler(AddressOf OnMenuItemClickEmail), Shortcut.None)
                mnuEditStyleSheet.Tag = "EDIT"
                mnuContext.MenuItems.Add(mnuEditStyleSheet)

                ' e.X and e.Y are relative to the button, so the menu opens at the pointer
                ' position over it.
                mnuContext.Show(CType(sender, System.Windows.Forms.Control), New Point(e.X, e.Y))

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnEmail_MouseClick")
        End Try
    End Sub

    ''' <summary>
    ''' Builds and shows the phone context menu for a non-right-button press; both items copy the
    ''' button's Tag, which is the field name, so OnMenuItemClickPhone can look up the number for
    ''' the text message.
    ''' </summary>
    Private Sub UiBtnPhone_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try

            If e.Button = MouseButtons.Right Then
            Else
                '
                ' Show a ContextMenu
                '
                Dim mnuContext As New ContextMenu

                Dim mnuProperties As Object = New Gallanex.Common.Classes.ACTMenusStyles.IconMenuItem("Record History...", Nothing, New EventHandler(AddressOf OnMenuItemClickPhone), Shortcut.None)
                mnuProperties.Tag = sender.tag
                mnuContext.MenuItems.Add(mnuProperties)

                Dim mnuSendSMS As Object = New Gallanex.Common.Classes.ACTMenusStyles.IconMenuItem("Send Text Message...", Nothing, New EventHandler(AddressOf OnMenuItemClickPhone), Shortcut.None)
                mnuSendSMS.Tag = sender.tag
                mnuContext.MenuItems.Add(mnuSendSMS)

                mnuContext.Show(CType(sender, System.Windows.Forms.Control), New Point(e.X, e.Y))

            End If

        Catch ex As Exception
            ' Errors here are logged under the email handler's label, so the phone handler's
            ' failures are filed under that name in the log.
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnEmail_MouseClick")
        End Try
    End Sub

End Class
