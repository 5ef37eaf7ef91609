' Adds phone and e-mail buttons beside phone and e-mail fields on contact detail screens, and
' renames entity labels in menus, explorer bar groups and toolbar tabs using names kept in
' preferences. NuPicklistControlsPopulate collects picklist controls into shared lists on
' ImpactforACT. NuPicklistControlsAddHandler then reads that list, so Populate must run first.
' Each added button opens a context menu whose items carry the field name or a template path in
' their Tag; the item handlers use it to dial, text, or merge a template and send it through
' Outlook. RemoveHandlerForDetailsView removes the buttons and restores the widths they took.
#Region "Imports"
Imports Gallanex.Common.Classes.Contacts
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.Metadata
Imports Act.Framework.MutableEntities
Imports Act.UI.Core
Imports Act.Framework.Database
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX
Imports Act.UI.VisualDesigner
Imports Act.Framework.Connections
Imports System.Windows.Forms
Imports System.IO
Imports Act.UI.PickList
Imports Gallanex.Common.Classes.ACTMenusStyles
Imports Gallanex.Common.Classes.ACTAPPFunctions
#End Region

Public Class ContactUIManager

#Region "Private Variables"
    ''' <summary>
    ''' Host objects and preferences kept for the phone and e-mail forms that the menu handlers
    ''' open; the Tag lookups also go through HostFramework.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
#End Region ' Private Variables

#Region "Constructor"
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
    End Sub
#End Region ' Constructor

#Region "Phone Email Buttons for NuPicklistControl"
    ''' <summary>
    ''' Walks the control tree under ctrlParent and records each picklist and contact checkbox in
    ''' the shared ImpactforACT lists, recursing only into controls of neither kind.
    ''' </summary>
    Friend Sub NuPicklistControlsPopulate(ByVal ctrlParent As Control)
        Try
            ' The shared lists are created on first use, so Populate can run before anything else
            ' has set them up.
            If ImpactforACT.aNuPicklistControlRenameViews Is Nothing Then
                ImpactforACT.aNuPicklistControlRenameViews = New ArrayList
            End If
            If ImpactforACT.aContactCheckBoxRenameViews Is Nothing Then
                ImpactforACT.aContactCheckBoxRenameViews = New ArrayList
            End If
            For Each Ctrl As Control In ctrlParent.Controls()
                ' The picklist type is matched by the exact ToString text, while the checkbox test
                ' below uses a substring match, which allows for extra text that ToString may
                ' append after the type name.
                If (Ctrl.ToString = "Act.UI.PickList.NuPicklistControl") Then
                    ' The IndexOf check keeps repeated calls on the same view from recording a
                    ' control twice.
                    If ImpactforACT.aNuPicklistControlRenameViews.IndexOf(Ctrl) = -1 Then
                        ImpactforACT.aNuPicklistControlRenameViews.Add(Ctrl)
                    End If
                ElseIf (Ctrl.ToString.IndexOf("Act.Framework.ComponentModel.ContactCheckBox") <> -1) Then
                    If ImpactforACT.aContactCheckBoxRenameViews.IndexOf(Ctrl) = -1 Then
                        ImpactforACT.aContactCheckBoxRenameViews.Add(Ctrl)
                    End If
                Else
                    ' Children are searched only for unmatched controls, so nothing nested inside
                    ' a picklist or checkbox is collected.
                    If Ctrl.HasChildren Then
                        NuPicklistControlsPopulate(Ctrl)
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "NuPicklistControlsPopulate")
        End Try
    End Sub
    ''' <summary>
    ''' Visits every picklist recorded by NuPicklistControlsPopulate; if Populate has not run, the
    ''' list is empty or missing and the error is only logged.
    ''' </summary>
    Friend Sub NuPicklistControlsAddHandler(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework)
        Try

            For Each Ctrl As Object In ImpactforACT.aNuPicklistControlRenameViews
                ' FieldName is read late-bound from the Object. The same control is passed both as
                ' the tree to search and as the picklist whose bounds place the button.
                NuPicklistControlAddHandler(HostApplication, HostFramework, Ctrl, Ctrl.FieldName, Ctrl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "NuPicklistControlsAddHandler")
        End Try
    End Sub
    ''' <summary>
    ''' Recursively finds the TextBox inside a picklist and, if the field is a phone or e-mail
    ''' field, adds a 24 px button over the picklist's right edge in the picklist's parent. It then
    ''' shrinks the text box and four ancestors by 24 px.
    ''' </summary>
    Friend Sub NuPicklistControlAddHandler(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ctrlNuPickList As Control, ByVal FieldName As String, ByVal ParentNuPickList As Control)
        Try
            ' The switches are read from preferences on every call, and any value other than a
            ' case-insensitive "TRUE" counts as off.
            Dim lPhone As Boolean = IIf(ImpactforACT.Preferences.GetValue("PhoneButtonSwitch").ToString.ToUpper = "TRUE", True, False)
            Dim lEmail As Boolean = IIf(ImpactforACT.Preferences.GetValue("EmailButtonSwitch").ToString.ToUpper = "TRUE", True, False)
            ' With both switches off, nothing is added and nothing shrinks, so
            ' RemoveHandlerForPickList later finds no button and restores no width.
            If lPhone = False And lEmail = False Then
                Exit Sub
            End If
            For Each ctrl As Control In ctrlNuPickList.Controls
                If TypeOf ctrl Is System.Windows.Forms.TextBox Then
                    ' Each TextBox has its own Try, so a failure on one field is logged and the
                    ' loop goes on to the next control.
                    Try
                        If FieldName <> String.Empty Then

                            ' The field type comes from the contact field descriptor for the data
                            ' member, so only Phone and Email fields get a button; an unknown name
                            ' yields Nothing and is skipped.
                            Dim fld As ContactFieldDescriptor = GetContactFieldDescriptorByDataMember(HostFramework, FieldName)

                            If Not fld Is Nothing Then
                                Dim nuX As Integer = ParentNuPickList.Location.X
                                Dim nuY As Integer = ParentNuPickList.Location.Y
                                Dim nuWidth As Integer = ParentNuPickList.Width
                                Dim nuHeight As Integer = ParentNuPickList.Height
                                Select Case fld.ACTFieldType
                                    Case FieldDataType.Phone
                                        ' The button name is built from the field name, and a
                                        ' button of that name already in the parent blocks a
                                        ' second one, so repeated calls on the same view add
                                        ' nothing.
                                        If FindControlByName("UiBtnGallanexPhone" & FieldName, ParentNuPickList.Parent) Is Nothing Then
                                            If lPhone = True Then
                                                Dim UiBtnPhone As New System.Windows.Forms.Button
                                                UiBtnPhone.BackColor = System.Drawing.SystemColors.Control
                                                UiBtnPhone.Name = "UiBtnGallanexPhone" & FieldName
                                                ' The Tag carries the field name to the click
                                                ' handler, which copies it onto the menu items so
                                                ' the text-message handler can look up the field's
                                                ' value.
                                                UiBtnPhone.Tag = FieldName
                                                UiBtnPhone.Font = New System.Drawing.Font("Verdana", 7)
                                                UiBtnPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
                                                UiBtnPhone.Size = New System.Drawing.Size(24, 22)
                                                UiBtnPhone.TabIndex = 1
                                                UiBtnPhone.TabStop = False
                                                UiBtnPhone.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("ButtonPhone.bmp")
                                                ' Right edge and bottom are aligned to the picklist:
                                                ' with X 100, width 200, Y 50 and height 22, the
                                                ' button sits at (300 - 24 + 2, 72 - 22) = (278,
                                                ' 50).
                                                UiBtnPhone.Location = New System.Drawing.Point((nuX + nuWidth) - UiBtnPhone.Size.Width + 2, (nuY + nuHeight) - UiBtnPhone.Size.Height + 0)
                                                ' The handler is wired to MouseDown, so the menu
                                                ' opens on press rather than on click.
                                                AddHandler UiBtnPhone.MouseDown, AddressOf UiBtnPhone_MouseClick
                                                ParentNuPickList.Parent.Controls.Add(UiBtnPhone)
                                                ' The button is looked up again in the parent after
                                                ' Add and raised to the front so it draws over the
                                                ' picklist it overlaps.
                                                Dim oBtnPhone As Button = FindControlByName(UiBtnPhone.Name, ParentNuPickList.Parent)
                                                oBtnPhone.BringToFront()
                                                ' The same 24 px taken from the text box and four
                                                ' ancestors is given back by
                                                ' RemoveHandlerForPickList, so both places must
                                                ' change together.
                                                ctrl.Width -= 24
                                                ctrl.Parent.Width -= 24
                                                ctrl.Parent.Parent.Width -= 24
                                                ctrl.Parent.Parent.Parent.Width -= 24
                                                ctrl.Parent.Parent.Parent.Parent.Width -= 24
                                            End If
                                        End If
                                    Case FieldDataType.Email
                                        ' The e-mail branch mirrors the phone branch; only the
                                        ' name prefix, image and handler differ.
                                        If FindControlByName("UiBtnGallanexEmail" & FieldName, ParentNuPickList.Parent) Is Nothing Then
                                            If lEmail = True Then
                                                Dim UiBtnEMail As New System.Windows.Forms.Button
                                                UiBtnEMail.BackColor = System.Drawing.SystemColors.Control
                                                UiBtnEMail.Name = "UiBtnGallanexEmail" & FieldName
                                                UiBtnEMail.Tag = FieldName
                                                UiBtnEMail.Font = New System.Drawing.Font("Verdana", 7)
                                                UiBtnEMail.RightToLeft = System.Windows.Forms.RightToLeft.No
                                                UiBtnEMail.Size = New System.Drawing.Size(24, 22)
                                                UiBtnEMail.TabIndex = 1
                                                UiBtnEMail.TabStop = False
                                                UiBtnEMail.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("ButtonEmails.bmp")
                                                UiBtnEMail.Location = New System.Drawing.Point((nuX + nuWidth) - UiBtnEMail.Size.Width + 2, (nuY + nuHeight) - UiBtnEMail.Size.Height + 0)
                                                AddHandler UiBtnEMail.MouseDown, AddressOf UiBtnEmail_MouseClick
                                                ParentNuPickList.Parent.Controls.Add(UiBtnEMail)
                                                Dim oBtnEmail As Button = FindControlByName(UiBtnEMail.Name, ParentNuPickList.Parent)
                                                oBtnEmail.BringToFront()
                                                ctrl.Width -= 24
                                                ctrl.Parent.Width -= 24
                                                ctrl.Parent.Parent.Width -= 24
                                                ctrl.Parent.Parent.Parent.Width -= 24
                                                ctrl.Parent.Parent.Parent.Parent.Width -= 24
                                            End If
                                        End If
                                End Select
                            End If
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "NuPicklistControlAddHandler")
                    End Try
                Else
                    ' Recursion keeps the original FieldName and ParentNuPickList, so a TextBox
                    ' found at any depth is still placed relative to the outer picklist.
                    If ctrl.HasChildren Then
                        NuPicklistControlAddHandler(HostApplication, HostFramework, ctrl, FieldName, ParentNuPickList)
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "NuPicklistControlAddHandler")
        End Try
    End Sub
    ''' <summary>
    ''' Undoes NuPicklistControlAddHandler across the whole tree under ctrlParent. It recurses into
    ''' every control with children, including picklists.
    ''' </summary>
    Friend Sub RemoveHandlerForDetailsView(ByVal ctrlParent As Control)
        Try
            ' Buttons are collected first and removed after the loop, because removing them from
            ' Controls while enumerating it would break the For Each.
            Dim objControlsForRemoval As New ArrayList
            For Each Ctrl As Control In ctrlParent.Controls()
                If Ctrl.ToString = "Act.UI.PickList.NuPicklistControl" Then
                    ' Widths are restored before the buttons go, since RemoveHandlerForPickList
                    ' decides whether to add 24 px by checking that the button still exists.
                    RemoveHandlerForPickList(Ctrl, CType(Ctrl, NuPicklistControl).FieldName, Ctrl)
                End If
                ' The phone and e-mail buttons NuPicklistControlAddHandler added are removed.
                If Ctrl.Name.StartsWith("UiBtnGallanexPhone") OrElse Ctrl.Name.StartsWith("UiBtnGallanexEmail") Then
                    objControlsForRemoval.Add(Ctrl)
                End If
                If Ctrl.HasChildren Then
                    RemoveHandlerForDetailsView(Ctrl)
                End If
            Next
            ' Only buttons that are direct children of this ctrlParent are removed here; deeper
            ' ones are removed by the recursive call that owns their parent.
            For Each CtrlToRemove As Object In objControlsForRemoval
                ctrlParent.Controls.Remove(CtrlToRemove)
            Next
        Catch ex As Exception
            LogError.Write(ex, "RemoveHandlerForDetailsView")
        End Try
    End Sub
    ''' <summary>
    ''' Walks every descendant of the picklist and, for a TextBox whose field still has a phone or
    ''' e-mail button beside the picklist, adds the 24 px back.
    ''' </summary>
    Private Sub RemoveHandlerForPickList(ByVal ctrlPickList As Control, ByVal FieldName As String, ByVal ParentNuPickList As Control)
        Try
            For Each ctrl As Control In ctrlPickList.Controls
                If TypeOf ctrl Is System.Windows.Forms.TextBox Then
                    ' The field's button is removed by the caller, so the field and its four
                    ' ancestors get back the 24 px NuPicklistControlAddHandler took from them.
                    If FindControlByName("UiBtnGallanexPhone" & FieldName, ParentNuPickList.Parent) IsNot Nothing OrElse FindControlByName("UiBtnGallanexEmail" & FieldName, ParentNuPickList.Parent) IsNot Nothing Then
                        ctrl.Width += 24
                        ctrl.Parent.Width += 24
                        ctrl.Parent.Parent.Width += 24
                        ctrl.Parent.Parent.Parent.Width += 24
                        ctrl.Parent.Parent.Parent.Parent.Width += 24
                    End If
                End If
                ' ctrlPickList has children whenever the loop body runs, so every child is
                ' searched regardless of its own children.
                If ctrlPickList.HasChildren Then
                    RemoveHandlerForPickList(ctrl, FieldName, ParentNuPickList)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "RemoveHandlerForPickList")
        End Try
    End Sub
#End Region

#Region "Change Text Of Menus. Contact, Group, Opportunity, Task - Text"
    ''' <summary>
    ''' Sets a command bar label's text to the entity name for the current view and optionally gives
    ''' it a 24x24 copy of an image.
    ''' </summary>
    Private Sub ViewBarLabel_TextChanged(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal sLabelText As String, ByVal bImage As Bitmap)
        ' An empty label text is filled from the current view name: detail views get " Details",
        ' and list, task and opportunity views get " List" after the preferred entity name.
        If sLabelText = String.Empty Then
            Select Case HostApplication.CurrentViewName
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
                    sLabelText = Gallanex.Common.Utilities.Strings.ProperCase(sLabelText) & " List"
            End Select
        End If
        ' The chosen text is passed through ProperCase before it is shown, so the case of the
        ' preference value is not kept.
        If sLabelText <> String.Empty Then
            sender.text = (Gallanex.Common.Utilities.Strings.ProperCase(sLabelText))
            If Not bImage Is Nothing Then
                Dim oBmp As New Bitmap(24, 24)
                Dim oGraphics As Graphics = Graphics.FromImage(oBmp)
                ' The source image is drawn at 25x25 into the 24x24 bitmap, one pixel past each
                ' edge. The Graphics is disposed before the bitmap is assigned to the label.
                oGraphics.DrawImage(bImage, 0, 0, oBmp.Width + 1, oBmp.Height + 1)
                oGraphics.Dispose()
                CType(sender, CommandBarLabel).Image = oBmp
            End If
        End If
    End Sub
    ''' <summary>
    ''' Renames menus, views, explorer bar groups and tabs for one entity or, with "ALL", for all of
    ''' them. lOriginal True puts back the default labels instead of the preference names.
    ''' </summary>
    Friend Sub ChangeMenuText(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal sEntityName As String, ByVal lOriginal As Boolean)
        ' The whole method does nothing unless RenameViewsSwitch is a case-insensitive "TRUE", so
        ' turning the switch off does not by itself restore default labels.
        If ImpactforACT.Preferences.GetValue("RenameViewsSwitch").ToString.ToUpper <> "TRUE" Then
            Exit Sub
        End If
        Try
            ' A missing "Connected Menus" command bar ends the method before any renaming,
            ' including the explorer bar and tabs.
            If HostApplication.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            ' sEntityName is compared upper-cased, so "Contact" and "contact" both match; a name
            ' matching none of the five entities changes no menus but still updates the explorer
            ' bar and tabs.
            If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "CONTACT" Then
                RenameCONTACTMenuAndView(ImpactforACT.Preferences.GetValue("ACT.Entity.Contact.Text"), HostApplication, lOriginal)
            End If
            If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "GROUP" Then
                ' The group renamer also receives the company name, and the company renamer the
                ' contact name, since their menus show those related entities too.
                RenameGROUPMenuAndView(ImpactforACT.Preferences.GetValue("ACT.Entity.Group.Text"), ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text"), HostApplication, lOriginal)
            End If
            If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "COMPANY" Then
                RenameCOMPANYMenuAndView(ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text"), ImpactforACT.Preferences.GetValue("ACT.Entity.Contact.Text"), HostApplication, lOriginal)
            End If
            If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "OPPORTUNITY" Then
                RenameOPPORTUNITYMenuAndView(ImpactforACT.Preferences.GetValue("ACT.Entity.Opportunity.Text"), HostApplication, lOriginal)
            End If
            If sEntityName.ToUpper = "ALL" Or sEntityName.ToUpper = "TASK" Then
                RenameTASKMenuAndView(ImpactforACT.Preferences.GetValue("ACT.Entity.Task.Text"), HostApplication, lOriginal)
            End If
            '----------------------------------------------------------------------------------
            ' Update the ExplorerBarGroup Labels 
            '----------------------------------------------------------------------------------
            If Not ImpactforACT.UltraExplorerBar Is Nothing Then
                ' Each explorer bar group is renamed only if it exists, so a missing group is
                ' skipped without error.
                If ImpactforACT.UltraExplorerBar.Groups.Exists("Contacts") = True Then
                    ' IIf evaluates both branches, so the preference value is read even when
                    ' lOriginal is True.
                    ImpactforACT.UltraExplorerBar.Groups("Contacts").Text = IIf(lOriginal = True, "Contacts", ImpactforACT.Preferences.GetValue("ACT.Entity.Contact.Text"))
                End If
                If ImpactforACT.UltraExplorerBar.Groups.Exists("ContactList") = True Then
                    ImpactforACT.UltraExplorerBar.Groups("ContactList").Text = IIf(lOriginal = True, "Contact List", ImpactforACT.Preferences.GetValue("ACT.Entity.Contact.Text") & " List")
                End If

                If ImpactforACT.UltraExplorerBar.Groups.Exists("Companies") = True Then
                    ImpactforACT.UltraExplorerBar.Groups("Companies").Text = IIf(lOriginal = True, "Companies", ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text"))
                End If
                If ImpactforACT.UltraExplorerBar.Groups.Exists("CompaniesList") = True Then
                    ImpactforACT.UltraExplorerBar.Groups("CompaniesList").Text = IIf(lOriginal = True, "Company List", ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text") & " List")
                End If

                If ImpactforACT.UltraExplorerBar.Groups.Exists("Groups") = True Then
                    ImpactforACT.UltraExplorerBar.Groups("Groups").Text = IIf(lOriginal = True, "Groups", ImpactforACT.Preferences.GetValue("ACT.Entity.Group.Text"))
                End If
                If ImpactforACT.UltraExplorerBar.Groups.Exists("GroupsList") = True Then
                    ImpactforACT.UltraExplorerBar.Groups("GroupsList").Text = IIf(lOriginal = True, "Group List", ImpactforACT.Preferences.GetValue("ACT.Entity.Group.Text") & " List")
                End If

                If ImpactforACT.UltraExplorerBar.Groups.Exists("Opportunities") = True Then
                    ImpactforACT.UltraExplorerBar.Groups("Opportunities").Text = IIf(lOriginal = True, "Opportunities", ImpactforACT.Preferences.GetValue("ACT.Entity.Opportunity.Text"))
                End If
                If ImpactforACT.UltraExplorerBar.Groups.Exists("OpportunitiesList") = True Then
                    ImpactforACT.UltraExplorerBar.Groups("OpportunitiesList").Text = IIf(lOriginal = True, "Opportunity List", ImpactforACT.Preferences.GetValue("ACT.Entity.Opportunity.Text") & " List")
                End If

                If ImpactforACT.UltraExplorerBar.Groups.Exists("TaskList") = True Then
                    ImpactforACT.UltraExplorerBar.Groups("TaskList").Text = IIf(lOriginal = True, "Task List", ImpactforACT.Preferences.GetValue("ACT.Entity.Task.Text") & " List")
                End If
            End If
            '----------------------------------------------------------------------------------
            ' Actual Change to Tabs On the Tool Bar
            '----------------------------------------------------------------------------------
            RenameTABS("opportunityTab", "Opportunities", ImpactforACT.Preferences.GetValue("ACT.Entity.Opportunity.Text"), HostApplication, lOriginal)
            RenameTABS("activitiesTab", "Activities", ImpactforACT.Preferences.GetValue("ACT.Entity.Task.Text"), HostApplication, lOriginal)
            ' The groups tab combines two preference names, for example "Teams" and "Firms" give
            ' "Teams/Firms".
            RenameTABS("groupsTab", "Groups/Companies", (ImpactforACT.Preferences.GetValue("ACT.Entity.Group.Text") & "/" & ImpactforACT.Preferences.GetValue("ACT.Entity.Company.Text")), HostApplication, lOriginal)
        Catch ex As Exception
            LogError.Write(ex, "RenameMenus")
        End Try
    End Sub
#End Region

#Region "PHONE/EMAIL/SCREENSHOT Menu Handlers"
    ''' <summary>
    ''' Handles the phone button's menu items, choosing the action by the item's text.
    ''' </summary>
    Private Sub OnMenuItemClickPhone(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim oSender As IconMenuItem = CType(sender, IconMenuItem)
            ' Matching is by displayed text, so the menu item captions built in
            ' UiBtnPhone_MouseClick must stay the same as these cases.
            Select Case oSender.Text
                Case "Dial Phone...", "Record History..."
                    Dim sPhone As String = oSender.Tag
                    Dim frmDialer As New frmPhoneDial(HostApplication, HostFramework, Preferences)
                    frmDialer.Show()
                Case "Send Text Message..."
                    ' The item's Tag is the field name copied from the button. The descriptor
                    ' reads that field's value from the current contact and passes it to the text
                    ' message form with the contact.
                    Dim sender_fld As ContactFieldDescriptor = GetContactFieldDescriptorByDataMember(HostFramework, CType(oSender, Menu).Tag)
                    Dim frmTextMessag As New frmPhoneTextMessage(HostApplication, HostFramework, Preferences, sender_fld.GetValue(HostApplication.ApplicationState.CurrentContact), HostApplication.ApplicationState.CurrentContact)
                    frmTextMessag.ShowDialog()
            End Select
        Catch ex As Exception
            LogError.Write(ex, "OnMenuItemClick")
        End Try
    End Sub
    ''' <summary>
    ''' Handles the e-mail button's menu items: the "EDIT" tag opens the template editor, and any
    ''' other tag is a template path that is merged for the current contact and sent.
    ''' </summary>
    Private Sub OnMenuItemClickEmail(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim oSender As IconMenuItem = CType(sender, IconMenuItem)
            Select Case CType(oSender, Menu).Tag
                Case "EDIT"
                    Dim frmTemplates As New frmEmailTemplates(HostApplication, HostFramework)
                    frmTemplates.ShowDialog()
                Case Else
                    ' The Tag is the EmailTemplateLocation value stored when the menu was built.
                    Dim fscls_Filepath As String = CType(oSender, Menu).Tag.ToString

                    Dim mdoc As New MergeDocuments(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentContact)
                    Try
                    ' The merge settings are loaded from the DocEngine folder under the preference
                    ' path.
                    Dim prefs As New PreferencesDataSet(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\")
                    Dim preview As String = String.Empty
                    Dim returnhtml As Boolean = False
                    Dim loutputhtml As Boolean = False
                    Dim lgobridge As Boolean = True
                    ' The template name is the file name without folder or extension:
                    ' "C:\T\Welcome.htm" gives "Welcome.htm" and then "Welcome". A name without a
                    ' dot throws, and the outer Catch logs it after the Finally runs.
                    Dim ltemplatename As String = fscls_Filepath.Substring(fscls_Filepath.LastIndexOf("\") + 1)
                    Dim text As String = ".HTM"
                    ltemplatename = ltemplatename.Substring(0, ltemplatename.LastIndexOf("."))
                    ' The template is merged into the temp folder as HTM output. The message body
                    ' is then taken from the merged HTML and cast to a String.
                    Dim messagebody As String = CType(mdoc.GetMessageBodyFromHTML(mdoc.MergeTemplate(fscls_Filepath, Path.GetTempPath, ltemplatename, text, prefs, True), prefs), String)

                    ' The merged body and the subject line from the merge settings are sent to the
                    ' current contact through Outlook.
                    Email.SendEmailviaOutLook(HostApplication.ApplicationState.CurrentContact, messagebody, mdoc.EmailSubjectLine(prefs), True, False, False, Nothing, True)

                    Finally
                        ' The progress bar is closed and the merger disposed whether the send
                        ' returns or fails.
                        mdoc.ProgressBarClose()
                        mdoc.Dispose(True)
                    End Try

            End Select
        Catch ex As Exception
            LogError.Write(ex, "OnMenuItemClick")
        End Try
    End Sub
    ''' <summary>
    ''' Builds and shows the e-mail context menu: one item per template allowed for the default word
    ''' processor, then a separator and "Edit Templates...".
    ''' </summary>
    Private Sub UiBtnEmail_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            ' A right-button press does nothing; any other button opens the menu.
            If e.Button = MouseButtons.Right Then
            Else
                '----------------------------------------------------------------------------------
                'Add Dynamic Menus for Email Templates
                '----------------------------------------------------------------------------------
                Dim ctxMenuToUse As New ContextMenu
                ' The template XML is read into the shared DataSet only when the table is absent,
                ' so later presses reuse the loaded rows.
                If ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates") Is Nothing Then
                    ImpactforACT.oDSEmailTemplates.ReadXml(PreferencesDataSet.GetXMLTemplatesName("EMAILS"))
                End If
                Dim oDTEmailTemplates As DataTable = ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates")
                ' An empty filter selects every row, sorted by EmailTemplateTitle so the menu
                ' lists templates alphabetically.
                Dim RowTemplates() As DataRow = ImpactforACT.oDSEmailTemplates.Tables("EmailTemplates").Select("", "EmailTemplateTitle")
                For Each row As DataRow In RowTemplates
                    Dim oEMailTemplateItem As Object = New IconMenuItem(row("EmailTemplateTitle"), Nothing, AddressOf OnMenuItemClickEmail, Shortcut.None)
                    oEMailTemplateItem.Tag = row("EmailTemplateLocation")
                    ' Field records the button's field name on the item; the send path reads only
                    ' Tag.
                    oEMailTemplateItem.Field = sender.tag
                    Dim lenable As Boolean = True
                    ' The user's default word processor decides which template types appear: with
                    ' the ACT word processor, only TPL and HTM rows are listed; otherwise every
                    ' type except TPL is listed.
                    Dim stype As String = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                    If stype = "ACT! Word Processor" Or stype = "ACT" Then
                        If row("EmailTemplateType").ToString.ToUpper = "TPL" Or row("EmailTemplateType").ToString.ToUpper = "HTM" Then
                            lenable = False
                        Else
                            lenable = True
                        End If
                    Else
                        If row("EmailTemplateType").ToString.ToUpper = "TPL" Then
                            lenable = True
                        Else
                            lenable = False
                        End If
                    End If
                    ' Only rows left with lenable False are added to the menu.
                    If lenable = False Then
                        ctxMenuToUse.MenuItems.Add(oEMailTemplateItem)
                    End If
                Next
                ' The separator and edit item are always added, so the menu is never empty even
                ' with no templates.
                Dim oSeperatorItem As Object = New SeperatorMenuItem("-")
                ctxMenuToUse.MenuItems.Add(oSeperatorItem)
                Dim oEMailEditItem As Object = New IconMenuItem("Edit Templates...", Nothing, AddressOf OnMenuItemClickEmail, Shortcut.None)
                oEMailEditItem.Tag = "EDIT"
                ctxMenuToUse.MenuItems.Add(oEMailEditItem)
                ' The menu opens at the press point in the button's own coordinates.
                ctxMenuToUse.Show(sender, New Point(e.X, e.Y))
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiBtnEmail_MouseClick")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the phone context menu on a non-right press, with both items carrying the button's
    ''' field name in Tag.
    ''' </summary>
    Private Sub UiBtnPhone_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = MouseButtons.Right Then
            Else
                Dim ctxMenuToUse As New ContextMenu
                ' "Record History..." is handled like "Dial Phone..." and opens the dialer form.
                Dim oRecordHistoryItem As Object = New IconMenuItem("Record History...", Nothing, AddressOf OnMenuItemClickPhone, Shortcut.None)
                oRecordHistoryItem.Tag = sender.tag
                ctxMenuToUse.MenuItems.Add(oRecordHistoryItem)
                Dim oTextMessageItem As Object = New IconMenuItem("Send Text Message...", Nothing, AddressOf OnMenuItemClickPhone, Shortcut.None)
                oTextMessageItem.Tag = sender.tag
                ctxMenuToUse.MenuItems.Add(oTextMessageItem)

                ' The menu is shown at the press point relative to the button.
                ctxMenuToUse.Show(sender, New Point(e.X, e.Y))
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiBtnEmail_MouseClick")
        End Try
    End Sub
#End Region

End Class
