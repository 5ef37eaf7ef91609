Imports System.ComponentModel.Design
Imports Act.Framework
Imports Act.Framework.Forms
Imports Act.UI
Imports Act.UI.Serialization
Imports Act.UI.Core
Imports Act.Framework.License
Imports Act.Shared
Imports Act.Framework.Custom
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.CustomCapture
Imports Act.Framework.CustomEntities
Imports Act.Framework.Entities
Imports Act.Framework.Impact.Message
Imports Act.Framework.Security
Imports Act.Framework.SupplementalData
Imports Act.Framework.SystemDatabase
Imports Act.Framework.Preferences
Imports Act.Framework.WebsiteTrack
Imports Act.UI.Forms

Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.ButtonBar

Imports Gallanex
Imports Gallanex.Database
Imports Gallanex.Common
Imports Gallanex.Common.Hook
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Views
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.ImportEngine

Partial Public Class ImpactforACT
    Implements IPlugin


#Region "Common Code"


    'Array of Deatal Views created for each view folder

    ''' <summary>
    ''' ShowViewCustom treats this URN as a request for the new-view page, not as a custom view.
    ''' </summary>
    Public Const GALLANEX_URN_VIEW_NEW As String = "act-ui://com.act/application/menu/view/CreateNewView"


#End Region


#Region "Custom Views - Code"


#Region "Show/Hide/Refresh/Dispose"


    ''' <summary>
    ''' Shows the open form for an entity name, compared case-insensitively, or creates one.
    ''' Returns its usrViewGeneric, or Nothing for the new-view URN, when a BeforeNew handler
    ''' cancels, or after a logged error.
    ''' </summary>
    Friend Function ShowViewCustom(ByVal ViewURN As String, ByVal sEntityName As String) As Gallanex.Common.Views.usrViewGeneric

        Try

            Me.IsCustomViewOnTop = True
            Cursor.Current = Cursors.WaitCursor

            Dim oMDIClientObjectProperty As MdiClient = CType(ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication), MdiClient)

            Dim CustomViewToRemove As frmViewGeneric = Nothing 'If Disposed form has been found - the form will be removed from the Array

            ' This check comes before the startup preference is saved, so the new-view URN is
            ' never remembered as the last view. A real view is stored as "Custom." plus the
            ' entity name, e.g. "Custom.Projects".
            If (ViewURN = GALLANEX_URN_VIEW_NEW) Then
                'Open the new view screen
                OpenAbout(frmAboutImpact.TabPageIndex.tabNewView)
                Return Nothing
            End If

            'Remember the custom view as the startup view
            If Preferences.GetValue("StartupRememberView") = "Last" Then Preferences.SetValue("StartupRememberViewName." & HostFramework.CurrentDatabase, "Custom." & sEntityName)

            Dim ShowViewFound As Boolean = False

            ' Disposed entries are only recorded inside this loop and removed after it,
            ' because removing from an ArrayList while For Each runs over it throws.
            For Each CustomView As frmViewGeneric In CustomViewArray

                'Check that the MDIParent is Equal to ACT/ If not Equal then do not show - as not valid as a current form - Close the form
                If (Me.HostApplicationIsMDI) Then
                    ' Copies the host's current window state so a reused view matches the
                    ' built-in views rather than keeping a state from an earlier session.
                    If (CustomView.MdiParent Is Nothing = False) Then CustomView.WindowState = CType(HostApplication.CurrentView.WindowState, FormWindowState) 'Form has previously been maximised in another inctance of ACT
                Else
                    ' In non-MDI mode views live as child controls of the host window. One
                    ' with no parent form has been detached, so it is disposed and the
                    ' IsDisposed check below treats it as gone.
                    If CustomView.ParentForm Is Nothing Then CustomView.DisposeView()
                End If

                'Show the active form but check the EntityName is the same as form
                If CustomView.EntityName.ToUpper = sEntityName.ToUpper Then

                    'Check that this is not a disposed Form - May not be required as disposed forms have already been removed from the array
                    If CustomView.IsDisposed = False Then
                        ShowViewFound = True

                        'Check that the control exists and is visible - in case it has been closed by the ACT Explorer
                        If Me.HostApplicationIsMDI = False Then HideACTToolbars()
                        CustomView.Show()
                        CustomView.BringToFront()

                        ' If several open forms match, the last one in the array becomes
                        ' current.
                        Me.CurrentfrmViewGeneric = CustomView

                    Else

                        'Remove Disposed Form - It will be removed outside this Array declation
                        CustomViewToRemove = CustomView

                    End If
                End If

            Next

            'Remove disposed Form from Array
            If CustomViewToRemove Is Nothing = False Then Me.CustomViewArray.Remove(CustomViewToRemove)

            'Refresh Existing Form
            If (Me.CurrentfrmViewGeneric Is Nothing = False) _
            AndAlso (Me.CurrentfrmViewGeneric.IsDisposed = False) _
            AndAlso (Me.CurrentfrmViewGeneric.CurrentViewGeneric Is Nothing = False) _
            AndAlso (Me.CurrentfrmViewGeneric.CurrentViewGeneric.EntityName.ToUpper = sEntityName.ToUpper) Then

                ' DoEvents lets the shown form paint before the list refresh holds the UI
                ' thread.
                Application.DoEvents()
                Me.CurrentfrmViewGeneric.CurrentViewGeneric.RefreshList(False)

            End If


            'Dont create a new instance of a Custom View that has been found
            If ShowViewFound = False Then

                ' Set again because DoEvents above lets Cursor.Current fall back to the
                ' default; the same applies after the refreshes below.
                Cursor.Current = Cursors.WaitCursor
                Dim e As New Classes.CustomViewEventArgs(ViewURN, sEntityName)
                ' BeforeNew handlers can cancel. When cancelled no form is created and
                ' Nothing is returned.
                e.Cancel = Gallanex.Common.Toolkit.Views.RaiseEventBeforeNew(e)
                If e.Cancel Then Return Nothing

                If e.Cancel = False Then

                    Dim bmp As Bitmap = Nothing
                    bmp = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
                    Try

                        ' Optional icon from the workgroup supplemental folder, e.g. entity
                        ' "Projects" gives "<workgroup>\Gallanex\Toolkit\Projects.jpg". Any
                        ' failure here keeps the embedded bitmap.
                        Dim strImageFilePath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & sEntityName & ".jpg"
                        If IO.File.Exists(strImageFilePath) Then
                            'Workaround for GDI+ created as exeptions '.FromFile Build a GDI+ Exception
                            Using fs As New IO.FileStream(strImageFilePath, IO.FileMode.Open, IO.FileAccess.Read)
                                Using img As Image = Image.FromStream(fs)
                                    bmp = New Bitmap(img)
                                End Using
                            End Using
                        End If

                    Catch ex As Exception
                    End Try

                    Me.CurrentfrmViewGeneric = New frmViewGeneric(Me, ViewURN, sEntityName, bmp)

                    Select Case HostApplication.CurrentView.WindowState
                        Case FormWindowState.Maximized : Me.CurrentfrmViewGeneric.WindowState = FormWindowState.Maximized
                        Case FormWindowState.Normal : Me.CurrentfrmViewGeneric.WindowState = FormWindowState.Normal
                        ' A minimised host view gives Normal here, so a new view is never
                        ' created minimised.
                        Case FormWindowState.Minimized : Me.CurrentfrmViewGeneric.WindowState = FormWindowState.Normal
                    End Select

                    ' Added before it is shown, so a later call for the same entity finds and
                    ' reuses it instead of creating a second form.
                    Me.CustomViewArray.Add(Me.CurrentfrmViewGeneric)

                    If Me.HostApplicationIsMDI = True Then
                        Me.CurrentfrmViewGeneric.MdiParent = HostApplication
                        Me.CurrentfrmViewGeneric.Show()
                    Else
                        HideACTToolbars()

                        Me.CurrentfrmViewGeneric.Dock = DockStyle.Fill
                        ' A Form must stop being top-level before it can be added to another
                        ' control's Controls collection, because Windows Forms rejects a
                        ' top-level control there. Docking with no border makes it fill the
                        ' host window like a built-in view.
                        Me.CurrentfrmViewGeneric.TopLevel = False
                        Me.CurrentfrmViewGeneric.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                        HostApplication.Controls.Add(Me.CurrentfrmViewGeneric)
                        Me.CurrentfrmViewGeneric.Show()
                        Me.CurrentfrmViewGeneric.BringToFront()
                    End If

                    Application.DoEvents()
                    ' RefreshFirstTime runs before RefreshList. AfterNew and Loaded fire only
                    ' after both, so their handlers see loaded data.
                    Me.CurrentfrmViewGeneric.RefreshFirstTime()
                    Me.CurrentfrmViewGeneric.RefreshList()

                    Cursor.Current = Cursors.WaitCursor

                    Gallanex.Common.Toolkit.Views.RaiseEventAfterNew(Me.CurrentfrmViewGeneric.CurrentViewGeneric, New Classes.CustomViewEventArgs(ViewURN, sEntityName))
                    Gallanex.Common.Toolkit.Views.RaiseEventLoaded(Me.CurrentfrmViewGeneric.CurrentViewGeneric, New Classes.CustomViewEventArgs(ViewURN, sEntityName))

                End If

            End If

            ' ViewChanged fires on every call that gets this far, for a reused view as well as
            ' a new one.
            Gallanex.Common.Toolkit.Views.RaiseEventViewChanged(Me.CurrentfrmViewGeneric.CurrentViewGeneric, New Classes.CustomViewEventArgs(ViewURN, sEntityName))

            Return Me.CurrentfrmViewGeneric.CurrentViewGeneric

        Catch ex As Exception
            LogError.Write(ex, "usrCustomViewsShow")
        End Try

        Return Nothing

    End Function


    ''' <summary>
    ''' Passes the lookup to every open view whose entity matches. No view is created or brought
    ''' forward, and the result is False on every path.
    ''' </summary>
    Friend Function ShowViewCustomWithLookup(ByVal ViewURN As String, ByVal sEntityName As String, ByVal FieldName As String, ByVal val As Object) As Boolean

        Try

            Me.IsCustomViewOnTop = True
            Cursor.Current = Cursors.WaitCursor

            Dim oMDIClientObjectProperty As MdiClient = CType(ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication), MdiClient)

            Dim CustomToRemove As frmViewGeneric = Nothing 'If Disposed form has been found - the form will be removed from the Array

            For Each CustomViewItem As frmViewGeneric In CustomViewArray

                'Check that the MDIParent is equal to ACT - if not, close things over
                If (Me.HostApplicationIsMDI) Then
                    If (CustomViewItem.MdiParent Is Nothing = False) Then CustomViewItem.WindowState = CType(HostApplication.CurrentView.WindowState, FormWindowState) 'Form has previously been maximised in another inctance of ACT
                Else
                    If CustomViewItem.ParentForm Is Nothing Then CustomViewItem.DisposeView()
                End If

                'Show the active form but check the EntityName is the same as form
                If CustomViewItem.EntityName.ToUpper = sEntityName.ToUpper Then

                    'Check that this is not a disposed Form - May not be required as disposed forms have already been removed from the array
                    If CustomViewItem.IsDisposed = False Then
                        CustomViewItem.Lookup(FieldName, CType(val, String))

                    Else

                        'Remove Disposed Form - It will be removed outside this Array declation
                        CustomToRemove = CustomViewItem

                    End If
                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "ShowViewCustomWithLookup")

        End Try

        Return False

    End Function


    Private Sub HideACTToolbars()

        Try

            If HostApplication.CurrentViewCommandBars Is Nothing = False Then
                For Each cmdBar As CommandBar In HostApplication.CurrentViewCommandBars
                    ' Each of the current view's bars is hidden by name through the explorer's
                    ' collection, so host toolbars do not show over an embedded view.
                    HostApplication.Explorer.CommandBarCollection(cmdBar.Name).IsVisible = False
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "HideACTToolbars")

        End Try

    End Sub


    Public Function HideAllViewCustom() As Boolean

        Try

            If Me.CustomViewArray Is Nothing = False Then
                For Each frmTemp As frmViewGeneric In CustomViewArray
                    frmTemp.Hide()
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "HideAllViewCustom")
        End Try

    End Function


    Public Function RefreshAllViewCustom() As Boolean

        Try

            If Me.CustomViewArray Is Nothing = False Then
                For Each frmTemp As frmViewGeneric In CustomViewArray
                    frmTemp.RefreshList()
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshAllViewCustom")
        End Try

    End Function


    Private Function DisposeAllViewCustom() As Boolean

        Try

            If Me.CustomViewArray Is Nothing = False Then
                For Each frmTemp As frmViewGeneric In Me.CustomViewArray
                    ' Forms are disposed but stay in CustomViewArray; ShowViewCustom checks
                    ' IsDisposed before reusing an entry.
                    frmTemp.Dispose()
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "DisposeAllViewCustom")
        End Try

    End Function


#End Region


#Region "Custom - Create"


    ''' <summary>
    ''' Hides any contact submenu that already holds New, Modify or Delete entries, then adds a
    ''' submenu with those three entries for each custom table switched on for the current
    ''' database. Only the contact menu is scanned for old entries.
    ''' </summary>
    Private Sub ImpactMenusUpdate()

        Dim AddSeperator As Boolean
        Dim ContactMenu As CommandBarButton
        Dim SubMenu As CommandBarButton

        Try

            If HostFramework.IsLoggedOn = False Then Exit Sub
            AddSeperator = True

            For Each ContactMenu In HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/contact").SubItems
                For Each SubMenu In ContactMenu.SubItems
                    If SubMenu.Command.Contains("/New:") Or SubMenu.Command.Contains("/Modify:") Or SubMenu.Command.Contains("/Delete:") Then
                        ContactMenu.IsVisible = False
                        ' Exit For leaves only the inner loop; the outer loop goes on to the
                        ' next contact submenu.
                        Exit For
                    End If
                Next
            Next

            'New Main Menus
            For Each dr As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows

                'Check if the view is a CustomTable and contains the name of a CustomEntity
                If (dr.ViewIsCustomTable = True) AndAlso (Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Gallanex.UI.iCustomView_" & dr.ViewCustomTableName).ToString.ToUpper = "TRUE") Then

                    ' Tables reach here only when the preference
                    ' "<database>.MasterSwitch.Gallanex.UI.iCustomView_<table>" reads TRUE in
                    ' any letter case. A table with no custom entity descriptor or sub-entity
                    ' manager gets no menu.
                    Dim CEDUDRUN As Object = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, dr.ViewCustomTableName)
                    If CEDUDRUN Is Nothing = False Then

                        Dim SubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CEDUDRUN)
                        If SubEntityManager Is Nothing = False Then

                            Dim ConactMenuUERN As String = String.Empty
                            Dim EntityParent As Act.Framework.CustomEntities.ParentEntity = SubEntityManager.ManagedEntity.ParentEntity
                            If (EntityParent And GallanexEnumorators.ParentEntity.Contact) = GallanexEnumorators.ParentEntity.Contact Then ConactMenuUERN = "act-ui://com.act/application/menu/contact/" & dr.ViewCustomTableName
                            If ConactMenuUERN = String.Empty AndAlso (EntityParent And GallanexEnumorators.ParentEntity.Company) = GallanexEnumorators.ParentEntity.Company Then ConactMenuUERN = "act-ui://com.act/application/menu/group/company/" & dr.ViewCustomTableName
                            If ConactMenuUERN = String.Empty AndAlso (EntityParent And GallanexEnumorators.ParentEntity.Group) = GallanexEnumorators.ParentEntity.Group Then ConactMenuUERN = "act-ui://com.act/application/menu/group/" & dr.ViewCustomTableName
                            If ConactMenuUERN = String.Empty AndAlso (EntityParent And GallanexEnumorators.ParentEntity.Opportunity) = GallanexEnumorators.ParentEntity.Opportunity Then ConactMenuUERN = "act-ui://com.act/application/menu/opportunity/" & dr.ViewCustomTableName

                            ' Only the first submenu added in a pass gets a separator.
                            ACTAPPFunctions.AddMenuItem(ConactMenuUERN, dr.ViewCustomTableDisplayName, Nothing, HostApplication, 0, AddSeperator, Nothing)
                            AddSeperator = False

                            ACTAPPFunctions.AddMenuItem(ConactMenuUERN & "/New:" & dr.ViewCustomTableName, "New " & dr.ViewCustomTableDisplayName, AddressOf CustomMenuClick, HostApplication, 0, False, Nothing)
                            ACTAPPFunctions.AddMenuItem(ConactMenuUERN & "/Modify:" & dr.ViewCustomTableName, "Modify " & dr.ViewCustomTableDisplayName, AddressOf CustomMenuClick, HostApplication, 0, False, Nothing)
                            ACTAPPFunctions.AddMenuItem(ConactMenuUERN & "/Delete:" & dr.ViewCustomTableName, "Delete " & dr.ViewCustomTableDisplayName, AddressOf CustomMenuClick, HostApplication, 0, False, Nothing)

                        End If
                    End If

                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "CustomViewsAddMenus")
        End Try

    End Sub


    ''' <summary>
    ''' Runs over every available view, custom table or not, removing "view/" plus its view
    ''' name.
    ''' </summary>
    Private Sub ImpactMenusRemove()

        Try
            For Each dr As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                ACTAPPFunctions.RemoveMenuCustomView("view/" & dr.ViewName, HostApplication)
            Next

        Catch ex As Exception
            LogError.Write(ex, "CustomViewsRemoveMenus")
        End Try

    End Sub


#End Region


#Region "Custom DetailView - Tabs"


    Private Sub ImpactDetailsViewUpdate(ByVal CurrentViewName As String)

        Try

            If HostApplication.CurrentViewName Is Nothing Then Exit Sub
            If False Then


                For Each dr As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows


                    'Check if the view is a CustomTable and contains the name of a CustomEntity.
                    If dr.ViewIsCustomTable = True Then

                        Dim CEDUDRUN As Object = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, dr.ViewCustomTableName)

                        If CEDUDRUN Is Nothing = False Then

                            'Create and Add Tabs
                            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                                If (CEDUDRUN.ParentEntity And GallanexEnumorators.ParentEntity.Contact) = GallanexEnumorators.ParentEntity.Contact Then
                                    If dr.ContactDetails = True Then
                                        ImpactDetailsViewCreateTab(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityTabMode.Contact, dr.ViewCustomTableName, dr.ViewCustomTableDisplayName)
                                    End If
                                End If
                            End If

                            If HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                                If (CEDUDRUN.ParentEntity And GallanexEnumorators.ParentEntity.Company) = GallanexEnumorators.ParentEntity.Company Then
                                    If dr.CompanyDetails = True Then
                                        ImpactDetailsViewCreateTab(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityTabMode.Company, dr.ViewCustomTableName, dr.ViewCustomTableDisplayName)
                                    End If
                                End If
                            End If

                            If HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                                If (CEDUDRUN.ParentEntity And GallanexEnumorators.ParentEntity.Group) = GallanexEnumorators.ParentEntity.Group Then
                                    If dr.GroupDetails = True Then
                                        ImpactDetailsViewCreateTab(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityTabMode.Group, dr.ViewCustomTableName, dr.ViewCustomTableDisplayName)
                                    End If
                                End If
                            End If

                            If HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                                If (CEDUDRUN.ParentEntity And GallanexEnumorators.ParentEntity.Opportunity) = GallanexEnumorators.ParentEntity.Opportunity Then
                                    If dr.OppDetails = True Then
                                        ImpactDetailsViewCreateTab(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityTabMode.Opportunity, dr.ViewCustomTableName, dr.ViewCustomTableDisplayName)
                                    End If
                                End If
                            End If
                        End If

                    Else

                        'Remove the Tab
                        ImpactDetailsViewRemoveTab(dr.ViewCustomTableName)

                    End If
                Next 'dr.ViewCustomTableName

            End If

        Catch ex As Exception
            LogError.Write(ex, "CustomViewsAddTabs")
        End Try

    End Sub


    Private Sub cTabControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs)
        Dim lstrEntityNameXXX As String = ""
    End Sub


    ''' <summary>
    ''' Works only on the four detail views and their TabControl named "Tabs". TabPages(name)
    ''' finds pages by their Name, not their caption.
    ''' </summary>
    Private Sub ImpactDetailsViewCreateTab(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal EntityName As String, ByVal sTabDisplayName As String)

        Dim cTabControl As System.Windows.Forms.TabControl
        Dim TabExists As Boolean
        Dim TabFound As Boolean
        Dim TabDetails As usrTabControlGeneric

        'Find the TabControl on the current view - If we are getting to this point - it is more than likely MutliDuty or Contact
        Select Case Me.HostApplication.CurrentViewName
            Case "Act.UI.IContactDetailView"
            Case "Act.UI.ICompanyDetailView"
            Case "Act.UI.IGroupDetailView"
            Case "Act.UI.IOpportunityDetailView"
            Case Else
                Exit Sub
        End Select

        cTabControl = CType(ACTAPPFunctions.FindControl("Tabs", Me.HostApplication.CurrentView), System.Windows.Forms.TabControl)
        If cTabControl Is Nothing Then Exit Sub


        TabExists = False
        TabFound = False

        'Check if TabFound (by pagename)
        'Check if the Datagrid already exists. The form may not have been DISPOSED BY ACT if the Focus has been placed on another form.
        'else if the datagrid does not exists - the datagrid will need to be added
        If Not cTabControl.TabPages(sTabDisplayName) Is Nothing Then
            ' A page keyed by the display name with no controls gets a new tab control, and
            ' one holding a single usrTabControlGeneric is left as it is. Any other content
            ' falls through to the custom-tab check below.
            If cTabControl.TabPages(sTabDisplayName).Controls.Count = 0 Then

                TabFound = True

                'Tab Page Exists, but the tab control has been removed
                TabDetails = New usrTabControlGeneric(Me.HostApplication, Me.HostFramework, Preferences, Me.ApplicationMode, EntityTabMode, EntityName, sTabDisplayName, False)
                cTabControl.TabPages(sTabDisplayName).Controls.Add(TabDetails)

            ElseIf cTabControl.TabPages(sTabDisplayName).Controls.Count = 1 Then

                If TypeOf cTabControl.TabPages(sTabDisplayName).Controls(0) Is usrTabControlGeneric Then
                    TabFound = True
                Else
                    TabFound = False
                End If

            End If
        End If

        'Check to see if this is already a CustomEntity Tab or a default User tab.
        'If the tab found is not a Custom Tab, then a new Custom Tab will need to be created.
        If TabFound = False Then
            ' Pages this method creates are named "<entity>_GallanexCustomTab", e.g.
            ' "Projects_GallanexCustomTab", so this lookup finds them on later calls and no
            ' second page is added.
            If Not cTabControl.TabPages(EntityName & "_GallanexCustomTab") Is Nothing Then

                'Tab is already a custom tab
                'Tab found - Which will be linked to the grid - all good.

            Else

                'Tab needs to be added to the control.

                'Default Tab is not found or the tab found is not the current custom tabview.
                'Create new form - This needs to be done at this point as we need to access a function and Sub within the form.
                Dim TabEventArgs As New Classes.CustomViewEventArgs(Nothing, EntityName)
                TabEventArgs.Cancel = Gallanex.Common.Toolkit.Tabs.RaiseEventBeforeNew(TabEventArgs)
                If TabEventArgs.Cancel Then Exit Sub

                Dim TabPage As System.Windows.Forms.TabPage

                TabDetails = New usrTabControlGeneric(Me.HostApplication, Me.HostFramework, Preferences, Me.ApplicationMode, EntityTabMode, EntityName, sTabDisplayName, False)

                TabPage = New System.Windows.Forms.TabPage(sTabDisplayName)
                TabPage.Name = EntityName & "_GallanexCustomTab"
                ' The image key equals the page name, so an image list entry under that key is
                ' shown on the tab.
                TabPage.ImageKey = TabPage.Name
                TabPage.Text = sTabDisplayName

                TabPage.Controls.Add(TabDetails)

                TabDetails.Visible = True
                ' The page is added through the layout designer rather than straight into
                ' cTabControl.
                HostApplication.UILayoutDesignerManager.AddTabToCurrentLayout(TabPage)

            End If
        End If

    End Sub

    Private Sub ImpactDetailsViewRemoveTabs()

        Try

            For Each dr As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                'Check if the view is a CustomTable and contains the name of a CustomEntity.
                If dr.ViewIsCustomTable = True Then
                    ImpactDetailsViewRemoveTab(dr.ViewCustomTableName)
                End If
            Next 'dr.ViewCustomTableName

            ' The flags are set only after every removal has run; if one throws, they keep
            ' their previous values.
            Me.CustomViewsAddTabsContactDetail = True
            Me.CustomViewsAddTabsCompanyDetails = True
            Me.CustomViewsAddTabsGroupDetails = True
            Me.CustomViewsAddTabsOpportunityDetails = True


        Catch ex As Exception
            LogError.Write(ex, "ImpactDetailsViewRemoveTabs")
        End Try

    End Sub


#End Region


#End Region

End Class
