' Shared helpers for an add-in hosted in the ACT! desktop application. They open records in the
' host's detail views and graft extra tab pages onto a view by swapping its "Tabs" control for a
' "GallanexTabs" copy. They also add, hide, replace, rename and remove items on the "Connected
' Menus" bar and on toolbars, and they search WinForms control trees. Menu items are keyed by URN
' strings, and an item's parent is the URN cut at its last slash; adding pairs a button with
' RegisterCommand, and removing pairs RevokeCommand with taking the control out. Some helpers log
' errors and carry on, most menu and toolbar helpers rethrow them wrapped, and the nav bar updates
' swallow them.
Option Explicit On
''' <summary>
''' Every member is Shared and the class has no fields, so all state lives in the host objects
''' passed in; callers must pass the ActApplication that owns the menus and controls being changed.
''' </summary>
Public Class ACTAPPFunctions

#Region "Show Contact, Company, Group, Opportunity"

    ''' <summary>
    ''' Opens Contact in the host's contact detail view. When the focused control is a
    ''' frmViewGeneric form and the host is on the contact detail view, that form is hidden and the
    ''' home page shown before UIContactManager opens the record. Any exception is logged under
    ''' "ACTAPPFunctions:ShowContact" and not rethrown, so callers get no failure signal.
    ''' </summary>
    Public Shared Sub ShowContact(ByRef HostApplication As Act.UI.ActApplication, ByVal Contact As Act.Framework.Contacts.Contact)
        Try
            ' The current cursor is kept so it can be put back once the host has opened the
            ' record.
            Dim c As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            ' And (not AndAlso) evaluates both sides, so ToString and CurrentViewName are both
            ' read; ActiveControl must not be Nothing or the call ends in the catch block.
            If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                ' Only a visible form is hidden; if it is already hidden the home page is not
                ' shown again.
                If HostApplication.ActiveControl.Visible = True Then
                    HostApplication.ActiveControl.Visible = False
                    HostApplication.UIResourceManager.ShowHomePage()
                End If
            End If
            Cursor.Current = Cursors.WaitCursor
            HostApplication.UIContactManager.ShowContact(Contact)
            Cursor.Current = c
        Catch ex As Exception
            Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowContact")
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as ShowContact, keyed on the company detail view and using UICompanyManager;
    ''' failures are logged under "ACTAPPFunctions:ShowCompany".
    ''' </summary>
    Public Shared Sub ShowCompany(ByRef HostApplication As Act.UI.ActApplication, ByVal Company As Act.Framework.Companies.Company)
        Try
            Dim c As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                If HostApplication.ActiveControl.Visible = True Then
                    HostApplication.ActiveControl.Visible = False
                    HostApplication.UIResourceManager.ShowHomePage()
                End If
            End If
            HostApplication.UICompanyManager.ShowCompany(Company)

            Cursor.Current = c
        Catch ex As Exception
            Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowCompany")
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as ShowContact, keyed on the group detail view and using UIGroupManager;
    ''' failures are logged under "ACTAPPFunctions:ShowGroup".
    ''' </summary>
    Public Shared Sub ShowGroup(ByRef HostApplication As Act.UI.ActApplication, ByVal Group As Act.Framework.Groups.Group)
        Try
            Dim c As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                If HostApplication.ActiveControl.Visible = True Then
                    HostApplication.ActiveControl.Visible = False
                    HostApplication.UIResourceManager.ShowHomePage()
                End If
            End If
            HostApplication.UIGroupManager.ShowGroup(Group)
            Cursor.Current = c
        Catch ex As Exception
            Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowGroup")
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as ShowContact, keyed on the opportunity detail view and using
    ''' UIOpportunityManager; failures are logged under "ACTAPPFunctions:ShowOpportunity".
    ''' </summary>
    Public Shared Sub ShowOpportunity(ByRef HostApplication As Act.UI.ActApplication, ByVal Opportunity As Act.Framework.Opportunities.Opportunity)
        Try
            Dim c As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                If HostApplication.ActiveControl.Visible = True Then
                    HostApplication.ActiveControl.Visible = False
                    HostApplication.UIResourceManager.ShowHomePage()
                End If
            End If
            HostApplication.UIOpportunityManager.ShowOpportunity(Opportunity)
            Cursor.Current = c
        Catch ex As Exception
            Utilities.LogError.Write(ex, "ACTAPPFunctions:ShowOpportunity")
        End Try
    End Sub

#End Region

#Region "Adding Tabs to ACT Views"

    ''' <summary>
    ''' Puts TabPage on the view's GallanexTabs control, building that control with AddGallanexTab
    ''' on first use. Returns True when a GallanexTabs control exists afterwards, whether or not the
    ''' page was added. Returns False when ACTViewControl is Nothing or the view has no "Tabs"
    ''' control to copy. After a logged exception the function reaches its end with no Return, so it
    ''' yields False, the Boolean default.
    ''' </summary>
    Public Shared Function AddTabPagetoContact(ByVal TabPage As CustomControls.TabPageGallanex, ByVal ACTViewControl As Windows.Forms.Control) As Boolean
        Try

            If ACTViewControl Is Nothing Then
                Return False
            End If

            Dim GallanexTabs As CustomControls.TabControlGallanex

            ' FindControl searches all descendants of the view, so a GallanexTabs control built by
            ' an earlier call is found and reused rather than built again.
            GallanexTabs = CType(FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
            If GallanexTabs Is Nothing Then
                GallanexTabs = AddGallanexTab(ACTViewControl)
            End If
            If Not GallanexTabs Is Nothing Then
                Dim TabPageActivity As CustomControls.TabPageGallanex
                Dim found As Boolean = False
                ' Every page in GallanexTabs must be a TabPageGallanex, because the For Each casts
                ' each one.
                For Each TabPageActivity In GallanexTabs.TabPages
                    ' Pages are matched by Name only; when a page with that Name is already
                    ' present, TabPage is not added and stays unattached.
                    If TabPageActivity.Name = TabPage.Name Then
                        found = True
                    End If
                Next

                If Not found Then
                    GallanexTabs.TabPages.Add(TabPage)
                    ' Dock Fill makes the page fill the tab control's client area.
                    TabPage.Dock = DockStyle.Fill
                    TabPage.Visible = True
                End If


                ' True here means the tab control is ready, even when the page was left out as a
                ' duplicate.
                Return True
            End If

            Return False
        Catch ex As Exception
            Utilities.LogError.Write(ex, "AddTabPagetoContact")
        End Try
    End Function

    ''' <summary>
    ''' Same steps and return rules as AddTabPagetoContact; only the label written to the error log
    ''' differs.
    ''' </summary>
    Public Shared Function AddTabPagetoCompany(ByVal TabPage As CustomControls.TabPageGallanex, ByVal ACTViewControl As Windows.Forms.Control) As Boolean
        Try

            If ACTViewControl Is Nothing Then
                Return False
            End If
            Dim GallanexTabs As CustomControls.TabControlGallanex

            GallanexTabs = CType(FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
            If GallanexTabs Is Nothing Then
                GallanexTabs = AddGallanexTab(ACTViewControl)
            End If
            If Not GallanexTabs Is Nothing Then
                Dim TabPageActivity As CustomControls.TabPageGallanex
                Dim found As Boolean = False
                For Each TabPageActivity In GallanexTabs.TabPages
                    If TabPageActivity.Name = TabPage.Name Then
                        found = True
                    End If
                Next

                If Not found Then
                    GallanexTabs.TabPages.Add(TabPage)
                    TabPage.Dock = DockStyle.Fill
                    TabPage.Visible = True
                End If


                Return True
            End If

            Return False
        Catch ex As Exception
            Utilities.LogError.Write(ex, "AddTabPagetoCompany")
        End Try
    End Function

    ''' <summary>
    ''' Same steps and return rules as AddTabPagetoContact; only the label written to the error log
    ''' differs.
    ''' </summary>
    Public Shared Function AddTabPagetoGroup(ByVal TabPage As CustomControls.TabPageGallanex, ByVal ACTViewControl As Windows.Forms.Control) As Boolean
        Try

            If ACTViewControl Is Nothing Then
                Return False
            End If
            Dim GallanexTabs As CustomControls.TabControlGallanex

            GallanexTabs = CType(FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
            If GallanexTabs Is Nothing Then
                GallanexTabs = AddGallanexTab(ACTViewControl)
            End If
            If Not GallanexTabs Is Nothing Then
                Dim TabPageActivity As CustomControls.TabPageGallanex
                Dim found As Boolean = False
                For Each TabPageActivity In GallanexTabs.TabPages
                    If TabPageActivity.Name = TabPage.Name Then
                        found = True
                    End If
                Next

                If Not found Then
                    GallanexTabs.TabPages.Add(TabPage)
                    TabPage.Dock = DockStyle.Fill
                    TabPage.Visible = True
                End If


                Return True
            End If

            Return False
        Catch ex As Exception
            Utilities.LogError.Write(ex, "AddTabPagetoGroup")
        End Try
    End Function

    ''' <summary>
    ''' Builds a replacement tab control beside the host's "Tabs" control. It copies every page's
    ''' Name and Text into TabPageGallanex pages, moves their child controls across, and hides the
    ''' original. Returns Nothing when the view has no "Tabs" control or when an error is logged.
    ''' </summary>
    Public Shared Function AddGallanexTab(ByVal ACTViewControl As Windows.Forms.Control) As CustomControls.TabControlGallanex
        Try
            If ACTViewControl Is Nothing Then
                Return Nothing
            End If
            ' The host's own tab control is looked up by the name "Tabs"; without it nothing is
            ' built, and the AddTabPageto functions then return False.
            Dim Tabs As TabControl = CType(FindControl("Tabs", ACTViewControl), TabControl)

            If Tabs Is Nothing Then
                Return Nothing
            End If

            ' An earlier call may already have built GallanexTabs. It is reused so pages are not
            ' copied twice, and the original is hidden again either way.
            Dim NewTabControl As CustomControls.TabControlGallanex = CType(FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
            If NewTabControl Is Nothing Then

                NewTabControl = New CustomControls.TabControlGallanex
                NewTabControl.ShowCloseButton = False
                ' The Name "GallanexTabs" is what FindControl looks for on later calls, so it must
                ' stay in step with the AddTabPageto functions.
                NewTabControl.Name = "GallanexTabs"
                ' Each original page becomes a TabPageGallanex with the same Text and Name, in the
                ' same order; the copied Name is what the duplicate check in the AddTabPageto
                ' functions compares against.
                For Each TabActivity As TabPage In Tabs.TabPages
                    Dim TabPage As New CustomControls.TabPageGallanex
                    TabPage.Text = TabActivity.Text
                    TabPage.Name = TabActivity.Name
                    ' Adding a control to TabPage takes it out of TabActivity.Controls, which
                    ' changes the collection being enumerated, so one For Each pass can leave
                    ' controls behind. The Do loop repeats passes until the source page is empty.
                    ' The original pages end up empty but stay in the hidden Tabs control.
                    Do Until TabActivity.Controls.Count = 0
                        For Each Control As Control In TabActivity.Controls
                            TabPage.Controls.Add(Control)
                            Control.Visible = True
                            ' BringToFront puts each moved control at the top of TabPage's
                            ' z-order, so the last control moved ends up frontmost.
                            Control.BringToFront()
                        Next
                    Loop
                    NewTabControl.TabPages.Add(TabPage)
                Next
                ' The new control goes into the same parent as Tabs, so Tabs must have a parent;
                ' docked, it covers the original's area.
                Tabs.Parent.Controls.Add(NewTabControl)
            End If
            Tabs.Visible = False
            ' Dock Fill plus BringToFront makes GallanexTabs take the whole parent area above its
            ' siblings, on both the new and the reused path.
            NewTabControl.Dock = DockStyle.Fill
            NewTabControl.Visible = True
            NewTabControl.BringToFront()

            Return NewTabControl
        Catch ex As Exception
            Utilities.LogError.Write(ex, "AddGallanexTabs")
        End Try

        ' Reached only after an exception has been logged.
        Return Nothing

    End Function

#End Region

#Region " Add Big Easy Buttons to ACT! toolbar "


    ''' <summary>
    ''' Adds a toolbar button bound to urn on the bar whose upper-cased name is "ACT! TOOLBAR". An
    ''' earlier button and command under the same urn are removed first, so repeated calls leave a
    ''' single button. A Nothing HostApplication does nothing, and errors are logged, not rethrown.
    ''' </summary>
    Public Shared Sub AddBigEasyButton(ByVal urn As String, ByVal MenuText As String, ByVal MenuToolTip As String, ByVal Handler As Act.UI.CommandHandler, ByVal HostApplication As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As Icon)
        Try

            If Not HostApplication Is Nothing Then
                ' RemoveBigEasyButton revokes the old command before RegisterCommand runs, so the
                ' new Handler takes over from any earlier one.
                RemoveBigEasyButton(urn, HostApplication)
                HostApplication.RegisterCommand(urn, Handler)
                Dim button As Act.UI.Core.CommandBarButton
                Try
                    ' An empty MenuText gives an image-only button, and any other text shows image
                    ' and text. If the constructor throws, the method exits without logging, with
                    ' the command already registered.
                    button = New Act.UI.Core.CommandBarButton(MenuText, MenuToolTip, Nothing, urn, ico, CType(IIf(MenuText = String.Empty, Act.UI.Core.CommandBarControl.ItemDisplayStyle.Image, Act.UI.Core.CommandBarControl.ItemDisplayStyle.ImageAndText), Act.UI.Core.CommandBarControl.ItemDisplayStyle), HasSeperator)
                Catch ex As Exception
                    Exit Sub
                End Try
                Dim app As Act.UI.Core.CommandBar
                For Each app In HostApplication.Explorer.CommandBarCollection
                    ' Only bars whose upper-cased name contains "TOOLBAR" and equals "ACT!
                    ' TOOLBAR" receive the button; with no such bar the command stays registered
                    ' and no button appears.
                    If Not app.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then
                        If app.Name.ToUpper = "ACT! TOOLBAR" Then
                            app.ControlCollection.Add(button)
                        End If
                    End If
                Next
            Else
                Exit Sub
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "AddBigEasyButton")
        End Try

    End Sub

    ''' <summary>
    ''' Revokes urn and removes its button from the "ACT! TOOLBAR" bar. A bar without the button is
    ''' skipped, and a Nothing HostApplication throws inside the Try and is logged.
    ''' </summary>
    Public Shared Sub RemoveBigEasyButton(ByVal urn As String, ByVal HostApplication As Act.UI.ActApplication)
        Try
            HostApplication.RevokeCommand(urn)
            Dim app As Act.UI.Core.CommandBar
            For Each app In HostApplication.Explorer.CommandBarCollection
                If Not app.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then
                    If app.Name.ToUpper = "ACT! TOOLBAR" Then
                        Dim button As Act.UI.Core.CommandBarControl = app.ControlCollection.Item(urn)
                        If Not button Is Nothing Then
                            app.ControlCollection.Remove(button)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Utilities.LogError.Write(ex, "RemoveBigEasyButton")
        End Try

    End Sub

#End Region

#Region "Add Menu"

    ''' <summary>
    ''' Adds a menu entry under the parent named by urn minus its last path segment, on the
    ''' "Connected Menus" bar. An existing item with the same urn is removed first, so repeated
    ''' calls replace it. Failures inside the Try are rethrown wrapped as
    ''' "ACTAPPFunctions:AddMenuItem:2"; the existence check and removal before it are not wrapped.
    ''' </summary>
    Public Shared Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As Icon)
        If Not ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
            Dim exists As Boolean = MenuItemExists(urn, ACTAPP)
            If exists Then
                RemoveMenuItem(urn, ACTAPP)
            End If
            Try
                Dim bar As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn)), Act.UI.Core.CommandBarControl)
                Dim newbuttondetail As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
                ' The command is registered even when the parent menu is not found, in which case
                ' no button is added.
                ACTAPP.RegisterCommand(urn, Handler)
                If Not ico Is Nothing Then
                    newbuttondetail.Icon = ico
                    newbuttondetail.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.ImageAndText
                Else
                    newbuttondetail.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text
                End If

                If Not bar Is Nothing Then

                    ' A parent with exactly one existing sub item always gets a separator on the
                    ' new entry; otherwise HasSeperator decides.
                    If bar.SubItems.Length = 1 Then
                        newbuttondetail.HasSeparator = True
                    Else
                        newbuttondetail.HasSeparator = HasSeperator
                    End If

                    ' Position 0 uses the AddSubItem overload without an index. Any other value is
                    ' the insert index, so Position 3 places the entry before the item that was
                    ' fourth.
                    If Position = 0 Then
                        bar.AddSubItem(newbuttondetail)
                    Else
                        bar.AddSubItem(newbuttondetail, Position)
                    End If
                End If
            Catch ex As Exception
                Throw New Exception("ACTAPPFunctions:AddMenuItem:2", ex)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Shorter form: a text-only entry with no icon or separator choice, which replaces any
    ''' existing item with the same urn. The parent menu must exist, because bar is used without a
    ''' Nothing check and the resulting error is rethrown wrapped.
    ''' </summary>
    Public Shared Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim exists As Boolean = MenuItemExists(urn, ACTAPP)
            If exists Then
                RemoveMenuItem(urn, ACTAPP)
            End If
            Dim bar As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn)), Act.UI.Core.CommandBarControl)
            Dim newbuttondetail As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
            newbuttondetail.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text
            ACTAPP.RegisterCommand(urn, Handler)
            ' An empty parent gets the item at index 0; otherwise it goes to index 1, second in
            ' the list, below the first sub item.
            If bar.SubItems.Length = 0 Then
                bar.AddSubItem(newbuttondetail, 0)
            Else
                bar.AddSubItem(newbuttondetail, 1)
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuItem", ex)
        End Try

    End Sub

    ''' <summary>
    ''' True when "Connected Menus" resolves urn to a control. A missing bar gives False rather than
    ''' an error; AddMenuItem and RemoveMenuCustomView use the result to decide whether to remove or
    ''' act.
    ''' </summary>
    Public Shared Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication) As Boolean
        Try
            If Not ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Dim tmb As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn), Act.UI.Core.CommandBarControl)
                If Not tmb Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)
        End Try
    End Function

    Public Shared Function GetParentControlURN(ByVal urn As String) As String
        Try
            Dim i As Integer = urn.LastIndexOf("/")
            Dim Parenturn As String = urn.Substring(0, i)
            Return Parenturn
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex)
        End Try
    End Function

    ''' <summary>
    ''' Hides the item without removing it, so its command registration and its place in the menu
    ''' stay as they are; ShowMenuItem reverses it. An unknown urn changes nothing.
    ''' </summary>
    Public Shared Sub HideMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim tmb As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn), Act.UI.Core.CommandBarControl)
            If Not tmb Is Nothing Then
                tmb.IsVisible = False
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:HideMenuItem", ex)
        End Try
    End Sub

    Public Shared Sub ShowMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim tmb As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn), Act.UI.Core.CommandBarControl)
            If Not tmb Is Nothing Then
                tmb.IsVisible = True
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:ShowMenuItem", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Revokes the command, then removes the control from its parent menu. A urn starting with
    ''' "GALLANEX:" in any case belongs to a copy made by ReplaceMenuItem. The copy sits in the
    ''' original's parent, so the prefix is cut off before the parent is looked up.
    ''' </summary>
    Public Shared Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            ' RevokeCommand runs even when no control exists for urn, so this also clears a
            ' command left without a menu item.
            ACTAPP.RevokeCommand(urn)
            Dim ControlToRemove As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn), Act.UI.Core.CommandBarControl)
            If Not ControlToRemove Is Nothing Then
                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    Dim bar As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn.Substring(9))), Act.UI.Core.CommandBarControl)
                    ' The parent must resolve; if it is missing from the collection, this line
                    ' throws.
                    bar.RemoveSubItem(ControlToRemove)
                Else
                    Dim bar As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn)), Act.UI.Core.CommandBarControl)
                    bar.RemoveSubItem(ControlToRemove)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveMenuItem", ex)
        End Try

    End Sub

#End Region

#Region "Add Drop Down "
    ''' <summary>
    ''' Adds a text-only button directly into the "Connected Menus" collection rather than under a
    ''' parent item. Its urn can then be the parent that GetParentControlURN derives for later
    ''' AddMenuItem calls whose urns extend it by one segment.
    ''' </summary>
    Public Shared Sub AddMenuTop(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim newbuttondetail As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
            newbuttondetail.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Add(newbuttondetail)
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuTop", ex)
        End Try

    End Sub
#End Region

#Region "Monitor MenuItem, Revoke "
    ''' <summary>
    ''' Attaches Handler to an existing item's urn and leaves the item itself unchanged; nothing is
    ''' registered when the urn is not on "Connected Menus".
    ''' </summary>
    Public Shared Sub MonitorMenuItem(ByVal URN As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim tmb As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(URN), Act.UI.Core.CommandBarControl)
            If Not tmb Is Nothing Then
                ACTAPP.RegisterCommand(URN, Handler)
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MonitorMenuItem", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reverses MonitorMenuItem by revoking the urn, again only when the item is found.
    ''' </summary>
    Public Shared Sub MonitorMenuItemRevoke(ByVal URN As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim tmb As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(URN), Act.UI.Core.CommandBarControl)
            If Not tmb Is Nothing Then
                ACTAPP.RevokeCommand(URN)
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MonitorMenuItem", ex)
        End Try
    End Sub

#End Region

#Region "Replace Menu"
    ''' <summary>
    ''' Hides the item at OldURN and inserts a look-alike copy bound to Handler at the original's
    ''' index in the same parent. A MenuText that is empty or Nothing keeps the original text,
    ''' because VB's = treats Nothing and an empty string as equal. RestoreMenuItem undoes this.
    ''' </summary>
    Public Shared Sub ReplaceMenuItem(ByVal OldURN As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim tmb As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(OldURN), Act.UI.Core.CommandBarControl)
            If Not tmb Is Nothing Then
                ' The index is read before the original is hidden and before the copy is added, so
                ' the copy takes the original's slot. Example: an original at index 3 puts the
                ' copy at index 3 and moves the hidden original to 4. A result of -1 puts the copy
                ' first.
                Dim i As Integer = GetMenuPosition(OldURN, ACTAPP)
                ' The copy gets a URN of its own, "GALLANEX:" plus the original. Handler is
                ' registered under it, and the command on OldURN stays as it was. RenameURN and
                ' RestoreMenuItem rely on this exact prefix.
                Dim NewURN = "GALLANEX:" + OldURN
                ' The tooltip argument here and Text below both get MenuText, or the original text
                ' when MenuText is empty.
                Dim tmb2 As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(tmb.Text, CType(IIf(MenuText = Nothing, tmb.Text, MenuText), String), Nothing, NewURN, Nothing, Nothing)
                ' Appearance, state and Parent are copied one property at a time from the
                ' original.
                tmb2.AllowCustomization = tmb.AllowCustomization
                tmb2.ControlAlignment = tmb.ControlAlignment
                tmb2.ControlType = tmb.ControlType
                tmb2.DisplayStyle = tmb.DisplayStyle
                tmb2.Enabled = tmb.Enabled
                tmb2.HasSeparator = tmb.HasSeparator
                tmb2.Icon = tmb.Icon
                tmb2.IsCollapsible = tmb.IsCollapsible
                tmb2.LargeImage = tmb.LargeImage
                tmb2.Parent = tmb.Parent
                tmb2.SmallImage = tmb.SmallImage
                tmb2.Text = CType(IIf(MenuText = Nothing, tmb.Text, MenuText), String)
                tmb2.ToolTip = tmb.ToolTip
                ' Hiding rather than removing keeps OldURN's control and command in place for
                ' RestoreMenuItem.
                HideMenuItem(OldURN, ACTAPP)
                ' The parent is found from OldURN, so the copy sits beside the original.
                Dim pcontrol As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(OldURN)), Act.UI.Core.CommandBarControl)
                ACTAPP.RegisterCommand(NewURN, Handler)
                If i = -1 Then
                    pcontrol.AddSubItem(tmb2, 0)
                Else
                    pcontrol.AddSubItem(tmb2, i)
                End If

                ' Shortcut keys are copied after the copy is added, by looking it up again under
                ' NewURN. One, two or three keys are copied; with no keys, Length - 1 is -1 and no
                ' case applies.
                Select Case tmb.ShortcutKeys.Length - 1
                    Case 0
                        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(NewURN).ShortcutKeys = New Keys() {tmb.ShortcutKeys(0)}
                    Case 1
                        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(NewURN).ShortcutKeys = New Keys() {tmb.ShortcutKeys(0), tmb.ShortcutKeys(1)}
                    Case 2
                        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(NewURN).ShortcutKeys = New Keys() {tmb.ShortcutKeys(0), tmb.ShortcutKeys(1), tmb.ShortcutKeys(2)}
                End Select

            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:ReplaceMenuItem", ex)
        End Try

    End Sub

#End Region

#Region "Restore Menu Item"
    ''' <summary>
    ''' Undoes ReplaceMenuItem. It shows the hidden original again and removes the "GALLANEX:" copy
    ''' together with its command.
    ''' </summary>
    Public Shared Sub RestoreMenuItem(ByVal OldURN As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            Dim InputMenuText As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(OldURN), Act.UI.Core.CommandBarControl)
            If Not InputMenuText Is Nothing Then
                ' The original is shown again only if it is still found under OldURN.
                InputMenuText.IsVisible = True
            End If
            Dim NewURN = "GALLANEX:" + OldURN
            ' RemoveMenuItem recognises the prefix, revokes the copy's command and takes the copy
            ' out of OldURN's parent; when no copy exists it only revokes.
            RemoveMenuItem(NewURN, ACTAPP)
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RestoreMenuItem", ex)
        End Try

    End Sub


#End Region

#Region "Get Menu Position"
    ''' <summary>
    ''' Returns the zero-based index of URN among its parent's sub items, or -1 when it is absent or
    ''' "Connected Menus" is missing. Each item's Command text is compared to URN ignoring case.
    ''' Example: sub items with commands a, b and c, and URN "C", give 2. Nothing is caught here, so
    ''' a missing parent throws to the caller.
    ''' </summary>
    Public Shared Function GetMenuPosition(ByVal URN As String, ByVal ACTAPP As Act.UI.ActApplication) As Integer
        If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
            Return -1
        End If
        Dim position As Integer = -1
        Dim i As Integer = 0
        Dim e As Act.UI.Core.CommandBarControl
        For Each e In ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(URN)).SubItems
            If e.Command.ToString.ToLower = URN.ToLower Then
                position = i
                Exit For
            End If
            i = i + 1
        Next
        Return position
    End Function
#End Region

#Region "Update Nav Bar Item"

    ''' <summary>
    ''' Sets the menu item's text and tooltip, then redraws the icon of the matching nav bar entry
    ''' with Utilities.Images.PaintGallanexPlusSign. The nav bar is reached through late-bound calls
    ''' on Object: the control named "NavBar", then its ExpandedPanel, then that panel's SubItems
    ''' keyed by NavBarurn. Both catch blocks drop the exception without logging, so a failure stops
    ''' the method at that point with no report.
    ''' </summary>
    Public Shared Sub UpdateNavBarItemApplyPlusSign(ByVal urn As String, ByVal NavBarurn As String, ByVal ButtonText As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            ' As in the Rename methods, "&" comes before the access-key letter, here always the
            ' first one, and the tooltip keeps the plain text; "Projects" is shown as "&Projects".
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn).Text = "&" + ButtonText
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn).ToolTip = ButtonText
            ' If no "NavBar" control is found, NavBarButton stays a plain Object and the Icon
            ' access below throws, which the empty catch blocks absorb.
            Dim NavBarButton As Object = New Object
            If Not FindControl("NavBar", ACTAPP) Is Nothing Then
                ' The search starts from ACTAPP itself, treating the host application as the root
                ' control.
                NavBarButton = CObj(FindControl("NavBar", ACTAPP)).ExpandedPanel.SubItems.Item(NavBarurn)
            End If
            ' The entry's current Image is the input, so the plus sign is drawn over whatever
            ' image the entry has now.
            NavBarButton.Icon = Utilities.Images.ConvertBitmaptoIcon(Utilities.Images.PaintGallanexPlusSign(NavBarButton.Image))
        Catch ex As ArgumentOutOfRangeException
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same text and tooltip update as UpdateNavBarItemApplyPlusSign, but cIcon becomes the nav bar
    ''' icon. A Nothing cIcon leaves the icon as it is, and errors are swallowed in the same way.
    ''' </summary>
    Public Shared Sub UpdateNavBarItem(ByVal urn As String, ByVal NavBarurn As String, ByVal ButtonText As String, ByVal cIcon As Icon, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn).Text = "&" + ButtonText
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn).ToolTip = ButtonText
            Dim NavBarButton As Object = New Object
            If Not FindControl("NavBar", ACTAPP) Is Nothing Then
                NavBarButton = CObj(FindControl("NavBar", ACTAPP)).ExpandedPanel.SubItems.Item(NavBarurn)
            End If
            If Not cIcon Is Nothing Then
                ' The icon is set only when Plugins\Gallanex.UI.Impact.v4.dll is absent under the
                ' application's startup folder.
                If Not IO.File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v4.dll") Then
                    NavBarButton.Icon = cIcon
                End If

            End If
        Catch ex As ArgumentOutOfRangeException
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Add Tool Bar Item"

    ''' <summary>
    ''' Adds an image-only button to the first command bar whose upper-cased name both contains
    ''' "TOOLBAR" and equals ToolbarName, so ToolbarName must be given in upper case. The urn's old
    ''' button is removed from every toolbar, and its command revoked, before the new Handler is
    ''' registered. Errors are rethrown wrapped.
    ''' </summary>
    Public Shared Sub AddToolBarItem(ByVal ToolbarName As String, ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal InvImageLg As Drawing.Image, ByVal InvImageSm As Drawing.Image, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            Dim ItemText As String = MenuText
            Dim button As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(ItemText, ItemText, Nothing, urn, InvImageLg, InvImageSm)
            button.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Image
            'dont add twice
            RemoveToolBarItem(urn, ACTAPP)
            ACTAPP.RegisterCommand(urn, Handler)
            Dim app As Act.UI.Core.CommandBar
            For Each app In ACTAPP.Explorer.CommandBarCollection
                If Not app.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then
                    If app.Name.ToUpper = ToolbarName Then
                        app.ControlCollection.Add(button)
                        ' IsVisible is switched off and on after the add, then
                        ' Application.DoEvents processes pending window messages before the loop
                        ' ends.
                        button.IsVisible = False
                        button.IsVisible = True
                        Application.DoEvents()
                        Exit For
                    End If
                End If
            Next

        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddToolBarItem", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Convenience overload that forwards everything to the version below with a DisplayStyle of 1.
    ''' </summary>
    Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, ByVal sURN As String, ByVal MenuText As String, ByVal ToolTipText As String, ByVal smBitMap16 As Drawing.Image, ByVal smBitMap32 As Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean)
        AddToolBarItem(sToolBarName, sURN, MenuText, ToolTipText, smBitMap16, smBitMap32, HostApplication, RemoveFirstIfExists, 1)
    End Sub

    ''' <summary>
    ''' Adds a button with its own tooltip to the bar found by name through
    ''' CommandBarCollection.Item. When RemoveFirstIfExists is True and the bar already holds sURN,
    ''' that command is revoked and the button removed first. This overload registers no command, so
    ''' a handler has to be registered separately under sURN.
    ''' </summary>
    Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, ByVal sURN As String, ByVal MenuText As String, ByVal ToolTipText As String, ByVal smBitMap16 As Drawing.Image, ByVal smBitMap32 As Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean, ByVal DisplayStyle As Integer)
        Try
            If RemoveFirstIfExists Then
                ' Contains is checked first, so RevokeCommand runs only for a button that is
                ' actually on this bar.
                If HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Contains(sURN) Then
                    Dim item As Act.UI.Core.CommandBarControl = HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Item(sURN)
                    HostApplication.RevokeCommand(sURN)
                    HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Remove(item)
                End If
            End If
            Dim newbutton As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(MenuText, ToolTipText, Nothing, sURN, smBitMap16, smBitMap16)
            ' DisplayStyle is cast straight to ItemDisplayStyle with no range check, so callers
            ' must pass a value that enum defines.
            newbutton.DisplayStyle = CType(DisplayStyle, Act.UI.Core.CommandBarControl.ItemDisplayStyle)
            Dim ControlCollectionType As Type = HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.GetType
            ' Reflection looks for an Add(CommandBarButton, Boolean) method on the collection's
            ' actual type. When it exists it is called with True; otherwise the one-argument Add
            ' is used, so the code works with either form of collection.
            Dim MethodInfo1 As System.Reflection.MethodInfo = ControlCollectionType.GetMethod("Add", New System.Type() {GetType(Act.UI.Core.CommandBarButton), GetType(Boolean)})
            If Not MethodInfo1 Is Nothing Then
                MethodInfo1.Invoke(HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection, New Object() {newbutton, True})
            Else
                HostApplication.Explorer.CommandBarCollection.Item(sToolBarName).ControlCollection.Add(newbutton)
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddToolBarItem", ex)
        End Try
    End Sub
    ''' <summary>
    ''' After revoking the command, removes the urn's button from every bar whose upper-cased name
    ''' contains "TOOLBAR", not from one named bar. A urn with no button anywhere is only revoked.
    ''' </summary>
    Public Shared Sub RemoveToolBarItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            ACTAPP.RevokeCommand(urn)
            Dim app As Act.UI.Core.CommandBar
            For Each app In ACTAPP.Explorer.CommandBarCollection
                If Not app.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then
                    Dim button As Act.UI.Core.CommandBarControl = app.ControlCollection.Item(urn)
                    If Not button Is Nothing Then
                        app.ControlCollection.Remove(button)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveToolBarItem", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Controls are hidden, not removed: each control on every bar whose upper-cased name equals
    ''' ToolbarName gets IsVisible False. ToolbarName must be upper case to match, and no command is
    ''' revoked.
    ''' </summary>
    Public Shared Sub RemoveALLToolBarItems(ByVal ToolbarName As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            For Each app As Act.UI.Core.CommandBar In ACTAPP.Explorer.CommandBarCollection
                If Not app.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then
                    If app.Name.ToUpper = ToolbarName Then
                        For Each control As Act.UI.Core.CommandBarControl In app.ControlCollection
                            control.IsVisible = False
                        Next

                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveALLToolBarItems", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first control on the matching toolbar whose Command equals CommnandBarName, or
    ''' Nothing. As with the other toolbar helpers, ToolbarName is compared with the upper-cased bar
    ''' name. Errors become an ACTCustomException that carries only the message text.
    ''' </summary>
    Public Shared Function GetToolBarinACT(ByVal ToolbarName As String, ByVal CommnandBarName As String, ByVal ACTAPP As Act.UI.ActApplication) As Act.UI.Core.CommandBarControl
        Try
            For Each app As Act.UI.Core.CommandBar In ACTAPP.Explorer.CommandBarCollection
                If Not app.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then
                    If app.Name.ToUpper = ToolbarName Then
                        For Each control As Act.UI.Core.CommandBarControl In app.ControlCollection
                            If control.Command = CommnandBarName Then
                                Return control
                            End If
                        Next

                    End If
                End If
            Next
        Catch ex As Exception
            Throw New ExceptionCustom.ACTCustomException("GetToolBarinACT: " + ex.Message)
        End Try
        Return Nothing
    End Function

#End Region

#Region " Find Control "
    ''' <summary>
    ''' Depth-first, pre-order search: each child is tested, then its whole subtree, before the next
    ''' sibling, and the first hit wins. The match is on the control's full ToString text, ignoring
    ''' case. Each level of recursion wraps errors again, so a failure deep in the tree gives a
    ''' message with the prefix repeated once per level.
    ''' </summary>
    Public Shared Function FindControlByToString(ByVal ControlType As String, ByVal CurrentControl As Windows.Forms.Control) As Windows.Forms.Control
        Try
            Dim ControlActivity As Windows.Forms.Control
            For Each ControlActivity In CurrentControl.Controls
                If ControlActivity.ToString.ToUpper = ControlType.ToUpper Then
                    Return ControlActivity
                End If
                ControlActivity = FindControlByToString(ControlType, ControlActivity)
                If Not ControlActivity Is Nothing Then
                    Return ControlActivity
                End If
            Next
        Catch ex As Exception
            Throw New ExceptionCustom.ACTCustomException("FindControlbyType: " + ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same depth-first search as FindControlByToString, matching Name ignoring case; the tab and
    ''' nav bar helpers in this class rely on it. There is no check for a Nothing CurrentControl, so
    ''' that case comes back as an ACTCustomException. Example: searching a form for "Tabs" checks
    ''' the first child and all of its descendants before the second child.
    ''' </summary>
    Public Shared Function FindControl(ByVal ControlName As String, ByVal CurrentControl As Windows.Forms.Control) As Windows.Forms.Control
        Try
            Dim ControlActivity As Windows.Forms.Control
            For Each ControlActivity In CurrentControl.Controls
                If ControlActivity.Name.ToUpper = ControlName.ToUpper Then
                    Return ControlActivity
                End If
                ControlActivity = FindControl(ControlName, ControlActivity)
                If Not ControlActivity Is Nothing Then
                    Return ControlActivity
                End If
            Next
        Catch ex As Exception
            Throw New ExceptionCustom.ACTCustomException("FindControl: " + ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first search matching ProductName, the product name of the assembly that defines each
    ''' control, ignoring case; a Nothing CurrentControl returns Nothing.
    ''' </summary>
    Public Shared Function FindControlByProductName(ByVal ProductName As String, ByVal CurrentControl As Windows.Forms.Control) As Windows.Forms.Control
        Try
            If Not CurrentControl Is Nothing Then
                Dim ControlActivity As Windows.Forms.Control
                For Each ControlActivity In CurrentControl.Controls
                    If ControlActivity.ProductName.ToUpper = ProductName.ToUpper Then
                        Return ControlActivity
                    End If
                    ControlActivity = FindControlByProductName(ProductName, ControlActivity)
                    If Not ControlActivity Is Nothing Then
                        Return ControlActivity
                    End If
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw New ExceptionCustom.ACTCustomException("FindControlByProductName: " + ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same search as FindControl, but a Nothing CurrentControl returns Nothing instead of
    ''' throwing.
    ''' </summary>
    Public Shared Function FindControlByName(ByVal Name As String, ByVal CurrentControl As Windows.Forms.Control) As Windows.Forms.Control
        Try
            If Not CurrentControl Is Nothing Then
                Dim ControlActivity As Windows.Forms.Control
                For Each ControlActivity In CurrentControl.Controls
                    If ControlActivity.Name.ToUpper = Name.ToUpper Then
                        Return ControlActivity
                    End If
                    ControlActivity = FindControlByName(Name, ControlActivity)
                    If Not ControlActivity Is Nothing Then
                        Return ControlActivity
                    End If
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw New ExceptionCustom.ACTCustomException("FindControlByName: " + ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first search matching each control's Text ignoring case. With repeated captions, the
    ''' first control in pre-order is returned, which can be a descendant of an earlier sibling.
    ''' </summary>
    Public Shared Function FindControlByText(ByVal Text As String, ByVal CurrentControl As Windows.Forms.Control) As Windows.Forms.Control
        Try
            If Not CurrentControl Is Nothing Then
                Dim ControlActivity As Windows.Forms.Control
                For Each ControlActivity In CurrentControl.Controls
                    If ControlActivity.Text.ToUpper = Text.ToUpper Then
                        Return ControlActivity
                    End If
                    ControlActivity = FindControlByText(Text, ControlActivity)
                    If Not ControlActivity Is Nothing Then
                        Return ControlActivity
                    End If
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw New ExceptionCustom.ACTCustomException("FindControlByText: " + ex.Message)
        End Try
        Return Nothing
    End Function

#End Region

#Region " Renaming "

#Region " Renaming ACT! Menu's Coded "

    ''' <summary>
    ''' Sets Text and ToolTip of the item at URN to strOriginal when lOriginal is True, otherwise to
    ''' strNew; the tooltip drops every "&amp;". Example: strNew "&amp;New Client" is shown as is,
    ''' and the tooltip reads "New Client". A missing item is skipped, while a missing "Connected
    ''' Menus" bar or a Nothing text throws and is logged.
    ''' </summary>
    Public Shared Sub RenameURN(ByVal URN As String, ByVal strOriginal As String, ByVal strNew As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
        Try
            Dim MenuButton As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(URN), Act.UI.Core.CommandBarControl)
            If Not MenuButton Is Nothing Then
                If lOriginal Then
                    MenuButton.Text = strOriginal
                    MenuButton.ToolTip = strOriginal.Replace("&", "")
                Else
                    MenuButton.Text = strNew
                    MenuButton.ToolTip = strNew.Replace("&", "")
                End If
            End If
            ' Also renames the "GALLANEX:" copy that ReplaceMenuItem puts in place of a hidden
            ' original, so a replaced item shows the new wording too.
            MenuButton = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item("GALLANEX:" + URN), Act.UI.Core.CommandBarControl)
            If Not MenuButton Is Nothing Then
                If lOriginal Then
                    MenuButton.Text = strOriginal
                    MenuButton.ToolTip = strOriginal.Replace("&", "")
                Else
                    MenuButton.Text = strNew
                    MenuButton.ToolTip = strNew.Replace("&", "")
                End If
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "RenameURN")
        End Try
    End Sub

    ''' <summary>
    ''' Applies one entity label across the contact menus. NewMenuText is the singular label, and
    ''' lists and lookups use the plural from Utilities.Strings.SingularToPlural. Each call gives
    ''' the stock text and the new one, so lOriginal True restores the stock wording. Example:
    ''' "Client" turns "&amp;New Contact" into "&amp;New Client" and "Contact &amp;List" into
    ''' "Client &amp;List".
    ''' </summary>
    Public Shared Sub RenameCONTACTMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

        RenameURN("act-ui://com.act/application/menu/view/contactdetail", "Co&ntacts", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/allcontacts", "&All Contacts", "&All " + Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/contact", "Co&ntacts...", Utilities.Strings.SingularToPlural(NewMenuText) + "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/contactactivity", "Contact Activit&y...", Utilities.Strings.SingularToPlural(NewMenuText) + " Activit&y...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/ContactsByAccess", "&Contact By Access...", Utilities.Strings.SingularToPlural(NewMenuText) + " By Access...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact", "&Contacts", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/new", "&New Contact", "&New " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/duplicate", "Duplicat&e Contact", "Duplicat&e " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/delete", "&Delete Contact", "&Delete " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess", "Edit &Contact Access", "Edit &" + NewMenuText + "  Access", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess/makecontactspublic", "Make Contact &Public", "Make " + NewMenuText + " &Public", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess/makecontactsprivate", "&Make Contact Private", "&Make " + NewMenuText + " Private", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/updatelinkedcontact", "Update Lin&ked Contact", "Update Lin&ked " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/addsecondarycontact", "New &Secondary Contact", "New &Secondary " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/updatelinkedcontacts", "Update Lin&ked Contacts...", "Update Lin&ked " + NewMenuText + "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/contactlist", "Contact &List", NewMenuText + " &List", ACTAPP, lOriginal)
    End Sub

    ''' <summary>
    ''' Same scheme for the group menus. NewCompanyMenuText fills the items that name companies, the
    ''' Groups/Companies tab item and the convert item. Example: NewMenuText "Team" and
    ''' NewCompanyMenuText "Account" turn "Convert &amp;To Company..." into "Convert &amp;To
    ''' Account".
    ''' </summary>
    Public Shared Sub RenameGROUPMenuAndView(ByVal NewMenuText As String, ByVal NewCompanyMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)


        RenameURN("act-ui://com.act/application/menu/view/group", "&Groups", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/groupcompanytab", "Groups/Companies Tab", Utilities.Strings.SingularToPlural(NewMenuText) + "/" + Utilities.Strings.SingularToPlural(NewCompanyMenuText) + " Tab", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/group", "&Groups", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/group/all", "&All Groups", "&All " + Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/saveasgroup", "Save &Lookup as Group...", "Save &Lookup as " + NewMenuText + "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group", "&Groups", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/convert", "Convert &To Company...", "Convert &To " + NewCompanyMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/insertnote", "Insert Group &Note...", "Insert " + NewMenuText + " &Note...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/membership", "&Groups Membership", "&" + Utilities.Strings.SingularToPlural(NewMenuText) + " Membership", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/move", "&Move Group...", "&Move " + NewMenuText + "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/newgroup", "New Grou&p", "New " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/recordhistory", "&Record Group History...", "&Record " + NewMenuText + " History...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/grouplist", "Group Li&st", NewMenuText + " Li&st", ACTAPP, lOriginal)


    End Sub

    ''' <summary>
    ''' Same scheme for the company menus, with NewContactMenuText filling the items that also name
    ''' contacts. Example: NewMenuText "Account" and NewContactMenuText "Client" turn "Create
    ''' Com&amp;pany from Contact" into "Create Account from Client".
    ''' </summary>
    Public Shared Sub RenameCOMPANYMenuAndView(ByVal NewMenuText As String, ByVal NewContactMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

        RenameURN("act-ui://com.act/application/menu/view/company", "Com&panies", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/companies", "&Companies", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/companies/all", "&All Companies", "&All " + Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/saveascompany", "Save &Lookup as Companies...", "Save &Lookup as " + NewMenuText + "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company", "&Companies", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/insertnote", "Insert Company &Note...", "Insert " + NewMenuText + " &Note...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/membership", "&Company Membership", "&" + NewMenuText + " Membership", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/addcontact", "&Add/remove Contacts...", "&Add/remove " + Utilities.Strings.SingularToPlural(NewContactMenuText) + "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/addselected", "Add &Selected to Company", "Add &Selected to " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/move", "&Move Company...", "&Move " + NewMenuText + "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/newcompany", "New Company", "New " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/company/recordhistory", "&Record Company History...", "&Record " + NewMenuText + " History...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/linktocompany", "L&ink to Company...", "L&ink to " + NewMenuText + "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/unlinkfromcompany", "Unlink fr&om Company...", "Unlink fr&om " + NewMenuText + "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/updatelinkedcontacts", "Update Lin&ked Contacts....", "Update Lin&ked " + NewContactMenuText + "...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/createcontactfrom", "Create Con&tact from Company", "Create " + NewContactMenuText + " from " + NewMenuText + "", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/group/company/createcompanyfrom", "Create Com&pany from Contact", "Create " + NewMenuText + " from " + NewContactMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/companylist", "Group Li&st", NewMenuText + " Li&st", ACTAPP, lOriginal)


    End Sub

    ''' <summary>
    ''' Only the task list view item is renamed; NewMenuText "Job" gives "Job List".
    ''' </summary>
    Public Shared Sub RenameTASKMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

        RenameURN("act-ui://com.act/application/menu/view/tasklist", "Task List", NewMenuText + " List", ACTAPP, lOriginal)

    End Sub

    ''' <summary>
    ''' Same scheme for the opportunity menus. The create-quote item is the exception: its new text
    ''' is always "Create Document...", whatever NewMenuText is.
    ''' </summary>
    Public Shared Sub RenameOPPORTUNITYMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

        RenameURN("act-ui://com.act/application/menu/view/opportunitylist", "Opportunity List", NewMenuText + " List", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/opportunitytab", "Opportunities", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/view/filteractivities", "&Filter Opportunities", "&Filter " + Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/opportunities", "Opport&unities", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/lookup/opportunities/allopportunities", "&All Opportunities", "&All " + Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity", "&Opportunities", Utilities.Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/createquote", "Create &Quote", "Create Document...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/deleteopportunity", "&Delete Opportunity", "&Delete " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/editopportunity", "&Edit Opportunity", "&Edit " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/newopportunity", "&New Opportunity", "&New " + NewMenuText, ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/pipeline", "Opportunity &Pipeline...", NewMenuText + " &Pipeline...", ACTAPP, lOriginal)
        RenameURN("act-ui://com.act/application/menu/contact/opportunity/salesgraph", "Opportunity &Graph...", NewMenuText + " &Graph...", ACTAPP, lOriginal)

    End Sub
#End Region

#Region " Renaming Tab's "

    ''' <summary>
    ''' Changes only the Text of pages in the first control named "Tabs". The copies that
    ''' AddGallanexTab makes in GallanexTabs are not renamed. Page Name is matched ignoring case.
    ''' </summary>
    Public Shared Sub RenameTABS(ByVal TabName As String, ByVal strOriginal As String, ByVal strNew As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
        Try
            If ACTAPP Is Nothing Then
                Exit Sub
            End If
            Dim Tabs As TabControl = CType(FindControl("Tabs", ACTAPP), TabControl)
            If Tabs Is Nothing Then
                Exit Sub
            End If
            For Each TabActivity As TabPage In Tabs.TabPages
                If TabName.ToUpper = TabActivity.Name.ToUpper Then
                    ' Every page whose Name matches is changed, not only the first, and lOriginal
                    ' picks the stock or the new text as in the menu rename methods.
                    If lOriginal Then
                        TabActivity.Text = strOriginal
                    Else
                        TabActivity.Text = strNew
                    End If
                End If
            Next

        Catch ex As Exception
            Utilities.LogError.Write(ex, "RenameTABS")
        End Try

    End Sub

#End Region

#End Region

#Region " Menu Custom Views Add "

    ''' <summary>
    ''' Adds a top-level menu for a custom view with New, Modify and Delete items, all bound to the
    ''' same Handler, which has to tell them apart by URN. The menu URN uses the cleaned view name,
    ''' and the three command URNs use sEntityName as given. Example: "sales lead" and "Lead" give
    ''' the menu URN ".../application/menu/Sales-Lead", the command
    ''' ".../application/menu/Lead/New:Lead" and the item text "New Sales-Lead...". An empty or
    ''' Nothing name exits with no change.
    ''' </summary>
    Public Shared Sub AddMenuCustomViewToTopLevel(ByVal CustomViewName As String, ByVal sEntityName As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)

        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            If CustomViewName = Nothing Then
                Exit Sub
            End If
            CustomViewName = CustomViewNameCleaned(CustomViewName)
            ' The menu caption is the plural of the cleaned name, from
            ' Utilities.Strings.SingularToPlural.
            Dim MenuItem As String = Utilities.Strings.SingularToPlural(CustomViewName)
            Dim CustomViewMenu As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(MenuItem, MenuItem & " menu", Nothing, "act-ui://com.act/application/menu/" + CustomViewName, Nothing, Nothing)
            ' The menu goes straight into the "Connected Menus" collection, where
            ' RemoveMenuCustomView later finds it by the same URN.
            CustomViewMenu.Parent = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection
            ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Add(CustomViewMenu)
            Dim NewBtn As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton("New " + CustomViewName + "...", "New " + CustomViewName, Nothing, "act-ui://com.act/application/menu/" + sEntityName + "/New:" + sEntityName, Nothing, Nothing)
            Dim ModifyBtn As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton("Modify " + CustomViewName + "...", "Modify " + CustomViewName, Nothing, "act-ui://com.act/application/menu/" + sEntityName + "/Modify:" + sEntityName, Nothing, Nothing)
            Dim DeleteBtn As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton("Delete " + CustomViewName + "...", "Delete " + CustomViewName, Nothing, "act-ui://com.act/application/menu/" + sEntityName + "/Delete:" + sEntityName, Nothing, Nothing)

            ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" + sEntityName + "/New:" + sEntityName, Handler)
            ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" + sEntityName + "/Modify:" + sEntityName, Handler)
            ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" + sEntityName + "/Delete:" + sEntityName, Handler)

            ' Sub items are added in New, Modify, Delete order.
            CustomViewMenu.AddSubItem(NewBtn)
            CustomViewMenu.AddSubItem(ModifyBtn)
            CustomViewMenu.AddSubItem(DeleteBtn)

        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuCustomView", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reverses AddMenuCustomViewToTopLevel. The name is cleaned the same way so that the URN
    ''' matches. Each sub item's command is revoked by reading btn.Command, so the sEntityName used
    ''' when adding is not needed here. The menu is then hidden and removed; an empty or Nothing
    ''' name exits.
    ''' </summary>
    Public Shared Sub RemoveMenuCustomView(ByVal CustomViewName As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Sub
            End If
            If CustomViewName = Nothing Then
                Exit Sub
            End If
            CustomViewName = CustomViewNameCleaned(CustomViewName)
            Dim MenuURN As String = "act-ui://com.act/application/menu/" + CustomViewName
            If MenuItemExists(MenuURN, ACTAPP) Then
                Dim CustomViewMenu As Act.UI.Core.CommandBarControl = CType(ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(MenuURN), Act.UI.Core.CommandBarControl)
                If Not CustomViewMenu Is Nothing Then
                    For Each btn As Act.UI.Core.CommandBarControl In CustomViewMenu.SubItems
                        ' Each sub item's Command must hold its URN as text for this cast and
                        ' revoke to work.
                        ACTAPP.RevokeCommand(CType(btn.Command, String))
                    Next
                End If

                ACTAPP.RevokeCommand(MenuURN)
                CustomViewMenu.IsVisible = False
                ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(MenuURN).IsVisible = False
                ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Remove(CustomViewMenu)
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuCustomView", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lower-cases the name, title-cases it with the current thread culture's rules, then turns
    ''' spaces into hyphens. Example: "SALES LEADS" becomes "sales leads", then "Sales Leads", then
    ''' "Sales-Leads". Lowering first matters because ToTitleCase leaves all-capital words as they
    ''' are. The add and remove methods both depend on this giving the same result for the same
    ''' input and culture.
    ''' </summary>
    Public Shared Function CustomViewNameCleaned(ByVal ViewName As String) As String
        ViewName = Threading.Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(ViewName.ToLower)
        ViewName = ViewName.Replace(" ", "-")
        Return ViewName
    End Function


#End Region

End Class
