' Shows the plug-in's custom views as frmViewGeneric forms next to the host application's own
' views, and adds host menu entries for custom sub-entities. ShowViewCustom reuses or builds the
' form for an entity and keeps it in the shared CustomViewArray and CurrentfrmViewGeneric. It
' hosts the form either as an MDI child or, when the host is not MDI, as a borderless child
' filling the host window with the host's command bars hidden. ShowViewACT undoes this to bring
' the host's own view back, re-showing the bars that HideACTToolbars hid. ImpactMenusUpdate builds
' a menu with New, Modify and Delete items for each enabled row of the CustomViews table, all
' routed to CustomMenuClick.
Imports Act.UI
Imports System
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Controls
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Views
Imports Act.Framework
Imports Act.Framework.Security
Imports Act.Shared
Imports Act.Shared.Extensions
Imports Act.Shared.Collections
Imports Act.UI.Core
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Views.Views
Imports Gallanex.UI.Forms

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region "Variables"
    'CustomViews
#End Region

#Region "Contants"
#If False Then ' A repeat of GALLANEX_URN_VIEW_NEW (the same URN), built once from ImpactforACT.vb.
    Public Const GALLANEX_URN_VIEW_NEW As String = _
     "act-ui://com.act/application/menu/view/CreateNewView"
#End If
#End Region


#Region "Custom View Entity"

    ''' <summary>
    ''' Brings the host's own view back in front of the custom forms. When the host is not MDI, it
    ''' hides every custom form, re-shows the current view's command bars and sets each MDI child
    ''' back to Normal. When the host is MDI, it brings the current view to the front and
    ''' re-attaches any detached custom form as an MDI child. It returns HostApplication.CurrentView
    ''' even when a step fails and is logged.
    ''' </summary>
    Private Function ShowViewACT() As IView
        Dim strViewName As String

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then strViewName = ""
            If Not HostApplicationIsMDI Then
                For Each frmv As frmViewGeneric In CustomViewArray
                    frmv.Hide()
                Next
                If Not HostApplication.CurrentViewCommandBars Is Nothing Then
                    For Each cc As Act.UI.Core.CommandBar In HostApplication.CurrentViewCommandBars
                        HostApplication.Explorer.CommandBarCollection(cc.Name).IsVisible = True
                    Next
                End If
                ' The host's MdiClient is found by its ToString text, and the search runs again
                ' for each check and for the loop.
                If Not ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication) Is Nothing Then
                    If Not ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication).Controls Is Nothing Then
                        For Each objFrmParent As Object In ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication).Controls
                            ' A child that is not a Form makes CType throw, and the Catch below
                            ' then ends the loop for the children that remain.
                            If Not CType(objFrmParent, Form).WindowState = FormWindowState.Normal Then CType(objFrmParent, Form).WindowState = FormWindowState.Normal
                        Next
                    End If
                End If
            Else
                HostApplication.CurrentView.bringtofront()
                For Each frmv As frmViewGeneric In CustomViewArray
                    ' Only forms without an MDI parent are re-attached. The border goes back to
                    ' Sizable because the embedded mode in ShowViewCustom sets it to None.
                    If frmv.MdiParent Is Nothing Then
                        frmv.FormBorderStyle = FormBorderStyle.Sizable
                        frmv.MdiParent = HostApplication
                        frmv.WindowState = FormWindowState.Normal
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
        Return HostApplication.CurrentView
    End Function

    ''' <summary>
    ''' Returns the usrViewGeneric of the form now shown. It returns Nothing for the new-view URN,
    ''' when a BeforeNew handler cancels, or when any step throws.
    ''' </summary>
    Private Function ShowViewCustom(ByVal ViewURN As String, ByVal sEntityName As String) As usrViewGeneric
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim mdi As MdiClient = CType(ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication), System.Windows.Forms.MdiClient)

            Dim frmToRemove As frmViewGeneric = Nothing
            ' The create-new-view URN opens the welcome wizard and shows no view.
            If ViewURN = GALLANEX_URN_VIEW_NEW Then
                OpenWelcomeWizard()
                Return Nothing
            End If
            ' With the "Last" startup preference, the view is remembered per database. For entity
            ' "Projects" on database "Sales", the key "StartupRememberViewName.Sales" gets
            ' "Custom.Projects".
            If Preferences.GetValue("StartupRememberView") = "Last" Then
                Preferences.SetValue(("StartupRememberViewName." & HostFramework.CurrentDatabase), "Custom." & sEntityName)
            End If

            Dim blnViewOpen As Boolean = False
            ' The loop does three jobs: it matches the host view's window state in MDI mode,
            ' disposes orphaned forms in non-MDI mode, and looks for a form of this entity,
            ' comparing names without regard to case.
            For Each frmv As frmViewGeneric In CustomViewArray
                If HostApplicationIsMDI Then
                    If Not frmv.MdiParent Is Nothing Then
                        frmv.WindowState = HostApplication.CurrentView.WindowState
                    End If
                Else
                    If frmv.ParentForm Is Nothing Then
                        frmv.DisposeView()
                    End If
                End If

                If frmv.EntityName.ToUpper = sEntityName.ToUpper Then
                    If Not frmv.IsDisposed Then
                        blnViewOpen = True
                        If Not HostApplicationIsMDI Then HideACTToolbars()
                        frmv.Show()
                        frmv.BringToFront()
                        CurrentfrmViewGeneric = frmv
                    Else
                        ' Only the last disposed match is kept. It is removed after the loop so
                        ' that CustomViewArray does not change while it is being enumerated.
                        frmToRemove = frmv
                    End If
                End If
            Next
            If Not frmToRemove Is Nothing Then CustomViewArray.Remove(frmToRemove)

            ' A reused view is refreshed only while it holds fewer than 200 items. At 150 items
            ' the list reloads; at 250 it is shown as it was. DoEvents first lets the newly shown
            ' form paint.
            If Not CurrentfrmViewGeneric Is Nothing Then
                If Not CurrentfrmViewGeneric.IsDisposed Then
                    If CurrentfrmViewGeneric.CurrentViewGeneric.EntityName.ToUpper = sEntityName.ToUpper Then
                        Application.DoEvents()
                        If CurrentfrmViewGeneric.CurrentViewGeneric.Count < 200 Then
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            CurrentfrmViewGeneric.CurrentViewGeneric.RefreshList(True)
                        End If
                    End If
                End If
            End If

            If Not blnViewOpen Then
                Cursor.Current = Cursors.WaitCursor
                Dim c As New CustomViewEventArgs(ViewURN, sEntityName)
                ' The BeforeNew handlers decide Cancel. When it is True, nothing is built, so the
                ' If that follows always sees Cancel as False.
                c.Cancel = Gallanex.Common.Toolkit.Views.RaiseEventBeforeNew(c)
                If c.Cancel Then Return Nothing
                If Not c.Cancel Then
                    Dim bmpView As Bitmap = Nothing
                    ' The embedded bitmap is the default icon, and a shared "<entity>.jpg" such as
                    ' "Projects.jpg" replaces it. The image is copied into a new Bitmap so the
                    ' stream and the source image can both be disposed. Any read error is ignored
                    ' and the default stays.
                    bmpView = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
                    Try
                        Dim strImage As String = Preferences.PreferenceFolderShared & sEntityName & ".jpg"
                        If IO.File.Exists(strImage) Then
                            Using imagefile As New FileStream(strImage, FileMode.Open, FileAccess.Read)
                                Using img As Image = Image.FromStream(imagefile)
                                    bmpView = New Bitmap(img)
                                End Using
                            End Using
                        End If
                    Catch ex As Exception
                    End Try
                    CurrentfrmViewGeneric = New frmViewGeneric(HostApplication, HostFramework, ApplicationMode, ViewURN, sEntityName, bmpView)
                    ' The new form copies the host view's window state, except that a minimized
                    ' host view opens the form as Normal.
                    Select Case HostApplication.CurrentView.WindowState
                        Case FormWindowState.Maximized
                            CurrentfrmViewGeneric.WindowState = FormWindowState.Maximized
                        Case FormWindowState.Normal
                            CurrentfrmViewGeneric.WindowState = FormWindowState.Normal
                        Case FormWindowState.Minimized
                            CurrentfrmViewGeneric.WindowState = FormWindowState.Normal
                    End Select
                    ' The form is added to CustomViewArray before it is shown, so later calls find
                    ' it and reuse it.
                    CustomViewArray.Add(CurrentfrmViewGeneric)

                    ' In MDI mode the form becomes a child of the host. Otherwise it is embedded
                    ' as a non-top-level, borderless control that fills the host and covers the
                    ' host's view, whose toolbars are hidden; ShowViewACT reverses this.
                    If HostApplicationIsMDI Then
                        CurrentfrmViewGeneric.MdiParent = HostApplication
                        CurrentfrmViewGeneric.Show()
                    Else
                        HideACTToolbars()
                        CurrentfrmViewGeneric.Dock = DockStyle.Fill
                        CurrentfrmViewGeneric.TopLevel = False
                        CurrentfrmViewGeneric.FormBorderStyle = FormBorderStyle.None
                        HostApplication.Controls.Add(CurrentfrmViewGeneric)
                        CurrentfrmViewGeneric.Show()
                        CurrentfrmViewGeneric.BringToFront()
                    End If

                    ' DoEvents lets the new form paint before the first, possibly slow, load of
                    ' its list.
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                    ' as 035's plug-in, before the first refresh: the saved date range is set and the Date Range panel's choice refreshes the list
                    CurrentfrmViewGeneric.CurrentViewGeneric.RefreshFirstTime()
                    CurrentfrmViewGeneric.CurrentViewGeneric.RefreshList(True)
                    ' AfterNew and then Loaded are raised only for a newly built view, each with
                    ' its own event args.
                    Gallanex.Common.Toolkit.Views.RaiseEventAfterNew(CurrentfrmViewGeneric.CurrentViewGeneric, New CustomViewEventArgs(ViewURN, sEntityName))
                    Gallanex.Common.Toolkit.Views.RaiseEventLoaded(CurrentfrmViewGeneric.CurrentViewGeneric, New CustomViewEventArgs(ViewURN, sEntityName))
                End If
            End If
            ' ViewChanged is raised for both reused and new views, after any refresh has run.
            Gallanex.Common.Toolkit.Views.RaiseEventViewChanged(CurrentfrmViewGeneric.CurrentViewGeneric, New CustomViewEventArgs(ViewURN, sEntityName))
            Return CurrentfrmViewGeneric.CurrentViewGeneric
        Catch ex As Exception
            LogError.Write(ex, "usrCustomViewsShow")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Hides each command bar of the host's current view, looked up by name in the explorer's
    ''' collection. ShowViewACT makes the same bars visible again.
    ''' </summary>
    Private Sub HideACTToolbars()
        Try
            If Not HostApplication.CurrentViewCommandBars Is Nothing Then
                For Each cc As Act.UI.Core.CommandBar In HostApplication.CurrentViewCommandBars
                    HostApplication.Explorer.CommandBarCollection(cc.Name).IsVisible = False
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "HideACTToolbars")
        End Try
    End Sub

    ''' <summary>
    ''' Hides every custom form without disposing it, so ShowViewCustom can show the same form
    ''' again. Nothing happens while CustomViewArray is Nothing.
    ''' </summary>
    Public Function HideAllViewCustom() As Boolean
        Try
            If Not CustomViewArray Is Nothing Then
                For Each frmv As frmViewGeneric In CustomViewArray
                    frmv.Hide()
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "HideAllViewCustom")
        End Try
    End Function

    ''' <summary>
    ''' Reloads every custom form's list. An exception on one form stops the refresh of the forms
    ''' after it.
    ''' </summary>
    Public Function RefreshAllViewCustom() As Boolean
        Try
            If Not CustomViewArray Is Nothing Then
                For Each frmv As frmViewGeneric In CustomViewArray
                    frmv.RefreshList(True)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "HideAllViewCustom")
        End Try
    End Function

    ''' <summary>
    ''' Disposes each form but leaves it in CustomViewArray. ShowViewCustom later finds a disposed
    ''' form of an entity and removes it.
    ''' </summary>
    Private Function DisposeAllViewCustom() As Boolean
        Try
            If Not CustomViewArray Is Nothing Then
                For Each frmv As frmViewGeneric In CustomViewArray
                    frmv.Dispose()
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "DisposeAllViewCustom")
        End Try
    End Function


    ''' <summary>
    ''' Runs only when logged on and when the CustomViews table exists. It first hides each contact
    ''' submenu that already holds New, Modify or Delete items, then adds menus for every row whose
    ''' master switch is on.
    ''' </summary>
    Private Sub ImpactMenusUpdate()
        ' Add Commandbar out of Custom views (LEGACY)
        Try
            If Not HostFramework.IsLoggedOn Then Exit Sub
            ' bln is passed as True only for the first parent item added and as False after that.
            Dim bln As Boolean = True
            If odsSubEntities.Tables("CustomViews") IsNot Nothing Then
                For Each cbitem As CommandBarButton In HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/contact").SubItems
                    For Each cbsubitem As CommandBarButton In cbitem.SubItems
                        ' A whole contact submenu is hidden as soon as one of its items carries a
                        ' New, Modify or Delete command.
                        If cbsubitem.Command.Contains("/New:") Or cbsubitem.Command.Contains("/Modify:") Or cbsubitem.Command.Contains("/Delete:") Then
                            cbitem.IsVisible = False
                            Exit For
                        End If
                    Next
                Next
                Dim objEntity As Object
                For Each row As DataRow In odsSubEntities.Tables("CustomViews").Rows
                    ' For a row named "Projects", the key is
                    ' "<database>.MasterSwitch.Gallanex.UI.iCustomView_Projects", and it must equal
                    ' "TRUE" in any case.
                    If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch." & "Gallanex.UI.iCustomView" & "_" + row("Name")).ToString().ToUpper() = "TRUE" Then
                        ' A row whose name yields no entity descriptor, or no sub-entity manager,
                        ' adds no menu.
                        objEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CType(row("Name"), String))
                        If Not objEntity Is Nothing Then

                            'Get the Subentity Manager to work with 
                            Dim objSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(objEntity)
                            If Not objSubEntityManager Is Nothing Then

                                'Der Einfachheit halber liefert CustomEntityManagers auch Shortcuts zu ParentEntity und Datarow:
                                Dim strMenuURN As String = String.Empty
                                'You can obtain the ParentEntity from the Manager directly or through the SubentityManager - If you work in a subentity context:
                                Dim pe As ParentEntity = objSubEntityManager.ManagedEntity.ParentEntity

                                ' The parent flags are tested in order: Contact, then Company,
                                ' then Group, then Opportunity, and the first match sets the URN.
                                ' A sub-entity linked to both contacts and groups gets the contact
                                ' URN.
                                If (pe And ParentEntity.Contact) = ParentEntity.Contact Then 'As we programmed these subentities to be linked to contacts
                                    strMenuURN = CStr("act-ui://com.act/application/menu/contact/" + row("Name"))
                                End If
                                If strMenuURN = String.Empty Then
                                    If (pe And ParentEntity.Company) = ParentEntity.Company Then 'As we programmed these subentities to be linked to companies
                                        strMenuURN = CStr("act-ui://com.act/application/menu/group/company/" + row("Name"))
                                    End If
                                End If
                                If strMenuURN = String.Empty Then
                                    If (pe And ParentEntity.Group) = ParentEntity.Group Then 'As we programmed these subentities to be linked to groups
                                        strMenuURN = CStr("act-ui://com.act/application/menu/group/" + row("Name"))
                                    End If
                                End If
                                If strMenuURN = String.Empty Then
                                    If (pe And ParentEntity.Opportunity) = ParentEntity.Opportunity Then 'As we programmed these subentities to be linked to opportunities
                                        strMenuURN = CStr("act-ui://com.act/application/menu/opportunity/" + row("Name"))
                                    End If
                                End If
                                ' The parent item has no handler, and its three children all go to
                                ' CustomMenuClick. For Name "Projects" and DisplayName "Project"
                                ' under contacts, the first child's URN is
                                ' ".../menu/contact/Projects/New:Projects" and its caption is "New
                                ' Project".
                                ACTAPPFunctions.AddMenuItem(strMenuURN, CStr(row("DisplayName")), Nothing, HostApplication, 0, bln, Nothing)
                                bln = False
                                ACTAPPFunctions.AddMenuItem(CStr(strMenuURN + "/New:" + row("Name")), CStr("New " + row("DisplayName")), AddressOf CustomMenuClick, HostApplication, 0, False, Nothing)
                                ACTAPPFunctions.AddMenuItem(CStr(strMenuURN + "/Modify:" + row("Name")), CStr("Modify " + row("DisplayName")), AddressOf CustomMenuClick, HostApplication, 0, False, Nothing)
                                ACTAPPFunctions.AddMenuItem(CStr(strMenuURN + "/Delete:" + row("Name")), CStr("Delete " + row("DisplayName")), AddressOf CustomMenuClick, HostApplication, 0, False, Nothing)
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsAddMenus")
        End Try
    End Sub

    ''' <summary>
    ''' Removes a menu "view/&lt;Name&gt;" for each CustomViews row. If the table is absent, reading
    ''' its Rows throws, and the Catch logs the error.
    ''' </summary>
    Private Sub ImpactMenusRemove()
        Try
            For Each row As DataRow In odsSubEntities.Tables("CustomViews").Rows

                ACTAPPFunctions.RemoveMenuCustomView(CStr("view/" + row("Name")), HostApplication)
            Next
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsRemoveMenus")
        End Try
    End Sub


#End Region

End Class
