Option Explicit On
#Region " Namespace "
#End Region

Public Class ACTAPPFunctions

#Region " Show Contact "
    
    ''' <summary>
    ''' Casts HostFrameWork to ActFramework, looks the contact up by Guid and hands the result to
    ''' the Contact overload. A failed cast or lookup is logged under the "ShowContact_Guid" tag,
    ''' and then nothing is shown.
    ''' </summary>
    Public Shared Sub ShowContact(ByRef HostApplication As Object, ByRef HostFrameWork As Object, ByVal ContactGuid As Guid)
        Try
            ' Whatever GetContactByGuid returns, Nothing included, is passed on unchanged, so the
            ' not-found message comes from the overload below.
            ShowContact(HostApplication, DirectCast(HostFrameWork, Act.Framework.ActFramework).Contacts.GetContactByGuid(ContactGuid))
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowContact_Guid")
        End Try

    End Sub


    ''' <summary>
    ''' HostApplication is typed Object, so every member used on it is resolved at run time. A
    ''' missing member throws at the point of use and is caught by the nearest of the nested
    ''' handlers.
    ''' </summary>
    Public Shared Sub ShowContact(ByRef HostApplication As Object, ByVal Contact As Act.Framework.Contacts.Contact)
        Try
            ' These inner handlers confine a failure in the check-and-hide step to a log entry, so
            ' control still reaches the ShowContact call below.
            Try
                ' VB "And" evaluates both operands, so CurrentViewName is read even when the
                ' ToString test fails. A Nothing ActiveControl throws here and is logged under the
                ' outermost inner tag.
                If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And _
                        HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                    Try
                        ' Only a visible generic view form is hidden and followed by the home
                        ' page. An already hidden one is left alone, and the contact is shown
                        ' either way.
                        If HostApplication.ActiveControl.Visible = True Then
                            Try
                                HostApplication.ActiveControl.Visible = False
                                ' Runs only after the Visible = False assignment succeeds. If that
                                ' assignment throws, the home page step is skipped and the error
                                ' is logged under the "3" tag.
                                HostApplication.UIResourceManager.ShowHomePage()
                            Catch ex As Exception
                                Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowContact:HostApplication.ActiveControl3")
                            End Try
                        End If
                    Catch ex As Exception
                        Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowContact:HostApplication.ActiveControl2")
                    End Try
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowContact:HostApplication.ActiveControl")
            End Try

            ' Nothing here means the Guid lookup, or the caller, produced no contact. The user
            ' then gets an information box instead of an exception.
            If Not Contact Is Nothing Then
                HostApplication.UIContactManager.ShowContact(Contact)
            Else
                ' The two Chr(13) characters put a blank line between the two sentences of the
                ' message.
                MessageBox.Show("Could not find the record." & Chr(13) & Chr(13) _
                                & "Could it be from another database?", "Impact", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Catches failures from UIContactManager.ShowContact and from the message box. The
            ' nested handlers above already handle the hide step.
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowContact")
        End Try
    End Sub

#End Region

#Region " Show Company "
    ''' <summary>
    ''' Follows the same steps as the contact version, but with a typed ActApplication and a wait
    ''' cursor around the work. The generic view form is hidden only when the host is on the company
    ''' detail view.
    ''' </summary>
    Public Shared Sub ShowCompany(ByRef HostApplication As Act.UI.ActApplication, ByVal Company As Act.Framework.Companies.Company)
        Try
            ' The cursor in use before the call is kept here and put back after the company is
            ' shown.
            Dim curCursor As Cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And _
                    HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                ' In a single-line If, every statement joined by ":" belongs to the Then part, so
                ' ShowHomePage runs only when the control was visible and has just been hidden.
                If HostApplication.ActiveControl.Visible = True Then HostApplication.ActiveControl.Visible = False : HostApplication.UIResourceManager.ShowHomePage()
            End If
            ' Company is passed through without a Nothing check, so the host manager decides what
            ' an empty argument does.
            HostApplication.UICompanyManager.ShowCompany(Company)
            System.Windows.Forms.Cursor.Current = curCursor
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowCompany")
        End Try
    End Sub

#End Region

#Region " Show Group "
    ''' <summary>
    ''' Same steps as ShowCompany, with the check made against the group detail view name.
    ''' </summary>
    Public Shared Sub ShowGroup(ByRef HostApplication As Act.UI.ActApplication, ByVal Group As Act.Framework.Groups.Group)
        Try
            Dim curCursor As Cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And _
                    HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                ' As in ShowCompany, both colon-joined statements run only when ActiveControl is
                ' visible.
                If HostApplication.ActiveControl.Visible = True Then HostApplication.ActiveControl.Visible = False : HostApplication.UIResourceManager.ShowHomePage()
            End If
            HostApplication.UIGroupManager.ShowGroup(Group)
            System.Windows.Forms.Cursor.Current = curCursor
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowGroup")
        End Try
    End Sub

#End Region

#Region " Show Opportunity "
    ''' <summary>
    ''' Same steps as ShowCompany, with the check made against the opportunity detail view name.
    ''' </summary>
    Public Shared Sub ShowOpportunity(ByRef HostApplication As Act.UI.ActApplication, ByVal Opportunity As Act.Framework.Opportunities.Opportunity)
        Try
            Dim curCursor As Cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And _
                    HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                ' Both colon-joined statements depend on the Visible test, so the home page is
                ' shown only after a visible form has been hidden.
                If HostApplication.ActiveControl.Visible = True Then HostApplication.ActiveControl.Visible = False : HostApplication.UIResourceManager.ShowHomePage()
            End If
            HostApplication.UIOpportunityManager.ShowOpportunity(Opportunity)
            System.Windows.Forms.Cursor.Current = curCursor
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowOpportunity")
        End Try
    End Sub

#End Region

#Region " Show New Tab "

    ''' <summary>
    ''' Reuses "GallanexTabs" or builds it. A page is added only if none with the same Name is
    ''' there. Returns True whether the page was added or already present. Returns False when
    ''' there is no view or no tab control, and also after a logged exception, since that is the
    ''' Boolean default.
    ''' </summary>
    Public Shared Function AddTabPagetoContact(ByVal TabPage As Gallanex.Common.Classes.CustomControls.TabPageGallanex, ByVal ACTViewControl As Control) As Boolean
        ' Every path returns a Boolean explicitly except the catch path, which falls through to
        ' the Function default.
        Try
            If ACTViewControl Is Nothing Then Return False
            ' FindControl searches the whole subtree under the view, matching names without regard
            ' to case. A control named "GallanexTabs" that is not a TabControlGallanex makes CType
            ' throw, and the call ends in the logged catch.
            Dim tabs As CustomControls.TabControlGallanex = CType(FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
            ' AddGallanexTab returns Nothing when the view has no "Tabs" control, which leads to
            ' the False branch below.
            If tabs Is Nothing Then tabs = AddGallanexTab(ACTViewControl)

            If Not tabs Is Nothing Then
                Dim IsFound As Boolean = False
                ' Each page is cast to TabPageGallanex, so a page of another type makes this
                ' throw, and the error is logged.
                For Each Tabby As CustomControls.TabPageGallanex In tabs.TabPages
                    ' The loop does not stop at the first match. It visits every page, and any
                    ' match marks the page as already present.
                    If Tabby.Name = TabPage.Name Then IsFound = True
                Next

                If Not IsFound Then
                    ' The page is added first and then docked and shown, so it fills the tab
                    ' control's client area.
                    tabs.TabPages.Add(TabPage)
                    TabPage.Dock = DockStyle.Fill
                    TabPage.Visible = True
                End If
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddTabPagetoContact")
        End Try
    End Function

    ''' <summary>
    ''' Same steps as AddTabPagetoContact, including the reuse of "GallanexTabs" and the
    ''' duplicate-name check. Only the tag written to the error log is different.
    ''' </summary>
    Public Shared Function AddTabPagetoCompany(ByVal TabPage As Gallanex.Common.Classes.CustomControls.TabPageGallanex, ByVal ACTViewControl As Control) As Boolean
        Try
            If ACTViewControl Is Nothing Then Return False
            Dim tabs As CustomControls.TabControlGallanex = CType(FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
            If tabs Is Nothing Then tabs = AddGallanexTab(ACTViewControl)

            If Not tabs Is Nothing Then
                Dim IsFound As Boolean = False
                For Each Tabby As CustomControls.TabPageGallanex In tabs.TabPages
                    If Tabby.Name = TabPage.Name Then IsFound = True
                Next

                If Not IsFound Then
                    tabs.TabPages.Add(TabPage)
                    TabPage.Dock = DockStyle.Fill
                    TabPage.Visible = True
                End If
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddTabPagetoCompany")
        End Try
    End Function

    ''' <summary>
    ''' Same steps as AddTabPagetoContact. Only the tag written to the error log is different.
    ''' </summary>
    Public Shared Function AddTabPagetoGroup(ByVal TabPage As Gallanex.Common.Classes.CustomControls.TabPageGallanex, ByVal ACTViewControl As Control) As Boolean
        Try
            If ACTViewControl Is Nothing Then Return False
            Dim tabs As CustomControls.TabControlGallanex = CType(FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
            If tabs Is Nothing Then tabs = AddGallanexTab(ACTViewControl)

            If Not tabs Is Nothing Then
                Dim IsFound As Boolean = False
                For Each Tabby As CustomControls.TabPageGallanex In tabs.TabPages
                    If Tabby.Name = TabPage.Name Then IsFound = True
                Next

                If Not IsFound Then
                    tabs.TabPages.Add(TabPage)
                    TabPage.Dock = DockStyle.Fill
                    TabPage.Visible = True
                End If
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddTabPagetoGroup")
        End Try
    End Function

    ''' <summary>
    ''' Needs a control named "Tabs" under ACTViewControl, otherwise returns Nothing. The first
    ''' call copies each page's Text and Name into a new TabPageGallanex, moves its controls
    ''' over, and adds the new control next to "Tabs".
    ''' </summary>
    Public Shared Function AddGallanexTab(ByVal ACTViewControl As Control) As CustomControls.TabControlGallanex
        Try
            If ACTViewControl Is Nothing Then Return Nothing
            ' The host's own tab control is found by the name "Tabs" anywhere under the view, and
            ' the first match in depth-first order is used.
            Dim tabs As TabControl = CType(FindControl("Tabs", ACTViewControl), TabControl)
            If tabs Is Nothing Then Return Nothing
            Dim GallanexTabs As CustomControls.TabControlGallanex = CType(FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
            ' A "GallanexTabs" control that already exists skips the whole copy step, so pages are
            ' copied only once for each view control.
            If GallanexTabs Is Nothing Then
                GallanexTabs = New CustomControls.TabControlGallanex
                GallanexTabs.ShowCloseButton = False
                GallanexTabs.Name = "GallanexTabs"
                ' Each original page gets a TabPageGallanex with the same Text and Name. Because
                ' the names match, the duplicate check in the AddTabPageto methods also sees host
                ' pages.
                For Each Tabby As TabPage In tabs.TabPages
                    Dim Newby As New CustomControls.TabPageGallanex
                    Newby.Text = Tabby.Text
                    Newby.Name = Tabby.Name
                    ' A control added to Newby leaves Tabby's collection, so the collection
                    ' shrinks while the inner For Each runs. The outer Do Until repeats until
                    ' Tabby is empty, so any control the inner pass skips is moved on a later
                    ' pass.
                    Do Until Tabby.Controls.Count = 0
                        For Each controly As Control In Tabby.Controls
                            Newby.Controls.Add(controly)
                            controly.Visible = True
                            controly.BringToFront()
                        Next
                    Loop
                    ' Pages are added in the original tab order, so the copy shows the same
                    ' sequence of tabs.
                    GallanexTabs.TabPages.Add(Newby)
                Next
                ' The new tab control becomes a sibling of "Tabs" under the same parent. That is
                ' why FindControl on the view finds it on later calls.
                tabs.Parent.Controls.Add(GallanexTabs)
            End If

            ' Runs on every call, so the existing control is returned with "Tabs" kept hidden
            ' and GallanexTabs in front.
            tabs.Visible = False
            ' With Fill docking and BringToFront, the new control covers the space the hidden
            ' "Tabs" control used.
            GallanexTabs.Dock = DockStyle.Fill
            GallanexTabs.Visible = True
            GallanexTabs.BringToFront()
            Return GallanexTabs
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddGallanexTabs")
        End Try
        ' Reached only after an exception has been logged in the catch above.
        Return Nothing
    End Function

#End Region

#Region " Properties & Methods for Coding "
#Region " Buttons "
#Region " BIG EASY BUTTON "
    ''' <summary>
    ''' Puts a button bound to urn on the one toolbar whose upper-cased name equals the literal in
    ''' the Select Case below. Any earlier button and command for urn are removed first, so repeated
    ''' calls replace the button rather than adding another.
    ''' </summary>
    Public Shared Sub AddBigEasyButton(ByVal urn As String, _
                                       ByVal MenuText As String, _
                                       ByVal MenuToolTip As String, _
                                       ByVal Handler As Act.UI.CommandHandler, _
                                       ByVal HostApplication As Act.UI.ActApplication, _
                                       ByVal Position As Integer, _
                                       ByVal HasSeperator As Boolean, _
                                       ByVal ico As Drawing.Icon)
        Try
            If Not HostApplication Is Nothing Then
                ' Called before RegisterCommand, so the RevokeCommand inside it cannot unbind the
                ' handler registered next.
                RemoveBigEasyButton(urn, HostApplication)
                ' The command is registered before the button is built, so it stays bound even
                ' when the button constructor fails below.
                HostApplication.RegisterCommand(urn, Handler)
                Dim ACT_BTN As Act.UI.Core.CommandBarButton

                Try
                    ' An empty MenuText gives an image-only button and any other text gives a text
                    ' button. IIf evaluates both style values, which is harmless here because both
                    ' are constants.
                    ACT_BTN = New Act.UI.Core.CommandBarButton(MenuText, _
                                            MenuToolTip, _
                                            Nothing, urn, ico, _
                                IIf(MenuText = String.Empty, _
                                        Act.UI.Core.CommandBarControl.ItemDisplayStyle.Image, Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text), HasSeperator)
                Catch ex As Exception
                    ' A constructor failure ends the call without a log entry, and the command
                    ' registered above stays registered.
                    Exit Sub
                End Try
                For Each Barr As Act.UI.Core.CommandBar In HostApplication.Explorer.CommandBarCollection
                    ' The IndexOf test lets through any bar whose name contains "TOOLBAR". The
                    ' Case then keeps only an exact, upper-cased name match.
                    If Barr.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                        Select Case Barr.Name.ToUpper
                            Case "ACT! TOOLBAR"
                                Barr.ControlCollection.Add(ACT_BTN)
                        End Select
                    End If

                Next
            Else
                ' With no host application, nothing is registered or added.
                Exit Sub
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddBigEasyButton")
        End Try
    End Sub

    ''' <summary>
    ''' Revokes the command, then removes the control with this urn from the same single toolbar
    ''' that AddBigEasyButton uses. When no such control is there, only the revoke takes effect.
    ''' </summary>
    Public Shared Sub RemoveBigEasyButton(ByVal urn As String, ByVal HostApplication As Act.UI.ActApplication)
        Try
            HostApplication.RevokeCommand(urn)
            For Each Barr As Act.UI.Core.CommandBar In HostApplication.Explorer.CommandBarCollection
                If Barr.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                    Select Case Barr.Name.ToUpper
                        Case "ACT! TOOLBAR"
                            Dim cmd As Act.UI.Core.CommandBarControl = Barr.ControlCollection.Item(urn)
                            If Not cmd Is Nothing Then Barr.ControlCollection.Remove(cmd)
                    End Select
                End If

            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RemoveBigEasyButton")
        End Try
    End Sub
#End Region

#End Region

#Region " Menus "

    ''' <summary>
    ''' The parent menu comes from the urn itself: ".../menu/contact/new" goes under
    ''' ".../menu/contact". An existing item with the same urn is removed and its command revoked
    ''' first, so the handler registered below is the only binding.
    ''' </summary>
    Public Shared Sub AddMenuItem(ByVal urn As String, _
                                    ByVal MenuText As String, _
                                    ByVal Handler As Act.UI.CommandHandler, _
                                    ByVal ACTAPP As Act.UI.ActApplication, _
                                    ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As Drawing.Icon)
        Dim ACT_BTN As Act.UI.Core.CommandBarButton
        ' These two checks sit outside the Try, so an error in them reaches the caller unwrapped,
        ' unlike errors further down.
        If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Exit Sub
        If MenuItemExists(urn, ACTAPP) Then RemoveMenuItem(urn, ACTAPP)
        Try
            Dim ACT_MENU As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn))
            ' The button gets MenuText as both text and tooltip, and starts with no image. The
            ' image and style are set below.
            ACT_BTN = New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
            ACTAPP.RegisterCommand(urn, Handler)
            ' A supplied icon makes the item image-style. Without one it uses the Group style that
            ' the other menu helpers use.
            If Not ico Is Nothing Then
                ACT_BTN.Icon = ico
                ACT_BTN.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Image
            Else
                ACT_BTN.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Group
            End If

            ' When the parent cannot be found, the command is still registered but no item is
            ' placed in any menu.
            If Not ACT_MENU Is Nothing Then
                ' A parent holding exactly one sub-item always gives the new item a separator,
                ' whatever HasSeperator says.
                If ACT_MENU.SubItems.Length = 1 Then
                    ACT_BTN.HasSeparator = True
                Else
                    ACT_BTN.HasSeparator = HasSeperator
                End If
                ' Position 0 calls the overload without an index, and any other value is passed to
                ' AddSubItem as the index.
                If Position = 0 Then
                    ACT_MENU.AddSubItem(ACT_BTN)
                Else
                    ACT_MENU.AddSubItem(ACT_BTN, Position)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuItem:2", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Shorter form with no icon, separator or position. The item always uses the Group style and
    ''' goes at index 0 in an empty parent or at index 1 otherwise, which is just after the parent's
    ''' first sub-item.
    ''' </summary>
    Public Shared Sub AddMenuItem(ByVal urn As String, _
                                    ByVal MenuText As String, _
                                    ByVal Handler As Act.UI.CommandHandler, _
                                    ByVal ACTAPP As Act.UI.ActApplication)
        Dim ACT_BTN As Act.UI.Core.CommandBarButton
        Try
            If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Exit Sub
            If MenuItemExists(urn, ACTAPP) Then RemoveMenuItem(urn, ACTAPP)

            Dim ACT_MENU As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn))
            ACT_BTN = New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
            ACT_BTN.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Group
            ACTAPP.RegisterCommand(urn, Handler)

            ' A parent that cannot be found is Nothing here, so reading SubItems throws and the
            ' caller receives the wrapped exception.
            If ACT_MENU.SubItems.Length = 0 Then
                ACT_MENU.AddSubItem(ACT_BTN, 0)
            Else
                ACT_MENU.AddSubItem(ACT_BTN, 1)
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuItem", ex)
        End Try
    End Sub

    ''' <summary>
    ''' True when the bar holds a control with this urn. The result is False when the item is
    ''' absent, and also when "Connected Menus" is missing, because the Function default is returned
    ''' in that case.
    ''' </summary>
    Public Shared Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication) As Boolean
        Try
            If Not ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Return Not (ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn) Is Nothing)
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns everything before the last "/": ".../menu/group/move" gives ".../menu/group". A urn
    ''' with no "/" makes LastIndexOf return -1, so Substring throws and the caller receives the
    ''' wrapped exception.
    ''' </summary>
    Public Shared Function GetParentControlURN(ByVal urn As String) As String
        Try
            Return urn.Substring(0, urn.LastIndexOf("/")) ' Get Parents urn
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex) ' Rethrow Exception
        End Try
    End Function


    ''' <summary>
    ''' Only IsVisible changes. The item stays in its parent and its command binding is untouched,
    ''' which is why ShowMenuItem can restore it exactly.
    ''' </summary>
    Public Shared Sub HideMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Exit Sub
            Dim ACT_MENU As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn)
            If Not ACT_MENU Is Nothing Then ACT_MENU.IsVisible = False
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:HideMenuItem", ex) ' Rethrow Exception
        End Try
    End Sub


    ''' <summary>
    ''' Counterpart of HideMenuItem. A missing item or bar is ignored without an error.
    ''' </summary>
    Public Shared Sub ShowMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Exit Sub
            Dim ACT_MENU As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn)
            If Not ACT_MENU Is Nothing Then ACT_MENU.IsVisible = True
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:ShowMenuItem", ex) ' Rethrow Exception
        End Try
    End Sub


    ''' <summary>
    ''' The command is revoked before the item is looked up, so the handler is unbound even when no
    ''' menu item carries this urn.
    ''' </summary>
    Public Shared Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Exit Sub

            ACTAPP.RevokeCommand(urn)
            Dim ACT_MENU As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn)
            If Not ACT_MENU Is Nothing Then
                ' Substring(0, 9) needs at least nine characters, so a shorter urn throws and the
                ' caller receives the wrapped exception. A copy such as
                ' "GALLANEX:.../menu/group/move" sits under the original's parent, so the
                ' nine-character prefix is dropped before taking the parent, giving
                ' ".../menu/group".
                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn.Substring(9))).RemoveSubItem(ACT_MENU)
                Else
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn)).RemoveSubItem(ACT_MENU)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveMenuItem", ex) ' Rethrow Exception
        End Try
    End Sub

    ''' <summary>
    ''' Appends a Group-style button to the top level of "Connected Menus". No existing item is
    ''' checked for or removed first, and no command is registered here.
    ''' </summary>
    Public Shared Sub AddMenuTop(ByVal urn As String, _
                                    ByVal MenuText As String, _
                                    ByVal Handler As Act.UI.CommandHandler, _
                                    ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Exit Sub

            Dim ACT_BTN As New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
            ACT_BTN.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Group
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Add(ACT_BTN)

        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuTop", ex) ' Rethrow Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds Handler to a URN only when the bar already has an item with that URN, which lets the
    ''' caller handle a host menu item without adding one. The item itself is not changed.
    ''' </summary>
    Public Shared Sub MonitorMenuItem(ByVal URN As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Exit Sub
            Dim ACT_MENU As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(URN)
            If Not ACT_MENU Is Nothing Then ACTAPP.RegisterCommand(URN, Handler)

        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MonitorMenuItem", ex) ' Rethrow Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unbinds the URN's command only when the item is still on the bar. With a missing bar or
    ''' item, nothing is revoked.
    ''' </summary>
    Public Shared Sub MonitorMenuItemRevoke(ByVal URN As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Exit Sub
            Dim ACT_MENU As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(URN)
            If Not ACT_MENU Is Nothing Then ACTAPP.RevokeCommand(URN)

        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MonitorMenuItem", ex) ' Rethrow Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the host's menu item and puts a copy at the same index. The copy's URN is
    ''' "GALLANEX:" plus OldURN and it is registered to Handler. The host's own command stays
    ''' registered, and RestoreMenuItem can undo the change. The copy takes MenuText as its text
    ''' (the original's text when MenuText is empty) and the original's tooltip, images and flags.
    ''' </summary>
    Public Shared Sub ReplaceMenuItem(ByVal OldURN As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Exit Sub
            Dim ACT_MENU As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(OldURN)

            If Not ACT_MENU Is Nothing Then
                ' Read before the original is hidden. It is the zero-based index among the
                ' parent's sub-items, or -1 when GetMenuPosition finds no match.
                Dim iPosition As Integer = GetMenuPosition(OldURN, ACTAPP)

                ' The copy's URN is the host URN with "GALLANEX:" in front. RestoreMenuItem,
                ' RenameURN and RemoveMenuItem rebuild this same string to find the copy later.
                Dim GallanexURN As Object = "GALLANEX:" & OldURN

                ' In VB, "MenuText = Nothing" is True for both Nothing and an empty string, so
                ' either one keeps the original's text.
                Dim ACT_BTN As New Act.UI.Core.CommandBarButton(ACT_MENU.Text, IIf(MenuText = Nothing, ACT_MENU.Text, MenuText), Nothing, GallanexURN, Nothing, Nothing)
                ACT_BTN.AllowCustomization = ACT_MENU.AllowCustomization
                ACT_BTN.ControlAlignment = ACT_MENU.ControlAlignment
                ACT_BTN.ControlType = ACT_MENU.ControlType
                ACT_BTN.DisplayStyle = ACT_MENU.DisplayStyle
                ACT_BTN.Enabled = ACT_MENU.Enabled
                ACT_BTN.HasSeparator = ACT_MENU.HasSeparator
                ACT_BTN.Icon = ACT_MENU.Icon
                ACT_BTN.IsCollapsible = ACT_MENU.IsCollapsible
                ACT_BTN.LargeImage = ACT_MENU.LargeImage
                ' Parent is copied along with the other display properties before the button is
                ' inserted into the real parent below.
                ACT_BTN.Parent = ACT_MENU.Parent
                ACT_BTN.SmallImage = ACT_MENU.SmallImage
                ACT_BTN.Text = IIf(MenuText = Nothing, ACT_MENU.Text, MenuText)
                ACT_BTN.ToolTip = ACT_MENU.ToolTip

                ' The original is only hidden, not removed, so its position and its own command
                ' binding survive for RestoreMenuItem.
                HideMenuItem(OldURN, ACTAPP)
                ' Like OldURN itself, the parent URN is found by cutting at the last "/".
                Dim ACT_MENUParent As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(OldURN))
                ACTAPP.RegisterCommand(GallanexURN, Handler)
                ' If the original was the third sub-item, iPosition is 2 and the copy is added
                ' with index 2. When the original was not found, the copy goes at index 0.
                If iPosition = -1 Then
                    ACT_MENUParent.AddSubItem(ACT_BTN, 0)
                Else
                    ACT_MENUParent.AddSubItem(ACT_BTN, iPosition)
                End If

                ' Shortcut keys are copied only when the original has one, two or three of them.
                ' With none, or more than three, the copy gets no shortcut keys.
                Select Case ACT_MENU.ShortcutKeys.Length
                    Case 1
                        ' The shortcut keys are set on the item found again by its URN, after it
                        ' has been added to the bar, rather than on ACT_BTN before insertion.
                        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GallanexURN).ShortcutKeys = New Windows.Forms.Keys() {CType(ACT_MENU.ShortcutKeys(0), Windows.Forms.Keys)}
                    Case 2
                        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GallanexURN).ShortcutKeys = New Windows.Forms.Keys() {CType(ACT_MENU.ShortcutKeys(0), Windows.Forms.Keys), CType(ACT_MENU.ShortcutKeys(1), Windows.Forms.Keys)}
                    Case 3
                        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GallanexURN).ShortcutKeys = New Windows.Forms.Keys() {CType(ACT_MENU.ShortcutKeys(0), Windows.Forms.Keys), CType(ACT_MENU.ShortcutKeys(1), Windows.Forms.Keys), CType(ACT_MENU.ShortcutKeys(2), Windows.Forms.Keys)}

                End Select

            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:ReplaceMenuItem", ex) ' Rethrow Exception
        End Try
    End Sub


    ''' <summary>
    ''' Undoes ReplaceMenuItem by making the original visible again and then removing the
    ''' "GALLANEX:" copy. The removal runs even when the original is missing.
    ''' </summary>
    Public Shared Sub RestoreMenuItem(ByVal OldURN As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Exit Sub
            Dim ACT_MENU As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(OldURN)
            If Not ACT_MENU Is Nothing Then
                ACT_MENU.IsVisible = True
            End If
            Dim GallanexURN As Object = "GALLANEX:" & OldURN
            ' RemoveMenuItem revokes the copy's command, strips the nine-character prefix to find
            ' the parent and takes the copy out of it. A second restore finds no copy and only
            ' revokes again.
            RemoveMenuItem(GallanexURN, ACTAPP)
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RestoreMenuItem", ex) ' Rethrow Exception
        End Try
    End Sub

    ''' <summary>
    ''' Zero-based index of URN among its parent's sub-items, compared without regard to case, with
    ''' hidden items counted too. For sub-items a, b and URN the result is 2. A missing parent makes
    ''' SubItems throw, and because there is no Try here the error reaches the caller as it is.
    ''' </summary>
    Public Shared Function GetMenuPosition(ByVal URN As String, ByVal ACTAPP As Act.UI.ActApplication) As Integer
        If (ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing) Then Return -1
        Dim count As Integer = 0
        Dim position As Integer = -1
        For Each ACTBTN As Act.UI.Core.CommandBarControl In ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(URN)).SubItems
            ' Command is compared through ToString, so any command value is turned into its text
            ' before the lower-case comparison.
            If ACTBTN.Command.ToString.ToLower = URN.ToLower Then position = count : Exit For
            count += 1
        Next
        Return position
    End Function

    ''' <summary>
    ''' Sets the menu item's text to "&amp;" plus ButtonText, which makes the first letter the
    ''' access key ("Reports" becomes "&amp;Reports"), and sets the tooltip to the plain text. The
    ''' nav bar item named NavBarurn then gets an icon built from its own Image with a plus sign
    ''' painted on.
    ''' </summary>
    Public Shared Sub UpdateNavBarItemApplyPlusSign(ByVal urn As String, ByVal NavBarurn As String, ByVal ButtonText As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn).Text = "&" & ButtonText
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn).ToolTip = ButtonText
            ' Blah starts as a plain Object. If no "NavBar" control is found, the late-bound
            ' Blah.Icon call below throws and the error is swallowed.
            Dim Blah As New Object
            If Not FindControl("NavBar", ACTAPP) Is Nothing Then
                ' ExpandedPanel and SubItems are resolved late on the found control, so a control
                ' of a different shape fails at run time.
                Blah = CType(FindControl("NavBar", ACTAPP), Object).ExpandedPanel.SubItems.Item(NavBarurn)
            End If

            ' The item's current Image is drawn on by PaintGallanexPlusSign and converted into the
            ' icon that replaces the old one.
            Blah.Icon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(Gallanex.Common.Utilities.Images.PaintGallanexPlusSign(Blah.Image))
        Catch ex As ArgumentOutOfRangeException
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Same menu text and tooltip update as UpdateNavBarItemApplyPlusSign. The nav bar item's icon,
    ''' though, is replaced by the cIcon supplied by the caller.
    ''' </summary>
    Public Shared Sub UpdateNavBarItem(ByVal urn As String, ByVal NavBarurn As String, ByVal ButtonText As String, ByVal cIcon As System.Drawing.Icon, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn).Text = "&" & ButtonText
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn).ToolTip = ButtonText
            Dim Blah As New Object
            If Not FindControl("NavBar", ACTAPP) Is Nothing Then
                Blah = CType(FindControl("NavBar", ACTAPP), Object).ExpandedPanel.SubItems.Item(NavBarurn)
            End If

            ' "cIcon Is Nothing = False" reads as "cIcon is not Nothing". With no icon given, only
            ' the menu text and tooltip change.
            If cIcon Is Nothing = False Then
                ' The icon is replaced only when cIcon is given and "Gallanex.UI.Impact.v5.dll"
                ' is not in the Plugins folder under the startup path.
                If System.IO.File.Exists(Application.StartupPath & "\Plugins\" & "Gallanex.UI.Impact.v5.dll") = False Then Blah.Icon = cIcon
            End If
        Catch ex As ArgumentOutOfRangeException
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Toolbar Functions "

    ''' <summary>
    ''' ToolbarName is compared with the upper-cased bar name in the Select Case, so it must be
    ''' passed in upper case to match. Only the first bar whose name contains "TOOLBAR" and matches
    ''' it gets the button.
    ''' </summary>
    Public Shared Sub AddToolBarItem(ByVal ToolbarName As String, _
                                    ByVal urn As String, _
                                    ByVal MenuText As String, _
                                    ByVal Handler As Act.UI.CommandHandler, _
                                    ByVal InvImageLg As System.Drawing.Image, _
                                    ByVal InvImageSm As System.Drawing.Image, _
                                    ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            Dim sMenuText As String = MenuText
            ' The button carries MenuText as both text and tooltip and both images, but it is
            ' forced to text-only display.
            Dim ACT_BTN As New Act.UI.Core.CommandBarButton(sMenuText, sMenuText, Nothing, urn, InvImageLg, InvImageSm)
            ACT_BTN.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text
            ' Removes this urn from every toolbar and revokes its command before registering the
            ' new handler, so each call leaves exactly one binding.
            RemoveToolBarItem(urn, ACTAPP)
            ACTAPP.RegisterCommand(urn, Handler)
            For Each Barr As Act.UI.Core.CommandBar In ACTAPP.Explorer.CommandBarCollection
                If Barr.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                    Select Case Barr.Name.ToUpper
                        Case ToolbarName
                            Barr.ControlCollection.Add(ACT_BTN)
                            ' The button is hidden and shown again, and pending window messages
                            ' are processed, before the loop exits after the first matching bar.
                            ACT_BTN.IsVisible = False
                            ACT_BTN.IsVisible = True
                            Application.DoEvents()
                            Exit For
                    End Select
                End If

            Next

        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddToolBarItem", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes DisplayStyle 1 to the overload below, which in turn adds Position -1.
    ''' </summary>
    Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, _
        ByVal sURN As String, _
        ByVal MenuText As String, _
        ByVal ToolTipText As String, _
        ByVal smBitMap16 As System.Drawing.Image, _
        ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean)
        AddToolBarItem(sToolBarName, sURN, MenuText, ToolTipText, smBitMap16, smBitMap32, HostApplication, RemoveFirstIfExists, 1)

    End Sub

    ''' <summary>
    ''' Passes Position -1, which appends the button without reordering the toolbar.
    ''' </summary>
    Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, _
        ByVal sURN As String, _
        ByVal MenuText As String, _
        ByVal ToolTipText As String, _
        ByVal smBitMap16 As System.Drawing.Image, _
        ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean, ByVal DisplayStyle As Integer)
        AddToolBarItem(sToolBarName, sURN, MenuText, ToolTipText, smBitMap16, smBitMap32, HostApplication, RemoveFirstIfExists, DisplayStyle, -1)

    End Sub


    ''' <summary>
    ''' Unlike the first AddToolBarItem, this overload never calls RegisterCommand, so the caller
    ''' must bind sURN's command. When RemoveFirstIfExists is True, an existing button is removed
    ''' and its command revoked first.
    ''' </summary>
    Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, _
        ByVal sURN As String, _
        ByVal MenuText As String, _
        ByVal ToolTipText As String, _
        ByVal smBitMap16 As System.Drawing.Image, _
        ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean, ByVal DisplayStyle As Integer, ByVal Position As Integer)
        Try
            If RemoveFirstIfExists Then
                If HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(sURN) Then
                    Dim ACT_BTNRemove As Act.UI.Core.CommandBarControl = HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection(sURN)
                    HostApplication.RevokeCommand(sURN)
                    HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Remove(ACT_BTNRemove)
                End If
            End If

            ' Without removal, a button that already has this URN is kept as it is and the call
            ' ends.
            If HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(sURN) Then
                Exit Sub
            End If

            ' The constructor takes the 32-pixel image before the 16-pixel one.
            Dim ACT_BTN As New Act.UI.Core.CommandBarButton(MenuText, ToolTipText, Nothing, sURN, smBitMap32, smBitMap16)
            ACT_BTN.DisplayStyle = DisplayStyle
            If Position = -1 Then
                'position will stay the same
                Dim objCommandControlsType As Type = HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.GetType
                ' Looks for an Add(CommandBarButton, Boolean) overload on the collection's runtime
                ' type and invokes it with True when present. Otherwise the plain Add is used.
                Dim mtHasAddMethod As Reflection.MethodInfo = objCommandControlsType.GetMethod("Add", New Type() {GetType(Act.UI.Core.CommandBarButton), GetType(Boolean)})
                If Not mtHasAddMethod Is Nothing Then
                    mtHasAddMethod.Invoke(HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection, New Object() {ACT_BTN, True})
                Else
                    HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Add(ACT_BTN)
                End If

            Else
                'Move Buttons Around 
                Dim CurrentPosition As Integer = 0
                ' The current controls are copied into a list first, because each one is removed
                ' and added back to the live collection below.
                Dim ButtonsInCurrentOrder As New ArrayList
                For Each Butt As Object In HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection
                    ButtonsInCurrentOrder.Add(Butt)
                Next

                ' Position is one-based. Every old button is moved to the end in turn, and the new
                ' button is appended just before the one at index Position - 1 is moved. For
                ' B0..B3 with Position 2 the result is B0, New, B1, B2, B3. Position 0, or a value
                ' larger than the button count, never adds the button.
                For Each Butt As Object In ButtonsInCurrentOrder

                    If CurrentPosition = Position - 1 Then
                        ' Guards against adding the new button twice, although the index test can
                        ' match only once.
                        If Not HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(ACT_BTN.Command) Then
                            Dim objCommandControlsType As Type = HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.GetType
                            Dim mtHasAddMethod As Reflection.MethodInfo = objCommandControlsType.GetMethod("Add", New Type() {GetType(Act.UI.Core.CommandBarButton), GetType(Boolean)})
                            If Not mtHasAddMethod Is Nothing Then
                                mtHasAddMethod.Invoke(HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection, New Object() {ACT_BTN, True})
                            Else
                                HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Add(ACT_BTN)
                            End If
                        End If
                    End If
                    ' Moving every button, not only those after the insertion point, keeps the old
                    ' relative order around the new button.
                    MoveToolBarItem(HostApplication.Explorer.CommandBarCollection.Item(sToolBarName), Butt)

                    CurrentPosition += 1
                Next


            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddToolBarItem", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Derives three URNs from sURNCore, with "x" giving "x_DetailsView", "x_SplitView" and
    ''' "x_ListView", and adds image-only Details, Split and List buttons that all share the same
    ''' two images. Commands are not registered here, and a Details button that already exists ends
    ''' the call.
    ''' </summary>
    Public Shared Sub AddToolBarItemForSplit(ByVal sToolBarName As String, ByVal sURNCore As String, ByVal smBitMap16 As Image, ByVal smBitMap32 As Image, ByVal HostApplication As Act.UI.ActApplication)

        Try
            'Define urns

            Dim sURNDetail As String = sURNCore & "_DetailsView"
            Dim sURNSplit As String = sURNCore & "_SplitView"
            Dim sURNList As String = sURNCore & "_ListView"


            If HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(sURNDetail) Then
                Exit Sub
            End If

            Dim ACTANDBTN As New Act.UI.Core.CommandBarButton("Details", "Details", Nothing, sURNDetail, smBitMap32, smBitMap16)
            Dim ACTORBTN As New Act.UI.Core.CommandBarButton("Split", "Split", Nothing, sURNSplit, smBitMap32, smBitMap16)
            Dim ACTDELETEBTN As New Act.UI.Core.CommandBarButton("List", "List", Nothing, sURNList, smBitMap32, smBitMap16)

            ACTANDBTN.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Image
            ACTORBTN.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Image
            ACTDELETEBTN.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Image

            'Move Buttons Around - Delete all and then add remaining stuff then add our 3 
            Dim CurrentPosition As Integer = 0
            Dim ActBTNSInCurrentOrder As New ArrayList
            Dim GreyedBTNSInCurrentOrder As New ArrayList

            ' Controls whose command is "DD" are left out of the list and are never moved, so they
            ' end up ahead of everything else. The command property is read late-bound.
            For Each oCommandControls As Object In HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection
                If oCommandControls.command = "DD" Then
                Else
                    If oCommandControls.command <> "DD" Then
                        ActBTNSInCurrentOrder.Add(oCommandControls)
                    End If
                End If
            Next

            For Each Butt As Object In ActBTNSInCurrentOrder

                ' On the first pass the three buttons are appended, and every listed control is
                ' then moved behind them. A toolbar holding only "DD" controls, or none at all,
                ' leaves the loop empty, so the three buttons are never added.
                If CurrentPosition = 0 Then

                    If Not HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(ACTANDBTN.Command) Then
                        HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Add(ACTANDBTN)
                    End If
                    If Not HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(ACTORBTN.Command) Then
                        HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Add(ACTORBTN)
                    End If
                    If Not HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(ACTDELETEBTN.Command) Then
                        HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Add(ACTDELETEBTN)
                    End If
                End If

                ' For A, DD, C this gives DD, Details, Split, List, A, C.
                MoveToolBarItem(HostApplication.Explorer.CommandBarCollection(sToolBarName), Butt)

                CurrentPosition += 1
            Next


        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddToolBarItemForSplit", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same one-based positioning as the main AddToolBarItem to a WinForms ToolStrip.
    ''' With RemoveFirstIfExists False and the item already present, nothing changes. Errors are
    ''' wrapped under the "AddToolBarItem" tag.
    ''' </summary>
    Public Shared Sub AddToolStripItem(ByVal toolstrip As ToolStrip, ByVal toolstripItem As ToolStripItem, ByVal RemoveFirstIfExists As Boolean, ByVal Position As Integer)
        Try
            If RemoveFirstIfExists Then
                If toolstrip.Items.Contains(toolstripItem) Then
                    toolstrip.Items.Remove(toolstripItem)
                End If
            End If

            If toolstrip.Items.Contains(toolstripItem) Then
                Exit Sub
            End If
            If Position = -1 Then
                'position will stay the same
                toolstrip.Items.Add(toolstripItem)
            Else
                'Move Buttons Around 
                Dim CurrentPosition As Integer = 0
                Dim ButtonsInCurrentOrder As New ArrayList
                For Each Butt As Object In toolstrip.Items
                    ButtonsInCurrentOrder.Add(Butt)
                Next

                For Each Butt As Object In ButtonsInCurrentOrder

                    If CurrentPosition = Position - 1 Then
                        If Not toolstrip.Items.Contains(toolstripItem) Then
                            Dim objCommandControlsType As Type = toolstrip.Items.GetType
                            ' When the collection type has no Add(CommandBarButton, Boolean)
                            ' overload, the lookup returns Nothing and plain Items.Add is used.
                            Dim mtHasAddMethod As Reflection.MethodInfo = objCommandControlsType.GetMethod("Add", New Type() {GetType(Act.UI.Core.CommandBarButton), GetType(Boolean)})
                            If Not mtHasAddMethod Is Nothing Then
                                mtHasAddMethod.Invoke(toolstrip.Items, New Object() {toolstripItem, True})
                            Else
                                toolstrip.Items.Add(toolstripItem)
                            End If
                        End If
                    End If
                    ' Each existing item goes to the end in its old order, which places the new
                    ' item at index Position - 1 once the loop ends.
                    MoveToolStripItem(toolstrip, Butt)

                    CurrentPosition += 1
                Next
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddToolBarItem", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removing the item and adding it back moves it to the end of the strip, which is what the
    ''' reordering loop in AddToolStripItem relies on.
    ''' </summary>
    Public Shared Sub MoveToolStripItem(ByVal toolstrip As ToolStrip, ByVal toolbarItem As Object)
        Try
            toolstrip.Items.Remove(toolbarItem)
            toolstrip.Items.Add(toolbarItem)
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MoveToolStripItem", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves a control to the end of the bar by removing it and adding it again. A value that is
    ''' not a CommandBarControl makes CType throw, and the caller receives the wrapped exception.
    ''' </summary>
    Public Shared Sub MoveToolBarItem(ByVal CommandBar As Act.UI.Core.CommandBar, ByVal Toolbar As Object)
        Try
            CommandBar.ControlCollection.Remove(CType(Toolbar, Act.UI.Core.CommandBarControl))
            CommandBar.ControlCollection.Add(CType(Toolbar, Act.UI.Core.CommandBarControl))
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MoveToolBarItem", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Revokes the command, then removes this urn from every bar whose name contains "TOOLBAR" in
    ''' any case, not only from one named toolbar.
    ''' </summary>
    Public Shared Sub RemoveToolBarItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            ACTAPP.RevokeCommand(urn)
            For Each Barr As Act.UI.Core.CommandBar In ACTAPP.Explorer.CommandBarCollection
                If Barr.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                    Dim cmd As Act.UI.Core.CommandBarControl = Barr.ControlCollection.Item(urn)
                    If Not cmd Is Nothing Then Barr.ControlCollection.Remove(cmd)
                End If

            Next
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveToolBarItem", ex) ' Rethrow Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only hides the controls on the matching toolbar. They stay in the collection and their
    ''' commands stay registered. ToolbarName has to be upper case to match the Case.
    ''' </summary>
    Public Shared Sub RemoveALLToolBarItems(ByVal ToolbarName As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            For Each Barr As Act.UI.Core.CommandBar In ACTAPP.Explorer.CommandBarCollection
                If Barr.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                    Select Case Barr.Name.ToUpper
                        Case ToolbarName
                            For Each ACTBTN As Act.UI.Core.CommandBarControl In Barr.ControlCollection
                                ACTBTN.IsVisible = False
                            Next
                    End Select
                End If

            Next
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveALLToolBarItems", ex) ' Rethrow Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first control on the matching toolbar whose Command equals CommnandBarName, or
    ''' Nothing when none matches. ToolbarName must be upper case, and a failure becomes an
    ''' ACTCustomException that carries only the message text.
    ''' </summary>
    Public Shared Function GetToolBarinACT(ByVal ToolbarName As String, ByVal CommnandBarName As String, ByVal ACTAPP As Act.UI.ActApplication) As Act.UI.Core.CommandBarControl
        Try
            For Each Barr As Act.UI.Core.CommandBar In ACTAPP.Explorer.CommandBarCollection
                If Barr.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                    Select Case Barr.Name.ToUpper
                        Case ToolbarName
                            For Each ACTBTN As Act.UI.Core.CommandBarControl In Barr.ControlCollection

                                If ACTBTN.Command = CommnandBarName Then
                                    Return ACTBTN
                                End If

                            Next

                    End Select
                End If
            Next

        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("GetToolBarinACT: " & ex.Message)
        End Try
        Return Nothing
    End Function
#End Region

#Region " Find Control "

    ''' <summary>
    ''' Searches depth first, parents before children, and returns the first control whose ToString
    ''' text equals ControlType without regard to case. The whole text must match, unlike the
    ''' StartsWith test in the Show methods.
    ''' </summary>
    Public Shared Function FindControlByToString(ByVal ControlType As String, ByVal CurrentControl As Control) As Control

        Dim tempCTRL As Control
        Try
            For Each tempCTRL In CurrentControl.Controls
                If tempCTRL.ToString.ToUpper = ControlType.ToUpper Then
                    Return tempCTRL
                Else
                    ' The loop variable is reused to hold the recursive result. The next iteration
                    ' overwrites it, so this does not upset the enumeration.
                    tempCTRL = FindControlByToString(ControlType, tempCTRL)
                    If Not tempCTRL Is Nothing Then
                        Return tempCTRL
                    End If
                End If
            Next

        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("FindControlbyType: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first, case-insensitive search by Name that returns the first match at any depth.
    ''' There is no Nothing check on CurrentControl, so a Nothing start throws and surfaces as an
    ''' ACTCustomException.
    ''' </summary>
    Public Shared Function FindControl(ByVal ControlName As String, ByVal CurrentControl As Control) As Control

        Dim tempCTRL As Control
        Try
            For Each tempCTRL In CurrentControl.Controls
                If tempCTRL.Name.ToUpper = ControlName.ToUpper Then
                    Return tempCTRL
                Else
                    tempCTRL = FindControl(ControlName, tempCTRL)
                    If Not tempCTRL Is Nothing Then
                        Return tempCTRL
                    End If
                End If

            Next

        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("FindControl: " & ex.Message)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Matches on Control.ProductName, which comes from the assembly that defines each control, so
    ''' it finds the first control, searching depth first, that belongs to a given product's
    ''' assembly. A Nothing start returns Nothing.
    ''' </summary>
    Public Shared Function FindControlByProductName(ByVal ProductName As String, ByVal CurrentControl As Control) As Control
        Dim tempCTRL As Control
        Try
            If Not CurrentControl Is Nothing Then

                For Each tempCTRL In CurrentControl.Controls
                    If tempCTRL.ProductName.ToUpper = ProductName.ToUpper Then
                        Return tempCTRL
                    Else
                        tempCTRL = FindControlByProductName(ProductName, tempCTRL)
                        If Not tempCTRL Is Nothing Then
                            Return tempCTRL
                        End If
                    End If

                Next
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("FindControlByProductName: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same search as FindControl, except that a Nothing start, including one reached during
    ''' recursion, returns Nothing instead of throwing.
    ''' </summary>
    Public Shared Function FindControlByName(ByVal Name As String, ByVal CurrentControl As Control) As Control
        Dim tempCTRL As Control
        Try
            If Not CurrentControl Is Nothing Then

                For Each tempCTRL In CurrentControl.Controls
                    If tempCTRL.Name.ToUpper = Name.ToUpper Then
                        Return tempCTRL
                    Else
                        tempCTRL = FindControlByName(Name, tempCTRL)
                        If Not tempCTRL Is Nothing Then
                            Return tempCTRL
                        End If
                    End If

                Next
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("FindControlByName: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first search that returns the first control whose Text equals the given text without
    ''' regard to case. A Nothing start returns Nothing.
    ''' </summary>
    Public Shared Function FindControlByText(ByVal Text As String, ByVal CurrentControl As Control) As Control
        Dim tempCTRL As Control
        Try
            If Not CurrentControl Is Nothing Then

                For Each tempCTRL In CurrentControl.Controls
                    If tempCTRL.Text.ToUpper = Text.ToUpper Then
                        Return tempCTRL
                    Else
                        tempCTRL = FindControlByText(Text, tempCTRL)
                        If Not tempCTRL Is Nothing Then
                            Return tempCTRL
                        End If
                    End If

                Next
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("FindControlByText: " & ex.Message)
        End Try
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Sets both the host item and any "GALLANEX:" copy made by ReplaceMenuItem, so a replaced
    ''' item shows the same label. lOriginal True applies strOriginal, False applies strNew. The
    ''' tooltip drops "&amp;": "Co&amp;ntacts" becomes "Contacts". A missing "Connected Menus"
    ''' ends in a logged exception.
    ''' </summary>
    Public Shared Sub RenameURN(ByVal URN As String, ByVal strOriginal As String, ByVal strNew As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
        Dim ACT_BTN As Act.UI.Core.CommandBarControl
        Try
            ' A missing "Connected Menus" bar throws on this first lookup, so neither the original
            ' nor the copy is renamed.
            ACT_BTN = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(URN)
            If Not ACT_BTN Is Nothing Then
                If lOriginal Then
                    ACT_BTN.Text = strOriginal
                    ACT_BTN.ToolTip = strOriginal.Replace("&", "")
                Else
                    ACT_BTN.Text = strNew
                    ACT_BTN.ToolTip = strNew.Replace("&", "")
                End If
            End If

            'rename replacement menu items
            ACT_BTN = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item("GALLANEX:" & URN)
            ' This lookup does not depend on the first one, so the copy is renamed even when the
            ' host item is absent.
            If Not ACT_BTN Is Nothing Then
                If lOriginal Then
                    ACT_BTN.Text = strOriginal
                    ACT_BTN.ToolTip = strOriginal.Replace("&", "")
                Else
                    ACT_BTN.Text = strNew
                    ACT_BTN.ToolTip = strNew.Replace("&", "")
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RenameURN")
        End Try
    End Sub
    ''' <summary>
    ''' Each call pairs one host menu URN with its stock label and a label built from NewMenuText,
    ''' some using the SingularToPlural form. For NewMenuText "Client", the new-contact item becomes
    ''' "&amp;New Client", and lOriginal True puts back "&amp;New Contact".
    ''' </summary>
    Public Shared Sub RenameCONTACTMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

        RenameURN("act-ui://com.act/application/menu/view/contactdetail", "Co&ntacts", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/allcontacts", "&All Contacts", "&All " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/contact", "Co&ntacts...", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText) & "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/contactactivity", "Contact Activit&y...", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText) & " Activit&y...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/ContactsByAccess", "&Contact By Access...", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText) & " By Access...", ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/contact", "&Contacts", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/new", "&New Contact", "&New " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/duplicate", "Duplicat&e Contact", "Duplicat&e " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/delete", "&Delete Contact", "&Delete " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess", "Edit &Contact Access", "Edit &" & NewMenuText & "  Access", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess/makecontactspublic", "Make Contact &Public", "Make " & NewMenuText & " &Public", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess/makecontactsprivate", "&Make Contact Private", "&Make " & NewMenuText & " Private", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/updatelinkedcontact", "Update Lin&ked Contact", "Update Lin&ked " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/addsecondarycontact", "New &Secondary Contact", "New &Secondary " & NewMenuText, ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/group/company/updatelinkedcontacts", "Update Lin&ked Contacts...", "Update Lin&ked " & NewMenuText & "...", ACTAPP, lOriginal)

        ' The singular NewMenuText is used here, so the list view label reads "Client &List" for
        ' "Client".
        RenameURN("act-ui://com.act/application/menu/view/contactlist", "Contact &List", NewMenuText & " &List", ACTAPP, lOriginal)
    End Sub

    ''' <summary>
    ''' NewCompanyMenuText is used only where a label names companies: the Groups/Companies tab item
    ''' and the convert-to-company item.
    ''' </summary>
    Public Shared Sub RenameGROUPMenuAndView(ByVal NewMenuText As String, ByVal NewCompanyMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

        RenameURN("act-ui://com.act/application/menu/view/group", "&Groups", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/groupcompanytab", "Groups/Companies Tab", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText) & "/" & Gallanex.Common.Utilities.Strings.SingularToPlural(NewCompanyMenuText) & " Tab", ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/lookup/group", "&Groups", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/group/all", "&All Groups", "&All " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/saveasgroup", "Save &Lookup as Group...", "Save &Lookup as " & NewMenuText & "...", ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/group", "&Groups", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        ' The new label takes NewCompanyMenuText as it is, while the tab label above uses its
        ' plural.
        RenameURN("act-ui://com.act/application/menu/group/convert", "Convert &To Company...", "Convert &To " & NewCompanyMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/insertnote", "Insert Group &Note...", "Insert " & NewMenuText & " &Note...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/membership", "&Groups Membership", "&" & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText) & " Membership", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/move", "&Move Group...", "&Move " & NewMenuText & "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/newgroup", "New Grou&p", "New " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/recordhistory", "&Record Group History...", "&Record " & NewMenuText & " History...", ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/view/grouplist", "Group Li&st", NewMenuText & " Li&st", ACTAPP, lOriginal)

    End Sub

    ''' <summary>
    ''' NewContactMenuText fills the labels that name contacts. It is used in plural form only for
    ''' the add/remove item.
    ''' </summary>
    Public Shared Sub RenameCOMPANYMenuAndView(ByVal NewMenuText As String, ByVal NewContactMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

        RenameURN("act-ui://com.act/application/menu/view/company", "Com&panies", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/lookup/companies", "&Companies", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/companies/all", "&All Companies", "&All " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/saveascompany", "Save &Lookup as Companies...", "Save &Lookup as " & NewMenuText & "...", ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/group/company", "&Companies", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/insertnote", "Insert Company &Note...", "Insert " & NewMenuText & " &Note...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/membership", "&Company Membership", "&" & NewMenuText & " Membership", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/addcontact", "&Add/remove Contacts...", "&Add/remove " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewContactMenuText) & "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/addselected", "Add &Selected to Company", "Add &Selected to " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/move", "&Move Company...", "&Move " & NewMenuText & "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/newcompany", "New Company", "New " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/company/recordhistory", "&Record Company History...", "&Record " & NewMenuText & " History...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/linktocompany", "L&ink to Company...", "L&ink to " & NewMenuText & "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/unlinkfromcompany", "Unlink fr&om Company...", "Unlink fr&om " & NewMenuText & "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/updatelinkedcontacts", "Update Lin&ked Contacts....", "Update Lin&ked " & NewContactMenuText & "...", ACTAPP, lOriginal)

        RenameURN("act-ui://com.act/application/menu/group/company/createcontactfrom", "Create Con&tact from Company", "Create " & NewContactMenuText & " from " & NewMenuText & "", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/createcompanyfrom", "Create Com&pany from Contact", "Create " & NewMenuText & " from " & NewContactMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/companylist", "Group Li&st", NewMenuText & " Li&st", ACTAPP, lOriginal)

    End Sub

    ''' <summary>
    ''' Renames only the task list view item: "Task List", or NewMenuText followed by " List".
    ''' </summary>
    Public Shared Sub RenameTASKMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

        RenameURN("act-ui://com.act/application/menu/view/tasklist", "Task List", NewMenuText & " List", ACTAPP, lOriginal)

    End Sub

    ''' <summary>
    ''' Most labels take NewMenuText or its plural. The quote item's new label is the fixed text
    ''' "Create Document...", which does not depend on NewMenuText.
    ''' </summary>
    Public Shared Sub RenameOPPORTUNITYMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

        RenameURN("act-ui://com.act/application/menu/view/opportunitylist", "Opportunity List", NewMenuText & " List", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/opportunitytab", "Opportunities", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/filteractivities", "&Filter Opportunities", "&Filter " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/opportunities", "Opport&unities", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/opportunities/allopportunities", "&All Opportunities", "&All " & Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity", "&Opportunities", Gallanex.Common.Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/createquote", "Create &Quote", "Create Document...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/deleteopportunity", "&Delete Opportunity", "&Delete " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/editopportunity", "&Edit Opportunity", "&Edit " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/newopportunity", "&New Opportunity", "&New " & NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/pipeline", "Opportunity &Pipeline...", NewMenuText & " &Pipeline...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/salesgraph", "Opportunity &Graph...", NewMenuText & " &Graph...", ACTAPP, lOriginal)

    End Sub
    ''' <summary>
    ''' Renames pages of the first control named "Tabs" under the application whose Name matches
    ''' TabName without regard to case. Once AddGallanexTab has copied the pages, that original
    ''' control is hidden and its copies keep the Text they had when copied, so this change does not
    ''' reach the visible tabs.
    ''' </summary>
    Public Shared Sub RenameTABS(ByVal TabName As String, ByVal strOriginal As String, ByVal strNew As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
        Dim TAB_Contact As TabControl
        Dim TAB_Contactpage As TabPage

        Try
            If ACTAPP Is Nothing Then Exit Sub
            TAB_Contact = CType(FindControl("Tabs", ACTAPP), TabControl)
            If TAB_Contact Is Nothing Then Exit Sub

            For Each TAB_Contactpage In TAB_Contact.TabPages
                If TabName.ToUpper = TAB_Contactpage.Name.ToUpper Then
                    If lOriginal Then
                        TAB_Contactpage.Text = strOriginal
                    Else
                        TAB_Contactpage.Text = strNew
                    End If
                End If
            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RenameTABS")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a top-level menu titled with the plural of the cleaned view name, with New, Modify and
    ''' Delete items all bound to the same Handler. No check is made for an existing menu of the
    ''' same name first, and the top-level URN itself gets no command.
    ''' </summary>
    Public Shared Sub AddMenuCustomViewToTopLevel(ByVal CustomViewName As String, ByVal sEntityName As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
        Dim win_mnu As Act.UI.Core.CommandBarControl
        Dim new_mnu As Act.UI.Core.CommandBarControl
        Dim mod_mnu As Act.UI.Core.CommandBarControl
        Dim del_mnu As Act.UI.Core.CommandBarControl

        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Exit Sub
            ' In VB this comparison is True for both Nothing and an empty string, so either one
            ' ends the call.
            If CustomViewName = Nothing Then Exit Sub

            ' Cleaning "sales order" gives "Sales-Order", so the top-level URN ends in
            ' "/menu/Sales-Order". RemoveMenuCustomView cleans the name the same way to find it
            ' again.
            CustomViewName = CustomViewNameCleaned(CustomViewName)

            Dim PluralName As String = Gallanex.Common.Utilities.Strings.SingularToPlural(CustomViewName)

            win_mnu = New Act.UI.Core.CommandBarButton(PluralName, PluralName & " menu", Nothing, "act-ui://com.act/application/menu/" & CustomViewName)
            win_mnu.Parent = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection

            'add on custom views container
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Add(win_mnu)

            ' The sub-item URNs are built from sEntityName, not from the view name: "Order" gives
            ' ".../menu/Order/New:Order". GetParentControlURN on these URNs therefore points at
            ' ".../menu/Order", not at the menu they are added to.
            new_mnu = New Act.UI.Core.CommandBarButton("New " & CustomViewName & "...", "New " & CustomViewName, Nothing, "act-ui://com.act/application/menu/" & sEntityName & "/New:" & sEntityName)
            mod_mnu = New Act.UI.Core.CommandBarButton("Modify " & CustomViewName & "...", "Modify " & CustomViewName, Nothing, "act-ui://com.act/application/menu/" & sEntityName & "/Modify:" & sEntityName)
            del_mnu = New Act.UI.Core.CommandBarButton("Delete " & CustomViewName & "...", "Delete " & CustomViewName, Nothing, "act-ui://com.act/application/menu/" & sEntityName & "/Delete:" & sEntityName)

            ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" & sEntityName & "/New:" & sEntityName, Handler)
            ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" & sEntityName & "/Modify:" & sEntityName, Handler)
            ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" & sEntityName & "/Delete:" & sEntityName, Handler)

            win_mnu.AddSubItem(new_mnu)
            win_mnu.AddSubItem(mod_mnu)
            win_mnu.AddSubItem(del_mnu)
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuCustomView", ex) ' Rethrow Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cleans the name as AddMenuCustomViewToTopLevel does to rebuild the same top-level URN. It
    ''' then revokes every sub-item's command and the top-level command, hides the menu and removes
    ''' it from the bar.
    ''' </summary>
    Public Shared Sub RemoveMenuCustomView(ByVal CustomViewName As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Exit Sub
            If CustomViewName = Nothing Then Exit Sub
            CustomViewName = CustomViewNameCleaned(CustomViewName)

            Dim urn As String = "act-ui://com.act/application/menu/" & CustomViewName
            If MenuItemExists(urn, ACTAPP) Then
                Dim win_mnu As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn)
                If Not win_mnu Is Nothing Then
                    ' Commands are revoked through each sub-item's own Command value, so the
                    ' entity-based URNs are unbound without needing the entity name.
                    For Each ACTBTN As Act.UI.Core.CommandBarControl In win_mnu.SubItems
                        ACTAPP.RevokeCommand(ACTBTN.Command)
                    Next
                End If
                ACTAPP.RevokeCommand(urn)
                win_mnu.IsVisible = False
                ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn).IsVisible = False
                ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Remove(win_mnu)
            End If

        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuCustomView", ex) ' Rethrow Exception
        End Try
    End Sub

    ''' <summary>
    ''' ToTitleCase leaves words that are entirely upper case unchanged, so the name is lowered
    ''' first: "SALES ORDER" becomes "sales order", then "Sales Order", then "Sales-Order". Title
    ''' casing follows the current thread culture, and a Nothing name throws.
    ''' </summary>
    Public Shared Function CustomViewNameCleaned(ByVal ViewName As String) As String
        ViewName = Threading.Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(ViewName.ToLower)
        ViewName = ViewName.Replace(" ", "-")
        Return ViewName
    End Function
#End Region

End Class


#Region " Namespace "
#End Region
