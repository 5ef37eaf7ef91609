' Drives the ACT! host application's UI for a plug-in. It opens contact, company, group and
' opportunity records in their detail views, and it moves a view's "Tabs" pages into a
' "GallanexTabs" control so extra pages can be added. It also adds, hides, replaces, renames and
' removes menu, toolbar and navigation-bar commands. Every member is Shared and works only on the
' ActApplication or Control passed in. Menu items are found by URN in the "Connected Menus"
' command bar, and a parent URN is the text before the last slash. ReplaceMenuItem,
' RestoreMenuItem, RemoveMenuItem and RenameURN all treat "GALLANEX:" plus an original URN as that
' item's replacement copy.
Imports System.Windows.Forms
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports System.Reflection

''' <summary>
''' Declares no fields, so nothing is kept between calls; all state lives in the host application's
''' command bars, controls and application state.
''' </summary>
Public Class ACTAPPFunctions

#Region "Show Actual Items"
  ''' <summary>
  ''' Resolves the Guid to a contact through Contacts.GetContactByGuid and passes it to the Contact
  ''' overload below, which does all the showing. Failures in the lookup itself are logged here
  ''' under their own tag.
  ''' </summary>
  Public Shared Sub ShowContact(ByRef HostApplication As Object, ByRef HostFrameWork As Object, ContactGuid As System.Guid)
    Try
      ' HostFrameWork arrives as Object and must be an ActFramework for this cast to succeed; any
      ' other type throws and is logged by the catch below.
      ShowContact(HostApplication, Contacts.GetContactByGuid(CType(HostFrameWork, Act.Framework.ActFramework), ContactGuid))
    Catch exc As Exception
      LogError.Write(exc, "ACTAPPFunctions:ShowContact_Guid")
    End Try
  End Sub
  ''' <summary>
  ''' HostApplication is late-bound Object, so ActiveControl, CurrentViewName and UIContactManager
  ''' are resolved at run time. A missing member raises an exception instead of a compile error. The
  ''' step that hides a visible custom view has its own nested handlers, so a failure there is
  ''' logged and the contact is still shown.
  ''' </summary>
  Public Shared Sub ShowContact(ByRef HostApplication As Object, Contact As Act.Framework.Contacts.Contact)
    Try
      Try
        ' ToString of a control begins with its type name, so this detects the custom generic view
        ' form while the contact detail view is current. Only then is that form hidden and the
        ' home page shown, before switching records.
        If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
          Try
            ' This inner Try isolates the reads of Visible from the hide-and-navigate step, so
            ' each failure is logged under a distinct tag.
            If HostApplication.ActiveControl.Visible = True Then
              Try
                HostApplication.ActiveControl.Visible = False
                HostApplication.UIResourceManager.ShowHomePage()
              Catch ex As Exception
                LogError.Write(ex, "ACTAPPFunctions:ShowContact:HostApplication.ActiveControl3")
              End Try
            End If
          Catch ex As Exception
            LogError.Write(ex, "ACTAPPFunctions:ShowContact:HostApplication.ActiveControl2")
          End Try
        End If
      Catch ex As Exception
        LogError.Write(ex, "ACTAPPFunctions:ShowContact:HostApplication.ActiveControl")
      End Try

      ' A Nothing contact, for example from a Guid that matched no record, produces an information
      ' message instead of a call to UIContactManager.
      If Contact IsNot Nothing Then
        HostApplication.UIContactManager.ShowContact(Contact)
      Else
        MessageBox.Show("Could not find the record." & vbCr & vbCr & "Could it be from another database?", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
    Catch exc As Exception
      LogError.Write(exc, "ACTAPPFunctions:ShowContact")
    End Try
  End Sub

  ''' <summary>
  ''' Shows a company in ACT's company detail view with the wait cursor set during the switch. The
  ''' cursor is put back only on the normal path through the Try.
  ''' </summary>
  Public Shared Sub ShowCompany(ByRef HostApplication As Act.UI.ActApplication, Company As Act.Framework.Companies.Company)
    Try
      Dim currentCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

      ' vbTrue is the Integer -1, and VB converts Boolean True to -1, so this comparison behaves
      ' as a plain test that the custom view form is visible.
      If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
        'This code is to stop the creation of a gap In the forms window when change views
        If HostApplication.ActiveControl.Visible = vbTrue Then
          HostApplication.ActiveControl.Visible = vbFalse
          HostApplication.UIResourceManager.ShowHomePage()
        End If
      End If
      ' Before the company is shown, ACT's current company list is reset to all companies if that
      ' list does not exist yet or does not contain this company. Otherwise the current lookup is
      ' kept as it is.
      If HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
        HostApplication.UILookupManager.LookupAllCompanies()
      Else
        If Not HostApplication.ApplicationState.CurrentCompanyList.Contains(Company) Then
          HostApplication.UILookupManager.LookupAllCompanies()
        End If
      End If
      HostApplication.UICompanyManager.ShowCompany(Company)

      ' Restores whatever cursor was active on entry, not necessarily the default arrow.
      System.Windows.Forms.Cursor.Current = currentCursor

    Catch exc As Exception
      LogError.Write(exc, "ACTAPPFunctions:ShowCompany")
    End Try
  End Sub

  ''' <summary>
  ''' Works the same way as ShowCompany, but against the group detail view, the group list and
  ''' UIGroupManager.
  ''' </summary>
  Public Shared Sub ShowGroup(ByRef HostApplication As Act.UI.ActApplication, Group As Act.Framework.Groups.Group)
    Try
      Dim currentCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

      If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
        'This code is to stop the creation of a gap In the forms window when change views
        If HostApplication.ActiveControl.Visible = vbTrue Then
          HostApplication.ActiveControl.Visible = vbFalse
          HostApplication.UIResourceManager.ShowHomePage()
        End If
      End If

      ' If there is no current group list, or it lacks this group, all groups are looked up first,
      ' so the group shown belongs to the active lookup.
      If HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
        HostApplication.UILookupManager.LookupAllGroups()
      Else
        If Not HostApplication.ApplicationState.CurrentGroupList.Contains(Group) Then
          HostApplication.UILookupManager.LookupAllGroups()
        End If
      End If
      HostApplication.UIGroupManager.ShowGroup(Group)

      System.Windows.Forms.Cursor.Current = currentCursor

    Catch exc As Exception
      LogError.Write(exc, "ACTAPPFunctions:ShowGroup")
    End Try
  End Sub

  ''' <summary>
  ''' Works the same way as ShowCompany, but against the opportunity detail view and
  ''' UIOpportunityManager. The application-state property here is CurrentOpportunities rather than
  ''' a "List" name.
  ''' </summary>
  Public Shared Sub ShowOpportunity(ByRef HostApplication As Act.UI.ActApplication, Opportunity As Act.Framework.Opportunities.Opportunity)
    Try
      Dim currentCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

      If HostApplication.ActiveControl.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") And HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then 'Impact and ACT have different names
        'This code is to stop the creation of a gap In the forms window when change views
        If HostApplication.ActiveControl.Visible = vbTrue Then
          HostApplication.ActiveControl.Visible = vbFalse
          HostApplication.UIResourceManager.ShowHomePage()
        End If
      End If

      ' An absent or non-matching current opportunity set triggers LookupAllOpportunities before
      ' ShowOpportunity is called.
      If HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
        HostApplication.UILookupManager.LookupAllOpportunities()
      Else
        If Not HostApplication.ApplicationState.CurrentOpportunities.Contains(Opportunity) Then
          HostApplication.UILookupManager.LookupAllOpportunities()
        End If
      End If
      HostApplication.UIOpportunityManager.ShowOpportunity(Opportunity)

      System.Windows.Forms.Cursor.Current = currentCursor

    Catch exc As Exception
      LogError.Write(exc, "ACTAPPFunctions:ShowOpportunity")
    End Try
  End Sub
#End Region

#Region "GallanexTabPages"

  ''' <summary>
  ''' Adds a custom page to a detail view's tab host. It first reuses an existing "GallanexTabs"
  ''' control found anywhere under ACTViewControl, and otherwise builds one with AddGallanexTab. It
  ''' returns False when there is no view control, when no tab host can be made, or on any
  ''' exception.
  ''' </summary>
  Public Shared Function AddTabPagetoContact(ByVal TabPage As CustomControls.TabPageGallanex, ByVal ACTViewControl As Control) As Boolean
    Try
      If ACTViewControl Is Nothing Then Return False
      ' FindControl searches by name, case-insensitively and depth-first, so the first
      ' "GallanexTabs" under the view is the one used.
      Dim GallanexTabs As CustomControls.TabControlGallanex = CType(ACTAPPFunctions.FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
      If GallanexTabs Is Nothing Then GallanexTabs = ACTAPPFunctions.AddGallanexTab(ACTViewControl)
      If Not GallanexTabs Is Nothing Then
        'Make sure we do not add the same tabpage
        Dim bFound As Boolean = False
        ' The loop variable is typed TabPageGallanex. This holds only while every page in
        ' GallanexTabs is one, which AddGallanexTab ensures by copying into TabPageGallanex.
        For Each TabP As CustomControls.TabPageGallanex In GallanexTabs.TabPages
          ' Pages are treated as duplicates by Name alone. A second page with the same Name is
          ' skipped even if it is a different object.
          If TabP.Name = TabPage.Name Then
            bFound = True
          End If
        Next
        If bFound = False Then
          GallanexTabs.TabPages.Add(TabPage)
          TabPage.Dock = DockStyle.Fill
          TabPage.Visible = True
        End If
        ' True means the page is now hosted. This includes the case where a page with the same
        ' Name was already there and nothing was added.
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      LogError.Write(ex, "AddTabPagetoContact")
      ' Any exception is logged and reported as False, as are a missing view control and a
      ' missing tab host.
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Same procedure as AddTabPagetoContact. The company view differs only in the control passed in
  ''' and in the tag used for logging.
  ''' </summary>
  Public Shared Function AddTabPagetoCompany(ByVal TabPage As CustomControls.TabPageGallanex, ByVal ACTViewControl As Control) As Boolean
    Try
      If ACTViewControl Is Nothing Then Return False
      Dim GallanexTabs As CustomControls.TabControlGallanex = CType(ACTAPPFunctions.FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
      If GallanexTabs Is Nothing Then GallanexTabs = ACTAPPFunctions.AddGallanexTab(ACTViewControl)
      If Not GallanexTabs Is Nothing Then
        'Make sure we do not add the same tabpage
        Dim bFound As Boolean = False
        ' Duplicate detection is by page Name. The loop variable's type requires every page in
        ' GallanexTabs to be a TabPageGallanex.
        For Each TabP As CustomControls.TabPageGallanex In GallanexTabs.TabPages
          If TabP.Name = TabPage.Name Then
            bFound = True
          End If
        Next
        If bFound = False Then
          GallanexTabs.TabPages.Add(TabPage)
          TabPage.Dock = DockStyle.Fill
          TabPage.Visible = True
        End If
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      LogError.Write(ex, "AddTabPagetoCompany")
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Same procedure as AddTabPagetoContact, applied to a group detail view control.
  ''' </summary>
  Public Shared Function AddTabPagetoGroup(ByVal TabPage As CustomControls.TabPageGallanex, ByVal ACTViewControl As Control) As Boolean
    Try
      If ACTViewControl Is Nothing Then Return False
      Dim GallanexTabs As CustomControls.TabControlGallanex = CType(ACTAPPFunctions.FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
      If GallanexTabs Is Nothing Then GallanexTabs = ACTAPPFunctions.AddGallanexTab(ACTViewControl)
      If Not GallanexTabs Is Nothing Then
        'Make sure we do not add the same tabpage
        Dim bFound As Boolean = False
        For Each TabP As CustomControls.TabPageGallanex In GallanexTabs.TabPages
          If TabP.Name = TabPage.Name Then
            bFound = True
          End If
        Next
        If bFound = False Then
          GallanexTabs.TabPages.Add(TabPage)
          TabPage.Dock = DockStyle.Fill
          TabPage.Visible = True
        End If
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      LogError.Write(ex, "AddTabPagetoGroup")
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Idempotent: if "GallanexTabs" already exists, it is reused and only shown again and brought to
  ''' the front. This returns Nothing when the view has no control named "Tabs".
  ''' </summary>
  Public Shared Function AddGallanexTab(ByVal ACTViewControl As Control) As CustomControls.TabControlGallanex
    Try
      If ACTViewControl Is Nothing Then Return Nothing
      ' The view's own tab control must be named "Tabs". Without it, Nothing is returned and the
      ' callers above return False.
      Dim oldTabs As TabControl = CType(ACTAPPFunctions.FindControl("Tabs", ACTViewControl), TabControl)
      If oldTabs Is Nothing Then Return Nothing
      ' A host built by an earlier call is found again here, so only the first call copies pages.
      ' Later calls just re-show it and bring it to the front.
      Dim GallanexTabs As CustomControls.TabControlGallanex = CType(ACTAPPFunctions.FindControl("GallanexTabs", ACTViewControl), CustomControls.TabControlGallanex)
      If GallanexTabs Is Nothing Then
        GallanexTabs = New CustomControls.TabControlGallanex
        GallanexTabs.ShowCloseButton = False
        GallanexTabs.Name = "GallanexTabs"
        'Create copy of existing tab pages, because ACT detaches them when they are added to another control
        For Each oldTabPage As TabPage In oldTabs.TabPages
          Dim newTabPage As New CustomControls.TabPageGallanex
          newTabPage.Text = oldTabPage.Text
          newTabPage.Name = oldTabPage.Name
          ' Adding a control to the new page takes it out of the old page's Controls collection,
          ' so a single For Each pass can skip entries. The outer While repeats passes until the
          ' old page is empty.
          While oldTabPage.Controls.Count() <> 0
            For Each c As Control In oldTabPage.Controls
              newTabPage.Controls.Add(c)
              c.Visible = True
              c.BringToFront()
            Next
          End While
          GallanexTabs.TabPages.Add(newTabPage)
        Next
        ' The new host is placed beside the original tab control, in the same parent, so both
        ' occupy the same area. The original is then hidden.
        oldTabs.Parent.Controls.Add(GallanexTabs)
      End If
      'Hide original
      oldTabs.Visible = False
      ' Fill docking and BringToFront make the new host cover the hidden original inside their
      ' shared parent.
      GallanexTabs.Dock = DockStyle.Fill
      GallanexTabs.Visible = True
      GallanexTabs.BringToFront()
      Return GallanexTabs
    Catch ex As Exception
      LogError.Write(ex, "AddGallanexTabs")
      Return Nothing
    End Try

  End Function
#End Region

#Region "MENU ITEM CODE HERE"

  'Below for button on the new place this will allways be seen
  Public Shared Sub AddBigEasyButton(ByVal urn As String, ByVal MenuText As String, ByVal MenuToolTip As String, ByVal Handler As Act.UI.CommandHandler, ByVal HostApplication As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ico As Drawing.Icon)
    ' Puts a button with its own command on the toolbar named "ACT! TOOLBAR", compared
    ' case-insensitively. Position is not used in the body.
    Try
      If HostApplication Is Nothing Then Exit Sub
      'Remove first so we do not duplicate button
      RemoveBigEasyButton(urn, HostApplication)
      ' Registration happens after RemoveBigEasyButton has revoked any earlier registration and
      ' removed any earlier button with this urn, so repeated calls leave a single button and
      ' handler.
      HostApplication.RegisterCommand(urn, Handler, Act.UI.RegisterType.Child)
      Dim cCmdBarButton As Act.UI.Core.CommandBarButton
      Try
        ' IIf evaluates both arguments and returns Object. An empty MenuText selects IconsAndText,
        ' and any other text selects Text. A constructor failure leaves the method without adding
        ' a button.
        cCmdBarButton = New Act.UI.Core.CommandBarButton(MenuText, MenuToolTip, Nothing, urn, ico, IIf(MenuText = String.Empty, Act.UI.Core.CommandBarControl.ItemDisplayStyle.IconsAndText, Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text), HasSeperator)
      Catch exButton As Exception
        Exit Sub
      End Try
      For Each cCmdBar As Act.UI.Core.CommandBar In HostApplication.Explorer.CommandBarCollection
        ' Bars whose upper-cased name lacks "TOOLBAR" are skipped early. Only an exact upper-case
        ' match of "ACT! TOOLBAR" receives the button.
        If cCmdBar.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then Continue For
        If cCmdBar.Name.ToUpper = "ACT! TOOLBAR" Then
          cCmdBar.ControlCollection.Add(cCmdBarButton)
        End If
      Next
    Catch ex As Exception
      LogError.Write(ex, "AddBigEasyButton")
    End Try
  End Sub
  ''' <summary>
  ''' Undoes AddBigEasyButton by revoking the command and then removing the control with this urn
  ''' from the "ACT! TOOLBAR" bar. It also runs when nothing was added, because a missing control
  ''' comes back as Nothing and is skipped.
  ''' </summary>
  Public Shared Sub RemoveBigEasyButton(ByVal urn As String, ByVal HostApplication As Act.UI.ActApplication)
    Try
      HostApplication.RevokeCommand(urn)
      Dim cCmdBarControl As Act.UI.Core.CommandBarControl
      For Each cCmdBar As Act.UI.Core.CommandBar In HostApplication.Explorer.CommandBarCollection
        If cCmdBar.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then Continue For
        If cCmdBar.Name.ToUpper = "ACT! TOOLBAR" Then
          ' The control collection is indexed by the command URN, the same string that was passed
          ' to the CommandBarButton constructor when it was added.
          cCmdBarControl = cCmdBar.ControlCollection(urn)
          If cCmdBarControl IsNot Nothing Then
            cCmdBar.ControlCollection.Remove(cCmdBarControl)
          End If
        End If
      Next
    Catch ex As Exception
      LogError.Write(ex, "RemoveBigEasyButton")
    End Try

  End Sub

  ''Add a child to a parent only.
  Public Shared Sub AddSubMenuItem(ByVal urn As String, _
                              ByVal MenuText As String, _
                              ByVal Handler As Act.UI.CommandHandler, _
                              ByVal ACTAPP As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ico As Drawing.Icon)
    ' Adds a child item under the parent given by the urn's path. The guard returns quietly when
    ' the "Connected Menus" bar does not exist. An existing item with the same urn is removed
    ' first, so the call can be repeated.
    If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return

    ' Both MenuItemExists and RemoveMenuItem sit outside the Try, so an exception they raise
    ' passes to the caller instead of being logged.
    If MenuItemExists(urn, ACTAPP) Then RemoveMenuItem(urn, ACTAPP)
    Try
      'Find the parent command bar to add under
      Dim CommandParent As Act.UI.Core.CommandBarControl
      ' The parent is found by urn prefix. For example, ".../menu/tools/mytool" is placed under
      ' the control registered as ".../menu/tools".
      CommandParent = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))

      Dim CommandBar As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
      ACTAPP.RegisterCommand(urn, Handler, Act.UI.RegisterType.Child)
      If ico IsNot Nothing Then
        CommandBar.Icon = ico
        CommandBar.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text
      Else
        CommandBar.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Icons
      End If

      If CommandParent IsNot Nothing Then
        CommandBar.HasSeparator = HasSeperator
        ' Position is passed straight to AddSubItem as the insertion index. When no parent control
        ' is found, the command stays registered but no item is attached.
        CommandParent.AddSubItem(CommandBar, Position)
      End If

    Catch ex As Exception
      LogError.Write(ex, "ACTAPPFunctions:AddSubMenuItem")
    End Try
  End Sub

  ''Add a menucommand to a parent
  Public Shared Sub AddMenuItem(ByVal urn As String, _
                              ByVal MenuText As String, _
                              ByVal Handler As Act.UI.CommandHandler, _
                              ByVal ACTAPP As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ico As Drawing.Icon)
    ' Like AddSubMenuItem, except that a Position of 0 uses the AddSubItem overload that takes no
    ' index. Any other value is used as the index.
    If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return

    If MenuItemExists(urn, ACTAPP) Then RemoveMenuItem(urn, ACTAPP)

    Try
      'Find the parent command bar to add under
      Dim CommandParent As Act.UI.Core.CommandBarControl
      CommandParent = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
      Dim CommandBar As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
      ACTAPP.RegisterCommand(urn, Handler, Act.UI.RegisterType.Child)
      If ico IsNot Nothing Then
        CommandBar.Icon = ico
        CommandBar.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text
      Else
        CommandBar.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Icons
      End If

      If CommandParent IsNot Nothing Then
        CommandBar.HasSeparator = HasSeperator
        ' Zero is reserved to mean "no explicit position", so index 0 itself cannot be requested
        ' through this overload.
        If Position = 0 Then
          CommandParent.AddSubItem(CommandBar)
        Else
          CommandParent.AddSubItem(CommandBar, Position)
        End If
      End If

    Catch ex As Exception
      LogError.Write(ex, "ACTAPPFunctions:AddMenuItem")
    End Try
  End Sub
  ''Add first menuitem command to a parent
  Public Shared Sub AddMenuItem(ByVal urn As String, _
                            ByVal MenuText As String, _
                            ByVal Handler As Act.UI.CommandHandler, _
                            ByVal ACTAPP As Act.UI.ActApplication)
    ' Adds an item with the Icons display style and no icon. Unlike the other overloads,
    ' everything here is inside the Try, so a missing parent raises a null-reference exception
    ' that is logged.
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      If MenuItemExists(urn, ACTAPP) Then RemoveMenuItem(urn, ACTAPP)

      'Find the parent command bar to add under
      Dim CommandParent As Act.UI.Core.CommandBarControl
      CommandParent = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
      Dim CommandBar As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
      CommandBar.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Icons
      ACTAPP.RegisterCommand(urn, Handler, Act.UI.RegisterType.Child)

      ' An empty parent gets the item at index 0. Otherwise it goes to index 1, right after the
      ' parent's existing first sub-item.
      If CommandParent.SubItems.Length = 0 Then
        CommandParent.AddSubItem(CommandBar, 0)
      Else
        CommandParent.AddSubItem(CommandBar, 1)
      End If

    Catch ex As Exception
      LogError.Write(ex, "ACTAPPFunctions:AddMenuItem")
    End Try
  End Sub
  ''' <summary>
  ''' True only when the "Connected Menus" bar exists and its collection returns a control for this
  ''' exact urn key.
  ''' </summary>
  Public Shared Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication) As Boolean
    Try
      If Not ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
        Return Not ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn) Is Nothing
      Else
        Return False
      End If
    Catch ex As Exception
      ' Lookup errors are rethrown, wrapped with this method's tag, and not reported as False, so
      ' callers see the failure.
      Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)
    End Try
  End Function
  Public Shared Function GetParentControlURN(ByVal urn As String) As String
    Try
      ' A urn without "/" makes LastIndexOf return -1, and Substring(0, -1) throws. That exception
      ' is wrapped and rethrown.
      Return urn.Substring(0, urn.LastIndexOf("/"))
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex)
    End Try
  End Function


  ''' <summary>
  ''' Hides the control without revoking its command, so ShowMenuItem or RestoreMenuItem can bring
  ''' it back.
  ''' </summary>
  Public Shared Sub HideMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      Dim CommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
      If CommandBarControl IsNot Nothing Then
        CommandBarControl.IsVisible = False
      End If
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:HideMenuItem", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Opposite of HideMenuItem. Every exception is discarded, so a bad urn simply leaves the menu
  ''' unchanged.
  ''' </summary>
  Public Shared Sub ShowMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      Dim CommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
      If CommandBarControl IsNot Nothing Then
        CommandBarControl.IsVisible = True
      End If
    Catch ex As Exception
    End Try
  End Sub
  ''' <summary>
  ''' Revokes the command first and then detaches the control from its parent's sub-items. All
  ''' exceptions are discarded.
  ''' </summary>
  Public Shared Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      ACTAPP.RevokeCommand(urn)
      Dim CommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
      If CommandBarControl IsNot Nothing Then
        ' The first 9 characters are compared with "GALLANEX:". A match means the item is a
        ' ReplaceMenuItem copy, and the prefix is stripped so the copy is removed from the
        ' original item's parent. A urn shorter than 9 characters throws here and is silently
        ' ignored.
        If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
          ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn.Substring(9))).RemoveSubItem(CommandBarControl)
        Else
          ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(CommandBarControl)
        End If
      End If
    Catch ex As Exception
    End Try
  End Sub
#End Region

#Region "MENU TOP CODE"
  ''Add a top group
  Public Shared Sub AddMenuTop(ByVal urn As String, _
                              ByVal MenuText As String, _
                              ByVal Handler As Act.UI.CommandHandler, _
                              ByVal ACTAPP As Act.UI.ActApplication, ByVal ico As Drawing.Icon)
    ' Adds a button directly to the top level of "Connected Menus". The Handler parameter is not
    ' registered here, so selecting the item runs no command from this call.
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      Dim CommandBar As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
      If ico IsNot Nothing Then
        CommandBar.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text
        CommandBar.Icon = ico
      Else
        CommandBar.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Icons
      End If
      ' It is added unconditionally, so calling this twice with one urn adds two top-level buttons
      ' unless RemoveMenuTop runs in between.
      ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Add(CommandBar)
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:AddMenuTop", ex)
    End Try
  End Sub
  ''' <summary>
  ''' First tries to take the urn out of the top-level collection, ignoring any error from that
  ''' removal.
  ''' </summary>
  Public Shared Sub RemoveMenuTop(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      ACTAPP.RevokeCommand(urn)
      Dim CommandBar As Act.UI.Core.CommandBarButton = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
      Try
        If Not CommandBar Is Nothing Then
          ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Remove(CommandBar)
        End If
      Catch ex As Exception

      End Try

      ' A second lookup follows. If the urn is still found, for example as a nested item, it is
      ' detached from the parent computed from the urn, with the same "GALLANEX:" stripping as
      ' RemoveMenuItem.
      ACTAPP.RevokeCommand(urn)
      CommandBar = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
      If Not CommandBar Is Nothing Then
        If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
          ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn.Substring(9))).RemoveSubItem(CommandBar)
        Else
          ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(CommandBar)
        End If
      End If
    Catch ex As Exception
    End Try
  End Sub
#End Region

#Region "Menu Monitoring"
  ''' <summary>
  ''' Attaches Handler to an existing ACT menu command without creating a menu item. This only
  ''' happens when a control with that URN exists, so an unknown URN registers nothing.
  ''' </summary>
  Public Shared Sub MonitorMenuItem(ByVal URN As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      Dim CommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(URN)
      If Not CommandBarControl Is Nothing Then
        ACTAPP.RegisterCommand(URN, Handler, Act.UI.RegisterType.Child)
      End If
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:MonitorMenuItem", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Revokes the handler for a URN, again only when its control is currently present in "Connected
  ''' Menus".
  ''' </summary>
  Public Shared Sub MonitorMenuItemRevoke(ByVal URN As String, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      Dim CommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(URN)
      If Not CommandBarControl Is Nothing Then
        ACTAPP.RevokeCommand(URN)
      End If
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:MonitorMenuItem", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Replaces an existing menu item's action without removing it. It builds a look-alike button
  ''' that copies the original's settings, hides the original, and inserts the copy at the
  ''' original's sub-item position. Handler is registered for the copy's URN.
  ''' </summary>
  Public Shared Sub ReplaceMenuItem(ByVal OldURN As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      Dim CommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(OldURN)
      If Not CommandBarControl Is Nothing Then
        ' The position is read before the original is hidden. -1, meaning not found among the
        ' parent's sub-items, later sends the copy to index 0.
        Dim cPosition As Integer = GetMenuPosition(OldURN, ACTAPP)
        ' The original item is hidden, not removed. A copy under "GALLANEX:" & OldURN, handled by
        ' Handler, is put in its place. Example: ".../menu/contact/new" becomes
        ' "GALLANEX:.../menu/contact/new". RestoreMenuItem reverses this.
        Dim NewURN As Object = "GALLANEX:" & OldURN
        ' MenuText = Nothing is also True for an empty string, since VB compares a Nothing string
        ' as "". Either way the original text is kept.
        Dim NewCMB As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(CommandBarControl.Text, IIf(MenuText = Nothing, CommandBarControl.Text, MenuText), Nothing, NewURN, Nothing, Nothing)
        NewCMB.AllowCustomization = CommandBarControl.AllowCustomization
        NewCMB.ControlAlignment = CommandBarControl.ControlAlignment
        NewCMB.ControlType = CommandBarControl.ControlType
        NewCMB.DisplayStyle = CommandBarControl.DisplayStyle
        NewCMB.Enabled = CommandBarControl.Enabled
        NewCMB.HasSeparator = CommandBarControl.HasSeparator
        NewCMB.Icon = CommandBarControl.Icon
        NewCMB.IsCollapsible = CommandBarControl.IsCollapsible
        NewCMB.LargeImage = CommandBarControl.LargeImage
        NewCMB.Parent = CommandBarControl.Parent
        NewCMB.SmallImage = CommandBarControl.SmallImage
        ' The constructor's tooltip argument is overwritten by the next line. The final result is
        ' the replacement text, or the original text, with the original tooltip.
        NewCMB.Text = IIf(MenuText = Nothing, CommandBarControl.Text, MenuText)
        NewCMB.ToolTip = CommandBarControl.ToolTip
        ' The original is only hidden. Inserting the copy at the same index puts it directly
        ' before the hidden original in the parent's list.
        HideMenuItem(OldURN, ACTAPP)
        Dim cParent As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(OldURN))
        ACTAPP.RegisterCommand(NewURN, Handler, Act.UI.RegisterType.Child)
        ' The parent is looked up by the old URN's path. The copy therefore sits beside the
        ' original, and RemoveMenuItem later finds it by stripping "GALLANEX:".
        If cPosition = -1 Then
          cParent.AddSubItem(NewCMB, 0)
        Else
          cParent.AddSubItem(NewCMB, cPosition)
        End If
        ' Shortcut key arrays of length 1 to 3 are copied onto the new item, looked up again by
        ' NewURN. An empty array leaves the copy with no shortcut.
        If CommandBarControl.ShortcutKeys.Length = 1 Then
          ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(NewURN).ShortcutKeys = New System.Windows.Forms.Keys() {CommandBarControl.ShortcutKeys(0)}
        ElseIf CommandBarControl.ShortcutKeys.Length = 2 Then
          ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(NewURN).ShortcutKeys = New System.Windows.Forms.Keys() {CommandBarControl.ShortcutKeys(0), CommandBarControl.ShortcutKeys(1)}
        ElseIf CommandBarControl.ShortcutKeys.Length = 3 Then
          ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(NewURN).ShortcutKeys = New System.Windows.Forms.Keys() {CommandBarControl.ShortcutKeys(0), CommandBarControl.ShortcutKeys(1), CommandBarControl.ShortcutKeys(2)}
        End If
      End If
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:ReplaceMenuItem", ex)
    End Try

  End Sub
  ''' <summary>
  ''' Undoes ReplaceMenuItem. The original is shown again, then RemoveMenuItem revokes and removes
  ''' the copy. RemoveMenuItem ignores its own errors, so this also runs without complaint when no
  ''' copy exists.
  ''' </summary>
  Public Shared Sub RestoreMenuItem(ByVal OldURN As String, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      Dim CommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(OldURN)
      ' The original is shown again first. Then the "GALLANEX:" copy and its command are removed.
      If Not CommandBarControl Is Nothing Then
        CommandBarControl.IsVisible = True
      End If
      Dim NewURN As Object = "GALLANEX:" & OldURN
      ' RemoveMenuItem sees the "GALLANEX:" prefix and strips it to find the parent of the
      ' original URN.
      RemoveMenuItem(NewURN, ACTAPP)
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:RestoreMenuItem", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Returns the zero-based index among the parent's sub-items whose Command matches URN, ignoring
  ''' case, or -1. For example, commands ".../a", ".../b", ".../c" and URN ".../B" give 1.
  ''' </summary>
  Public Shared Function GetMenuPosition(ByVal URN As String, ByVal ACTAPP As Act.UI.ActApplication) As Integer
    If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return -1
    Dim cPosition As Integer = -1
    Dim i As Integer = 0
    ' There is no Try here. A missing parent control raises from this loop to the caller, for
    ' example from ReplaceMenuItem, where it is wrapped.
    For Each CMB As Act.UI.Core.CommandBarControl In ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(URN)).SubItems
      If CMB.Command.ToString.ToLower = URN.ToLower Then
        cPosition = i
        Exit For
      End If
      i = i + 1
    Next
    Return cPosition
  End Function
#End Region

#Region "Navigation Bar"
  ''' <summary>
  ''' Relabels a menu command and optionally gives the matching navigation-bar entry an icon. All
  ''' exceptions are discarded, so a missing urn or NavBar leaves the UI partly updated.
  ''' </summary>
  Public Shared Sub UpdateNavBarItem(ByVal urn As String, _
                                    ByVal NavBarurn As String, _
                                    ByVal ButtonText As String, _
                                    ByVal cIcon As Drawing.Icon, _
                                    ByVal ACTAPP As Act.UI.ActApplication)
    Try
      ' The leading "&" makes the first character of ButtonText the item's access key. The tooltip
      ' gets the plain text.
      ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn).Text = "&" & ButtonText
      ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn).ToolTip = ButtonText

      Dim NavBarControl As Object = New Object
      ' FindControl is given the application itself, so it searches the whole window tree for
      ' "NavBar". ExpandedPanel and SubItems are resolved late-bound at run time.
      If Not FindControl("NavBar", ACTAPP) Is Nothing Then
        NavBarControl = FindControl("NavBar", ACTAPP).ExpandedPanel.SubItems.Item(NavBarurn)
      End If
      If cIcon IsNot Nothing Then
        ' The icon is applied only when the named plug-in DLL is not in the Plugins folder under
        ' the startup path. If NavBar was not found, NavBarControl is still a plain Object, the
        ' Icon assignment raises, and the empty catch ends the method.
        If Not System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Plugins\" & "Gallanex.UI.Impact.v11.dll") Then
          NavBarControl.Icon = cIcon
        End If
      End If

    Catch ex As ArgumentOutOfRangeException
    Catch ex As Exception
    End Try
  End Sub
#End Region

#Region "Toolbar Item"

  ''' <summary>
  ''' Adds one button to the first bar whose upper-cased name equals ToolbarName, so the caller must
  ''' pass the name in upper case. Position and HasSeperator are accepted but not used.
  ''' </summary>
  Public Shared Sub AddToolBarItem(ByVal ToolbarName As String, _
                              ByVal urn As String, _
                              ByVal MenuText As String, _
                              ByVal Handler As Act.UI.CommandHandler, _
                              ByVal InvImageLg As System.Drawing.Image, _
                              ByVal InvImageSm As System.Drawing.Image, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      Dim Text As String = MenuText
      Dim CommandBarButton As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(Text, Text, Nothing, urn, InvImageLg, InvImageSm)
      CommandBarButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.IconsAndText 'With vista shows as only icon

      'HasSeperator Not working for toolbars
      RemoveToolBarItem(urn, ACTAPP) 'to make sure the toolbars are not duplicated'
      ACTAPP.RegisterCommand(urn, Handler, Act.UI.RegisterType.Child)
      'Add the button to toolbars
      For Each cCmdBar As Act.UI.Core.CommandBar In ACTAPP.Explorer.CommandBarCollection
        If cCmdBar.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then Continue For
        ' The name filter above drops bars without "TOOLBAR" in their name before this exact
        ' comparison is made.
        If cCmdBar.Name.ToUpper = ToolbarName Then
          cCmdBar.ControlCollection.Add(CommandBarButton)
          ' After adding, the button's visibility is switched off and on, and DoEvents processes
          ' pending window messages before the loop stops at this first matching bar.
          CommandBarButton.IsVisible = False
          CommandBarButton.IsVisible = True
          System.Windows.Forms.Application.DoEvents()
          Exit For
        End If
      Next
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:AddToolBarItem", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Uses IconsAndText as the display style and passes the rest on to the ten-argument overload.
  ''' </summary>
  Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, ByVal sURN As String, ByVal MenuText As String, ByVal ToolTipText As String, ByVal smBitMap16 As System.Drawing.Image, ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean)
    AddToolBarItem(sToolBarName, sURN, MenuText, ToolTipText, smBitMap16, smBitMap32, HostApplication, RemoveFirstIfExists, Act.UI.Core.CommandBarControl.ItemDisplayStyle.IconsAndText)
  End Sub
  ''' <summary>
  ''' Supplies Position -1, which means append at the end.
  ''' </summary>
  Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, ByVal sURN As String, ByVal MenuText As String, ByVal ToolTipText As String, ByVal smBitMap16 As System.Drawing.Image, ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean, ByVal DisplayStyle As Integer)
    AddToolBarItem(sToolBarName, sURN, MenuText, ToolTipText, smBitMap16, smBitMap32, HostApplication, RemoveFirstIfExists, DisplayStyle, -1)
  End Sub
  ''' <summary>
  ''' Adds a toolbarItem to the toolbar. If Postion = -1 then added to end
  ''' </summary>
  Public Shared Sub AddToolBarItem(ByVal sToolBarName As String, ByVal sURN As String, ByVal MenuText As String, ByVal ToolTipText As String, ByVal smBitMap16 As System.Drawing.Image, ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication, ByVal RemoveFirstIfExists As Boolean, ByVal DisplayStyle As Integer, ByVal Position As Integer)
    ' Runs in two phases with separate handlers. The optional removal step only logs its own
    ' errors before the add step runs. A toolbar name that is not in CommandBarCollection ends the
    ' call at once.
    Try
      If HostApplication.Explorer.CommandBarCollection(sToolBarName) Is Nothing Then Exit Sub
      If RemoveFirstIfExists Then
        If HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(sURN) Then
          Dim CommandBarButton As Act.UI.Core.CommandBarControl = HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection(sURN)
          HostApplication.RevokeCommand(sURN)
          HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Remove(CommandBarButton)
        End If
      End If
    Catch ex As Exception
      LogError.Write(ex, "ACTAPPFunctions:AddToolBarItem:RemoveFirstIfExists")
    End Try
    Try
      'If ACT! uses overloads on the Add method we have to check if all the CommandBarControl
      'really exists on the CommandBar. So in this special case we don't want overloading. See Below
      If HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(sURN) Then Exit Sub
      Dim AddCommandbarControl As New Act.UI.Core.CommandBarButton(MenuText, ToolTipText, Nothing, sURN, smBitMap16, smBitMap16) 'Use the same bitmap for size 16 & 32 - removes ACT bug
      AddCommandbarControl.DisplayStyle = DisplayStyle
      ' Appending probes by reflection for an Add(CommandBarButton, Boolean) overload on the
      ' collection. If one exists it is invoked with True; otherwise the plain one-argument Add is
      ' used.
      If Position = -1 Then
        'If ACT! uses overloads on the Add method we have to check if all the CommandBarControl
        'really exists on the CommandBar. So in this special case we don't want overloading. See below
        Dim [cType] As Type = HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.GetType()
        ' GetMethod returns Nothing when no public method matches that exact parameter list, which
        ' selects the fallback branch.
        Dim miTestBug96 As MethodInfo = [cType].GetMethod("Add", New Type() {GetType(Act.UI.Core.CommandBarButton), GetType(Boolean)})
        If Not miTestBug96 Is Nothing Then
          'Its the correct version fixed by Saleslogix in build 13
          miTestBug96.Invoke(HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection, New Object() {AddCommandbarControl, True})
        Else
          'HOT FIX ACT BUG 96
          HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Add(AddCommandbarControl)
        End If
      Else
        ' Positioning works by rotation. Every existing item is snapshotted, and then, in order,
        ' each is removed and re-added at the end, with the new item appended when the counter
        ' reaches Position - 1. For example, [A,B,C] with Position 2 ends as [A,N,B,C], so
        ' Position counts from 1.
        Dim i As Integer = 0
        Dim ControlList As New System.Collections.ArrayList()
        'Hold the current control colletions in memory so we can move them below
        For Each item In HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection
          ControlList.Add(item)
        Next
        For Each item In ControlList
          ' If Position is 0, or greater than the number of existing items, no counter value
          ' matches, so the new item is never added and the existing order is only rebuilt.
          If i = Position - 1 Then
            If Not HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(AddCommandbarControl.Command) Then
              ' below looks for bug 96 which is now fixed
              Dim [cType] As Type = HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.GetType()
              Dim miTestBug96 As MethodInfo = [cType].GetMethod("Add", New Type() {GetType(Act.UI.Core.CommandBarButton), GetType(Boolean)})
              If Not miTestBug96 Is Nothing Then
                'Its the correct version fixed by Saleslogix in build 13
                miTestBug96.Invoke(HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection, New Object() {AddCommandbarControl, True})
              Else
                'HOT FIX ACT BUG 96
                HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Add(AddCommandbarControl)
              End If
            End If
          End If
          MoveToolBarItem(HostApplication.Explorer.CommandBarCollection(sToolBarName), item)
          i = i + 1
        Next
      End If
    Catch ex As Exception
      LogError.Write(ex, "ACTAPPFunctions:AddToolBarItem")
    End Try
  End Sub
  ''' <summary>
  ''' Puts "Details", "Split" and "List" buttons at the front of a toolbar, with URNs built from
  ''' sURNCore plus "_DetailsView", "_SplitView" and "_ListView". The bar must exist; a missing bar
  ''' raises and is rethrown wrapped.
  ''' </summary>
  Public Shared Sub AddToolBarItemForSplit(ByVal sToolBarName As String, ByVal sURNCore As String, ByVal smBitMap16 As System.Drawing.Image, ByVal smBitMap32 As System.Drawing.Image, ByVal HostApplication As Act.UI.ActApplication)
    Try
      Dim sURNDetail As String = sURNCore + "_DetailsView"
      Dim sURNSplit As String = sURNCore + "_SplitView"
      Dim sURNList As String = sURNCore + "_ListView"
      ' Presence of the Details URN is treated as proof that all three buttons exist already, so
      ' the call is skipped.
      If HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(sURNDetail) Then Exit Sub
      Dim AddCommandbarControlDetail As New Act.UI.Core.CommandBarButton("Details", "Details", Nothing, sURNDetail, smBitMap16, smBitMap16) 'Use the same bitmap for size 16 & 32 - removes ACT bug
      Dim AddCommandbarControlSplit As New Act.UI.Core.CommandBarButton("Split", "Split", Nothing, sURNSplit, smBitMap16, smBitMap16) 'Use the same bitmap for size 16 & 32 - removes ACT bug
      Dim AddCommandbarControlList As New Act.UI.Core.CommandBarButton("List", "List", Nothing, sURNList, smBitMap16, smBitMap16) 'Use the same bitmap for size 16 & 32 - removes ACT bug
      AddCommandbarControlDetail.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text
      AddCommandbarControlSplit.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text
      AddCommandbarControlList.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.Text

      Dim i As Integer = 0
      Dim BACKList As New System.Collections.ArrayList()

      'move all tools down and add a few
      For Each Control As Object In HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection
        ' Items whose late-bound command property equals "DD" are left out of the snapshot, so
        ' they are never rotated and stay ahead of the new buttons.
        If Control.command = "DD" Then Continue For 'This removes date separators that keep appearing on toolbar
        If Control.command = "DD" Then 'This removes date separators that keep appearing on toolbar
          Continue For
        Else
          BACKList.Add(Control)
        End If
      Next

      ' On the first pass the three buttons are appended, and then each snapshotted item is moved
      ' to the end. For example, [X,Y] becomes [Details,Split,List,X,Y]. An empty snapshot means
      ' nothing is added.
      For Each item In BACKList
        If i = 0 Then
          If Not HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(AddCommandbarControlDetail.Command) Then
            HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Add(AddCommandbarControlDetail)
          End If

          If Not HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(AddCommandbarControlSplit.Command) Then
            HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Add(AddCommandbarControlSplit)
          End If

          If Not HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Contains(AddCommandbarControlList.Command) Then
            HostApplication.Explorer.CommandBarCollection(sToolBarName).ControlCollection.Add(AddCommandbarControlList)
          End If
        End If

        MoveToolBarItem(HostApplication.Explorer.CommandBarCollection(sToolBarName), item)
        i = i + 1

      Next
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:AddToolBarItemForSplit", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Applies the same remove-then-add rotation as AddToolBarItem to a WinForms ToolStrip. Position
  ''' counts from 1, and -1 appends.
  ''' </summary>
  Public Shared Sub AddToolStripButton(ByVal toolstrip As ToolStrip, ByVal toolstripButton As ToolStripButton, ByVal RemoveFirstIfExists As Boolean, ByVal Position As Integer)
    Try
      ' With RemoveFirstIfExists, an existing button is removed and then re-added below at the
      ' requested position, which repositions it. Without the flag, an existing button ends the
      ' call.
      If RemoveFirstIfExists Then
        If toolstrip.Items.Contains(toolstripButton) Then toolstrip.Items.Remove(toolstripButton)
      End If
      If toolstrip.Items.Contains(toolstripButton) Then Exit Sub
      If Position = -1 Then
        toolstrip.Items.Add(toolstripButton)
      Else
        Dim i As Integer = 0
        Dim ControlList As New System.Collections.ArrayList()
        'Hold the current control colletions in memory so we can move them below
        For Each item In toolstrip.Items()
          ControlList.Add(item)
        Next
        ' For example, items [A,B,C] with Position 1 become [N,A,B,C]. A Position of 0 or beyond
        ' the item count adds nothing and leaves the order the same.
        For Each item In ControlList
          If i = Position - 1 Then
            If Not toolstrip.Items.Contains(toolstripButton) Then
              'ADD ToolStripButton
              'Special Overload Paramerter
              Dim [cType] As Type = toolstrip.Items.GetType()
              Dim miTestBug96 As MethodInfo = [cType].GetMethod("Add", New Type() {GetType(Act.UI.Core.CommandBarButton), GetType(Boolean)})
              If Not miTestBug96 Is Nothing Then
                'Its the correct version fixed by Saleslogix in build 13
                miTestBug96.Invoke(toolstrip.Items, New Object() {toolstripButton, True})
              Else
                'HOT FIX ACT BUG 96
                toolstrip.Items.Add(toolstripButton)
              End If
            End If
          End If
          MoveToolStripItem(toolstrip, item)
          i = i + 1
        Next
      End If
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:AddToolBarItem", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Same algorithm as AddToolStripButton, for any ToolStripItem such as separators, labels or
  ''' drop-downs. Errors are rethrown under the AddToolBarItem tag.
  ''' </summary>
  Public Shared Sub AddToolStripItem(ByVal toolstrip As ToolStrip, ByVal toolstripItem As ToolStripItem, ByVal RemoveFirstIfExists As Boolean, ByVal Position As Integer)
    Try
      If RemoveFirstIfExists Then
        If toolstrip.Items.Contains(toolstripItem) Then toolstrip.Items.Remove(toolstripItem)
      End If
      If toolstrip.Items.Contains(toolstripItem) Then Exit Sub
      If Position = -1 Then
        toolstrip.Items.Add(toolstripItem)
      Else
        Dim i As Integer = 0
        Dim ControlList As New System.Collections.ArrayList()
        'Hold the current control colletions in memory so we can move them below
        For Each item In toolstrip.Items()
          ControlList.Add(item)
        Next
        For Each item In ControlList
          If i = Position - 1 Then
            If Not toolstrip.Items.Contains(toolstripItem) Then
              'ADD ToolStripButton
              'Special Overload Paramerter
              Dim [cType] As Type = toolstrip.Items.GetType()
              Dim miTestBug96 As MethodInfo = [cType].GetMethod("Add", New Type() {GetType(Act.UI.Core.CommandBarButton), GetType(Boolean)})
              If Not miTestBug96 Is Nothing Then
                'Its the correct version fixed by Saleslogix in build 13
                miTestBug96.Invoke(toolstrip.Items, New Object() {toolstripItem, True})
              Else
                'HOT FIX ACT BUG 96
                toolstrip.Items.Add(toolstripItem)
              End If
            End If
          End If
          MoveToolStripItem(toolstrip, item)
          i = i + 1
        Next
      End If
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:AddToolBarItem", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Moves an item to the end of the strip by removing it and adding it back. The rotation loops
  ''' above depend on this to rebuild the order.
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
  ''' Moves a command-bar control to the end of the bar. It is the CommandBar counterpart used by
  ''' AddToolBarItem and AddToolBarItemForSplit.
  ''' </summary>
  Public Shared Sub MoveToolBarItem(ByVal CommandBar As Act.UI.Core.CommandBar, ByVal Toolbar As Object)
    Try
      CommandBar.ControlCollection.Remove(Toolbar)
      CommandBar.ControlCollection.Add(Toolbar)
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:MoveToolBarItem", ex)
    End Try
  End Sub

  ''' <summary>
  ''' Revokes the command and then removes the urn's control from every bar whose name contains
  ''' "TOOLBAR". A urn on several toolbars is therefore removed from all of them.
  ''' </summary>
  Public Shared Sub RemoveToolBarItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      ACTAPP.RevokeCommand(urn)
      Dim CommandBarControl As Act.UI.Core.CommandBarControl
      For Each cCmdBar As Act.UI.Core.CommandBar In ACTAPP.Explorer.CommandBarCollection
        If cCmdBar.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then Continue For
        CommandBarControl = cCmdBar.ControlCollection(urn)
        If CommandBarControl IsNot Nothing Then
          cCmdBar.ControlCollection.Remove(CommandBarControl)
        End If
      Next
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:RemoveToolBarItem", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Despite removing nothing, this hides every control on the bar whose upper-cased name equals
  ''' ToolbarName. The controls and their commands stay registered.
  ''' </summary>
  Public Shared Sub RemoveALLToolBarItems(ByVal ToolbarName As String, ByVal ACTAPP As Act.UI.ActApplication)
    Try

      For Each cCmdBar As Act.UI.Core.CommandBar In ACTAPP.Explorer.CommandBarCollection
        If cCmdBar.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then Continue For
        If cCmdBar.Name.ToUpper = ToolbarName Then
          For Each control As Act.UI.Core.CommandBarControl In cCmdBar.ControlCollection
            control.IsVisible = False
          Next
        End If
      Next
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:RemoveALLToolBarItems", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Returns the first control on the named toolbar, matched in upper case, whose Command equals
  ''' CommnandBarName. It returns Nothing when there is no match.
  ''' </summary>
  Public Shared Function GetToolBarinACT(ByVal ToolbarName As String, ByVal CommnandBarName As String, ByVal ACTAPP As Act.UI.ActApplication) As Act.UI.Core.CommandBarControl
    Try
      For Each cCmdBar As Act.UI.Core.CommandBar In ACTAPP.Explorer.CommandBarCollection
        If cCmdBar.Name.ToUpper.IndexOf("TOOLBAR") = -1 Then Continue For
        If cCmdBar.Name.ToUpper = ToolbarName Then
          For Each control As Act.UI.Core.CommandBarControl In cCmdBar.ControlCollection
            ' This comparison uses VB's default text comparison, which is case-sensitive, unlike
            ' the toolbar name match above.
            If control.Command = CommnandBarName Then
              Return control
            End If
          Next
        End If
      Next
    Catch ex As Exception
      Throw New ExceptionCustom.ACTCustomException("GetToolBarinACT: " & ex.Message)
    End Try
    Return Nothing
  End Function
#End Region

#Region " Form and Form control methods "
  ''' <summary>
  ''' Finds a control by its ToString value (Good for  finding forms and control where there are multiple instances of same control)
  ''' </summary>
  Public Shared Function FindControlByToString(ByVal ControlType As String, ByVal CurrentControl As Control) As Control
    ' Searches depth-first and pre-order: each child is tested before its own subtree, and the
    ' first hit anywhere is returned. Comparison ignores case, and a Nothing CurrentControl raises
    ' and is wrapped.
    Try
      Dim ctlFrmControl As Control
      ' Control.ToString returns the type's full name, with text appended for some controls.
      ' ShowContact and the other Show methods rely on the same prefix when they test
      ' ActiveControl.
      For Each ctlFrmControl In CurrentControl.Controls
        If ctlFrmControl.ToString.ToUpper = ControlType.ToUpper Then
          Return ctlFrmControl
        End If
        ctlFrmControl = FindControlByToString(ControlType, ctlFrmControl)
        If ctlFrmControl IsNot Nothing Then
          Return ctlFrmControl
        End If
      Next
    Catch ex As Exception
      Throw New ExceptionCustom.ACTCustomException("FindControlbyType: " & ex.Message)
    End Try
    Return Nothing
  End Function
  ''' <summary>
  ''' Depth-first search by Name, ignoring case, that returns the first match. AddGallanexTab,
  ''' RenameTABS and UpdateNavBarItem all locate controls through it.
  ''' </summary>
  Public Shared Function FindControl(ByVal ControlName As String, ByVal CurrentControl As Control) As Control
    Try
      Dim ctlFrmControl As Control
      For Each ctlFrmControl In CurrentControl.Controls
        If ctlFrmControl.Name.ToUpper = ControlName.ToUpper Then
          Return ctlFrmControl
        End If
        ctlFrmControl = FindControl(ControlName, ctlFrmControl)
        If ctlFrmControl IsNot Nothing Then
          Return ctlFrmControl
        End If
      Next
    Catch ex As Exception
      Throw New ExceptionCustom.ACTCustomException("FindControl: " & ex.Message)
    End Try
    Return Nothing
  End Function
  ''' <summary>
  ''' Matches on Control.ProductName, which comes from the product attribute of the assembly
  ''' defining the control's type, so it finds the first control supplied by that product.
  ''' </summary>
  Public Shared Function FindControlByProductName(ByVal ProductName As String, ByVal CurrentControl As Control) As Control
    Try
      If Not CurrentControl Is Nothing Then
        Dim ctlFrmControl As Control
        For Each ctlFrmControl In CurrentControl.Controls

          If ctlFrmControl.ProductName.ToUpper = ProductName.ToUpper Then
            Return ctlFrmControl
          End If

          ctlFrmControl = FindControlByProductName(ProductName, ctlFrmControl)
          If ctlFrmControl IsNot Nothing Then
            Return ctlFrmControl
          End If
        Next
      Else
        Return Nothing
      End If
    Catch ex As Exception
      Throw New ExceptionCustom.ACTCustomException("FindControlByProductName: " & ex.Message)
    End Try
    Return Nothing
  End Function
  ''' <summary>
  ''' Behaves the same as FindControl, except that a Nothing root returns Nothing instead of
  ''' raising.
  ''' </summary>
  Public Shared Function FindControlByName(ByVal Name As String, ByVal CurrentControl As Control) As Control
    Try
      If Not CurrentControl Is Nothing Then
        Dim ctlFrmControl As Control
        For Each ctlFrmControl In CurrentControl.Controls

          If ctlFrmControl.Name.ToUpper = Name.ToUpper Then
            Return ctlFrmControl
          End If

          ctlFrmControl = FindControlByName(Name, ctlFrmControl)
          If ctlFrmControl IsNot Nothing Then
            Return ctlFrmControl
          End If
        Next
      Else
        Return Nothing
      End If
    Catch ex As Exception
      Throw New ExceptionCustom.ACTCustomException("FindControlByName: " & ex.Message)
    End Try
    Return Nothing
  End Function
  ''' <summary>
  ''' Same depth-first search, comparing each control's Text without regard to case. For example,
  ''' "save" matches a button labelled "Save".
  ''' </summary>
  Public Shared Function FindControlByText(ByVal Text As String, ByVal CurrentControl As Control) As Control
    Try
      If Not CurrentControl Is Nothing Then
        Dim ctlFrmControl As Control
        For Each ctlFrmControl In CurrentControl.Controls

          If ctlFrmControl.Text.ToUpper = Text.ToUpper Then
            Return ctlFrmControl
          End If

          ctlFrmControl = FindControlByText(Text, ctlFrmControl)
          If ctlFrmControl IsNot Nothing Then
            Return ctlFrmControl
          End If
        Next
      Else
        Return Nothing
      End If
    Catch ex As Exception
      Throw New ExceptionCustom.ACTCustomException("FindControlByText: " & ex.Message)
    End Try
    Return Nothing
  End Function
#End Region

  ''' <summary>
  ''' Sets a menu item's text to strOriginal when lOriginal is True, or to strNew otherwise. Every
  ''' step is written to a log file named after the executing assembly. All exceptions are
  ''' discarded, so an unknown URN just logs "Nothing" and moves on.
  ''' </summary>
  Public Shared Sub RenameURN(ByVal URN As String, ByVal strOriginal As String, ByVal strNew As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
    Try
      Dim cLogFile As LogFile = New LogFile(True, False, Computer.JustFileNameNoExt(System.Reflection.Assembly.GetExecutingAssembly().Location))
      cLogFile.Write("ChangeMenuText: RenameURN = " & URN & ", strNew= " & strNew)
      Dim CommandBarControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(URN)
      If CommandBarControl IsNot Nothing Then
        cLogFile.Write("ChangeMenuText: cCommandBarControl = found!")

        If lOriginal Then
          CommandBarControl.Text = strOriginal
          ' Ampersand markers are stripped for the tooltip. For example, "Co&ntacts" gives the
          ' text "Co&ntacts" and the tooltip "Contacts".
          CommandBarControl.ToolTip = strOriginal.Replace("&", "")
        Else
          CommandBarControl.Text = strNew
          CommandBarControl.ToolTip = strNew.Replace("&", "")
        End If
        cLogFile.Write("ChangeMenuText: cCommandBarControl.Text = " & CommandBarControl.Text)
      Else
        cLogFile.Write("ChangeMenuText: cCommandBarControl = Nothing")
      End If

      ' This also renames the "GALLANEX:" copy made by ReplaceMenuItem, so a replaced item shows
      ' the same text as its original.
      CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection("GALLANEX:" & URN)
      If CommandBarControl IsNot Nothing Then
        If lOriginal Then
          CommandBarControl.Text = strOriginal
          CommandBarControl.ToolTip = strOriginal.Replace("&", "")
        Else
          CommandBarControl.Text = strNew
          CommandBarControl.ToolTip = strNew.Replace("&", "")
        End If
      End If
    Catch ex As Exception
    End Try

  End Sub

  ''' <summary>
  ''' This calls virtually all the menu names for contact in ACT. 
  ''' </summary>
  Public Shared Sub RenameCONTACTMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
    'Main menus
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/contactdetail", "Co&ntacts", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ' Each call pairs an ACT URN with its default caption and a caption built from NewMenuText.
    ' Passing lOriginal True restores the defaults listed here.
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/allcontacts", "&All Contacts", "&All " & Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/contact", "Co&ntacts...", Strings.SingularToPlural(NewMenuText) & "...", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/contactactivity", "Contact Activit&y...", Strings.SingularToPlural(NewMenuText) & " Activit&y...", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/ContactsByAccess", "&Contact By Access...", Strings.SingularToPlural(NewMenuText) & " By Access...", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact", "&Contacts", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/new", "&New Contact", "&New " & NewMenuText, ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/duplicate", "Duplicat&e Contact", "Duplicat&e " & NewMenuText, ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/delete", "&Delete Contact", "&Delete " & NewMenuText, ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess", "Edit &Contact Access", "Edit &" & NewMenuText & "  Access", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess/makecontactspublic", "Make Contact &Public", "Make " & NewMenuText & " &Public", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/editcontactaccess/makecontactsprivate", "&Make Contact Private", "&Make " & NewMenuText & " Private", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/updatelinkedcontact", "Update Lin&ked Contact", "Update Lin&ked " & NewMenuText, ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/addsecondarycontact", "New &Secondary Contact", "New &Secondary " & NewMenuText, ACTAPP, lOriginal)
    ' This URN is also renamed by RenameCOMPANYMenuAndView, so the routine that runs last sets its
    ' caption.
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/updatelinkedcontacts", "Update Lin&ked Contacts...", "Update Lin&ked " & NewMenuText & "...", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/contactlist", "Contact &List", NewMenuText & " &List", ACTAPP, lOriginal)
  End Sub
  ''' <summary>
  ''' This calls virtually all the menu names for group in ACT. 
  ''' </summary>
  Public Shared Sub RenameGROUPMenuAndView(ByVal NewMenuText As String, ByVal NewCompanyMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
    'MENU TEXT
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/group", "&Groups", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ' Combines both entity names. For example, when SingularToPlural turns "Team" into "Teams" and
    ' "Firm" into "Firms", the caption reads "Teams/Firms Tab".
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/groupcompanytab", "Groups/Companies Tab", Strings.SingularToPlural(NewMenuText) & "/" & Strings.SingularToPlural(NewCompanyMenuText) & " Tab", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/group", "&Groups", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/group/all", "&All Groups", "&All " & Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/saveasgroup", "Save &Lookup as Group...", "Save &Lookup as " & NewMenuText & "...", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group", "&Groups", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ' The conversion caption uses NewCompanyMenuText unchanged, without pluralising it or adding
    ' an ellipsis.
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/convert", "Convert &To Company...", "Convert &To " & NewCompanyMenuText, ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/move", "&Move Group...", "&Move " & NewMenuText & "...", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/newgroup", "New Grou&p", "New " & NewMenuText, ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/grouplist", "Group Li&st", NewMenuText & " Li&st", ACTAPP, lOriginal)
  End Sub
  ''' <summary>
  ''' This calls virtually all the menu names for Company in ACT. 
  ''' </summary>
  Public Shared Sub RenameCOMPANYMenuAndView(ByVal NewMenuText As String, ByVal NewContactMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
    ' Unlike the other rename routines, this one wraps its calls in a Try that logs errors.
    Try

      'MENU TEXT
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/company", "Com&panies", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/companies", "&Companies", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/companies/all", "&All Companies", "&All " & Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/saveascompany", "Save &Lookup as Companies...", "Save &Lookup as " & NewMenuText & "...", ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company", "&Companies", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/membership", "&Company Membership", "&" & NewMenuText & " Membership", ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/addcontact", "&Add/remove Contacts...", "&Add/remove " & Strings.SingularToPlural(NewContactMenuText) & "...", ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/addselected", "Add &Selected to Company", "Add &Selected to " & NewMenuText, ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/move", "&Move Company...", "&Move " & NewMenuText & "...", ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/newcompany", "New Company", "New " & NewMenuText, ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/linktocompany", "L&ink to Company...", "L&ink to " & NewMenuText & "...", ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/unlinkfromcompany", "Unlink fr&om Company...", "Unlink fr&om " & NewMenuText & "...", ACTAPP, lOriginal)
      ' The same URN is renamed by RenameCONTACTMenuAndView with different default text ("Update
      ' Lin&ked Contacts..."). Restoring through either routine leaves that routine's default in
      ' place.
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/updatelinkedcontacts", "Update Lin&ked Contacts....", "Update Lin&ked " & NewContactMenuText & "...", ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/createcontactfrom", "Create Con&tact from Company", "Create " & NewContactMenuText & " from " & NewMenuText & "", ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/group/company/createcompanyfrom", "Create Com&pany from Contact", "Create " & NewMenuText & " from " & NewContactMenuText, ACTAPP, lOriginal)
      ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/companylist", "Company Li&st", NewMenuText & " Li&st", ACTAPP, lOriginal)
    Catch ex As Exception
      LogError.Write(ex, "RenameCOMPANYMenuAndView")
    End Try

  End Sub

  ''' <summary>
  ''' This calls virtually all the menu names for Task in ACT. 
  ''' </summary>
  Public Shared Sub RenameTASKMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

    'MENU TEXT
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/tasklist", "Task List", NewMenuText & " List", ACTAPP, lOriginal)

  End Sub

  ''' <summary>
  ''' This calls virtually all the menu names for Opportunity in ACT. 
  ''' </summary>
  Public Shared Sub RenameOPPORTUNITYMenuAndView(ByVal NewMenuText As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)

    'MENU TEXT
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/opportunitylist", "Opportunity List", NewMenuText & " List", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/opportunitytab", "Opportunities", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/filteractivities", "&Filter Opportunities", "&Filter " & Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/opportunity/duplicate", "Duplicate Opportunity", "Duplicate " & NewMenuText, ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/opportunities", "Opport&unities", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/lookup/opportunities/allopportunities", "&All Opportunities", "&All " & Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/opportunity", "&Opportunities", Strings.SingularToPlural(NewMenuText), ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/opportunity/createquote", "Create &Quote", "Create Document...", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/opportunity/deleteopportunity", "&Delete Opportunity", "&Delete " & NewMenuText, ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/opportunity/editopportunity", "&Edit Opportunity", "&Edit " & NewMenuText, ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/opportunity/newopportunity", "&New Opportunity", "&New " & NewMenuText, ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/opportunity/pipeline", "Opportunity &Pipeline...", NewMenuText & " &Pipeline...", ACTAPP, lOriginal)
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/contact/opportunity/salesgraph", "Opportunity &Graph...", NewMenuText & " &Graph...", ACTAPP, lOriginal)

    ' The same URN as the first call in this method. This later call runs second, so its "Li&st"
    ' captions are the ones left in place.
    ACTAPPFunctions.RenameURN("act-ui://com.act/application/menu/view/opportunitylist", "Opportunity Li&st", NewMenuText & " Li&st", ACTAPP, lOriginal)
  End Sub


  ''' <summary>
  ''' This renames an active cases detail tab to the User defined ActiveCaseName so the customisations are clear
  ''' </summary>
  ''' <param name="TabName">The tab to be changed by Gallanex identifier and not tab text</param>
  ''' <param name="strNew">The Entity name to have the name changed to</param>
  ''' <param name="ACTAPP">The current ACT app</param>
  Public Shared Sub RenameTABS(ByVal TabName As String, ByVal strOriginal As String, ByVal strNew As String, ByVal ACTAPP As Act.UI.ActApplication, ByVal lOriginal As Boolean)
    Try
      ' Searches the whole application window for the first "Tabs" control and exits quietly if
      ' there is none.
      If ACTAPP Is Nothing = True Then Exit Sub
      ' Only the first control named "Tabs" is searched. Pages copied into "GallanexTabs" by
      ' AddGallanexTab are separate TabPage objects and are not renamed here.
      Dim TabsControl As TabControl = CType(FindControl("Tabs", ACTAPP), TabControl)
      If TabsControl Is Nothing Then Exit Sub
      For Each tabCase As TabPage In TabsControl.TabPages
        ' Tabs are matched by their Name, ignoring case, not by the visible Text, so renaming one
        ' does not stop it from being found on later calls.
        If TabName.ToUpper = tabCase.Name.ToUpper Then
          If lOriginal Then
            tabCase.Text = strOriginal
          Else
            tabCase.Text = strNew
          End If
        End If
      Next
    Catch ex As Exception
      LogError.Write(ex, "RenameTABS")
    End Try
  End Sub


  ''' <summary>
  ''' Builds a top-level menu for a custom view with New, Modify and Delete children. The same
  ''' Handler receives all three commands and must tell them apart by URN, for example
  ''' ".../menu/Case/New:Case".
  ''' </summary>
  Public Shared Sub AddMenuCustomViewToTopLevel(ByVal CustomViewName As String, ByVal sEntityName As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      If CustomViewName = Nothing Then Return
      ' The cleaned name forms the top URN. For example, "service case" becomes
      ' ".../menu/Service-Case". RemoveMenuCustomView cleans names the same way, so the URNs
      ' match.
      CustomViewName = ACTAPPFunctions.CustomViewNameCleaned(CustomViewName)
      Dim Text As String = Strings.SingularToPlural(CustomViewName)
      Dim urn As String = "act-ui://com.act/application/menu/" & CustomViewName
      Dim CommandBarCustomViewBase As Act.UI.Core.CommandBarButton = New Act.UI.Core.CommandBarButton(Text, Text & " menu", Nothing, urn, Nothing, Nothing)
      CommandBarCustomViewBase.Parent = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection
      ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Add(CommandBarCustomViewBase)
      ' The child URNs are built from sEntityName, not from the cleaned view name. Only the
      ' captions use CustomViewName.
      Dim CommandBarNew As Act.UI.Core.CommandBarControl = New Act.UI.Core.CommandBarButton("New " & CustomViewName & "...", "New " & CustomViewName, Nothing, "act-ui://com.act/application/menu/" & sEntityName & "/New:" & sEntityName, Nothing, Nothing)
      Dim CommandBarModify As Act.UI.Core.CommandBarControl = New Act.UI.Core.CommandBarButton("Modify " & CustomViewName & "...", "Modify " & CustomViewName, Nothing, "act-ui://com.act/application/menu/" & sEntityName & "/Modify:" & sEntityName, Nothing, Nothing)
      Dim CommandBarDelete As Act.UI.Core.CommandBarControl = New Act.UI.Core.CommandBarButton("Delete " & CustomViewName & "...", "Delete " & CustomViewName, Nothing, "act-ui://com.act/application/menu/" & sEntityName & "/Delete:" & sEntityName, Nothing, Nothing)
      ' The top-level button is added without a registered command. Only the three child URNs get
      ' the handler.
      ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" & sEntityName & "/New:" & sEntityName, Handler, Act.UI.RegisterType.Child)
      ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" & sEntityName & "/Modify:" & sEntityName, Handler, Act.UI.RegisterType.Child)
      ACTAPP.RegisterCommand("act-ui://com.act/application/menu/" & sEntityName & "/Delete:" & sEntityName, Handler, Act.UI.RegisterType.Child)
      CommandBarCustomViewBase.AddSubItem(CommandBarNew)
      CommandBarCustomViewBase.AddSubItem(CommandBarModify)
      CommandBarCustomViewBase.AddSubItem(CommandBarDelete)
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:AddMenuCustomView", ex)
    End Try
  End Sub
  ''' <summary>
  ''' Removes a menu made by AddMenuCustomViewToTopLevel. Errors are rethrown under the
  ''' AddMenuCustomView tag.
  ''' </summary>
  Public Shared Sub RemoveMenuCustomView(ByVal CustomViewName As String, ByVal ACTAPP As Act.UI.ActApplication)
    Try
      If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return
      If CustomViewName = Nothing Then Return
      CustomViewName = ACTAPPFunctions.CustomViewNameCleaned(CustomViewName)
      Dim urn As String = "act-ui://com.act/application/menu/" & CustomViewName
      If MenuItemExists(urn, ACTAPP) Then
        Dim CommandBarCustomViewBase As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
        If Not CommandBarCustomViewBase Is Nothing Then
          ' Child commands are revoked through each sub-item's own Command, so the entity name
          ' used to build them is not needed here.
          For Each cTMPCommandBarControls As Act.UI.Core.CommandBarControl In CommandBarCustomViewBase.SubItems
            ACTAPP.RevokeCommand(cTMPCommandBarControls.Command)
          Next
        End If
        ACTAPP.RevokeCommand(urn)
        CommandBarCustomViewBase.IsVisible = False
        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn).IsVisible = False
        ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Remove(CommandBarCustomViewBase)
      End If
    Catch ex As Exception
      Throw New Exception("ACTAPPFunctions:AddMenuCustomView", ex)
    End Try
  End Sub

  ''' <summary>
  ''' Turns a view name into a URN segment: title case, with spaces replaced by hyphens. The result
  ''' depends on the current thread's culture.
  ''' </summary>
  Public Shared Function CustomViewNameCleaned(ByVal ViewName As String) As String
    ' Lowercasing comes first because ToTitleCase leaves all-capital words unchanged. For example,
    ' "SALES ORDER" becomes "sales order", then "Sales Order", then "Sales-Order".
    ViewName = Threading.Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(ViewName.ToLower)
    ViewName = ViewName.Replace(" ", "-")
    Return ViewName
  End Function
End Class
