' Switches the Act host between its own views and the plugin's custom entity views, and adds
' custom entity menus and detail-view tabs. Custom view forms live in the shared CustomViewArray,
' with CurrentfrmViewGeneric tracking the one last shown. ShowViewCustom reuses a live form for an
' entity or builds, registers and shows a new one. ShowViewACT and HideACTToolbars undo or prepare
' that switch, differently for MDI and SDI hosts. Menus and tabs come from the rows of the
' "CustomViews" table in odsSubEntities. Toolkit events follow a fixed order: BeforeNew
' (cancellable), then AfterNew and Loaded for new views only, then ViewChanged on every successful
' show.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Collections.Generic
Imports System.IO

Imports Act.Framework
Imports Act.Framework.ContactManagement
Imports Act.Framework.GroupManagement
Imports Act.Framework.CustomEntities

Imports Act.Shared
Imports Act.Shared.Enumerations
Imports Act.Shared.Extensions
Imports Act.UI
Imports Act.UI.Core
Imports Janus.Windows
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl

Imports System.IO.Path

Imports System.Text.RegularExpressions

Imports Microsoft.Win32

Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Controls
Imports Gallanex.Common.ACT
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Hook
Imports Gallanex.Common.Views

#End Region

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region "Declarations"

#End Region

#Region "Custom View"

    ''' <summary>
    ''' Asks each registered custom form's inner view to reload its preferences. An exception is
    ''' logged and stops the loop for the remaining forms. The function always returns Nothing.
    ''' </summary>
    Private Function CustomViewsLoadPreferences() As Gallanex.Common.Views.usrViewGeneric
        Try
            If CustomViewArray IsNot Nothing Then
                For Each frmCustomView As frmViewGeneric In CustomViewArray
                    frmCustomView.CurrentViewGeneric.LoadPreferences()
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsLoadPreferences")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Gives the upper-cased entity name of the view from GetActiveCustomView, so callers can
    ''' compare names without caring about case. Returns an empty string when there is no active
    ''' view or on error.
    ''' </summary>
    Private Function GetActiveCustomViewName() As String
        Try
            Dim ActiveView As usrViewGeneric = GetActiveCustomView()
            If ActiveView Is Nothing Then
                Return String.Empty
            End If
            Return CType(ActiveView, usrViewGeneric).EntityName.ToUpper
        Catch ex As Exception
            LogError.Write(ex, "GetActiveCustomViewName")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns to Act's own view. In SDI it hides every custom form and makes the current view's
    ''' command bars visible again, reversing HideACTToolbars, then resets MDI children to Normal.
    ''' In MDI it fronts the Act view and turns embedded custom forms into MDI children.
    ''' HostApplication.CurrentView is returned even after a logged exception.
    ''' </summary>
    Private Function ShowViewACT() As Act.UI.IView

        Dim sEntityName As String
        Try

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                sEntityName = ""
            End If

            If Not Me.HostApplicationIsMDI Then 'SDI
                'Remove (i.e hide) the Custom views
                For Each frmView As frmViewGeneric In Me.CustomViewArray
                    frmView.Hide()
                Next

                If HostApplication.CurrentViewCommandBars IsNot Nothing Then
                    For Each oCommandbar As CommandBar In HostApplication.CurrentViewCommandBars
                        HostApplication.Explorer.CommandBarCollection(oCommandbar.Name).IsVisible = True
                    Next
                End If

                ' Exit Try jumps past the rest of the block to the Return, so a host without an
                ' MdiClient still gets its current view back.
                If ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication) Is Nothing Then Exit Try

                If ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication).Controls IsNot Nothing Then
                    For Each frmView As Object In ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication).Controls
                        ' Each MdiClient child is cast to Form, and any window not in the Normal
                        ' state is reset to Normal.
                        If CType(frmView, Form).WindowState <> FormWindowState.Normal Then
                            CType(frmView, Form).WindowState = FormWindowState.Normal
                        End If
                    Next
                End If

            Else 'MDI

                'Bring the current View to the front for the user
                HostApplication.CurrentView.bringtofront()

                'Which are the custom views that are NOT embedded in the explorer
                For Each frmView As frmViewGeneric In Me.CustomViewArray
                    ' Forms with no MdiParent are the ones ShowViewCustom embedded in SDI mode as
                    ' borderless panels. A sizable border and the host as MdiParent turn them into
                    ' ordinary MDI windows.
                    If frmView.MdiParent Is Nothing Then
                        frmView.FormBorderStyle = FormBorderStyle.Sizable
                        frmView.MdiParent = HostApplication

                        'Fix the glitch of overlapping toolbars
                        frmView.WindowState = FormWindowState.Normal
                    End If
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "")
        End Try

        Return HostApplication.CurrentView

    End Function

    ''' <summary>
    ''' Shows the custom view for sEntityName, matching case-insensitively. A live registered form
    ''' is reused and refreshed. Otherwise a new form is built, registered, shown and loaded.
    ''' Returns its inner view, or Nothing when the wizard opens, a BeforeNew handler cancels, or an
    ''' error occurs.
    ''' </summary>
    Private Function ShowViewCustom(ByVal ViewURN As String, ByVal sEntityName As String) As usrViewGeneric
        Try
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim host As System.Windows.Forms.MdiClient = CType(ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication), System.Windows.Forms.MdiClient)

            Dim frmToRemove As frmViewGeneric = Nothing

            'Check to see if the selected menu item is the new user defined view
            If ViewURN = GALLANEX_URN_VIEW_NEW Then
                ' The "new view" entry opens the wizard instead of a view, so nothing is shown and
                ' Nothing comes back.
                OpenWelcomeWizard()
                Return Nothing
            End If

            'Remember the this view
            If Preferences.GetValue("StartupRememberView") = "Last" Then
                ' The name is stored per database, e.g. entity "Projects" is saved as
                ' "Custom.Projects" under "StartupRememberViewName." plus the current database.
                Preferences.SetValue("StartupRememberViewName." & HostFramework.CurrentDatabase, "Custom." & sEntityName)
            End If

            'Bring the form in front for this Library
            Dim bFound As Boolean = False
            ' Every registered form is visited, not only the match. In MDI mode, MDI children take
            ' the current Act view's window state. In SDI mode, forms without a ParentForm are
            ' passed to DisposeView.
            For Each frmView As frmViewGeneric In CustomViewArray
                If Me.HostApplicationIsMDI Then
                    If frmView.MdiParent IsNot Nothing Then
                        frmView.WindowState = CType(HostApplication.CurrentView.WindowState, FormWindowState)
                    End If
                Else
                    If frmView.ParentForm Is Nothing Then frmView.DisposeView() 'avoids memory leak
                End If

                If frmView.EntityName.ToUpper = sEntityName.ToUpper Then
                    If Not frmView.IsDisposed Then
                        bFound = True
                        If Not Me.HostApplicationIsMDI Then
                            HideACTToolbars()
                        End If
                        frmView.Show()
                        frmView.BringToFront()
                        CurrentfrmViewGeneric = frmView
                    Else
                        ' Only the last disposed match is kept. It is removed after the loop, so
                        ' the collection is not changed while being enumerated.
                        frmToRemove = frmView
                    End If
                End If
            Next

            'Remove the disposed CustomView from the collection.
            If frmToRemove IsNot Nothing Then
                CustomViewArray.Remove(frmToRemove)
            End If

            'Refresh the data each time
            If CurrentfrmViewGeneric IsNot Nothing Then
                If Not CurrentfrmViewGeneric.IsDisposed Then
                    ' CurrentfrmViewGeneric may still be a form from an earlier call, so the
                    ' entity check makes sure only the requested view is refreshed.
                    If CurrentfrmViewGeneric.CurrentViewGeneric.EntityName.ToUpper = sEntityName.ToUpper Then
                        ' DoEvents lets the just-shown form paint before the list reload starts.
                        Application.DoEvents()
                        ' Only small views are reloaded on reuse, e.g. 150 items refresh but 200
                        ' or more keep their current list.
                        If CurrentfrmViewGeneric.CurrentViewGeneric.Count < 200 Then
                            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                            CurrentfrmViewGeneric.CurrentViewGeneric.RefreshList(True)
                        End If
                    End If
                End If
            End If


            ' Reused views jump to Done. This skips creation and the AfterNew and Loaded events,
            ' but ViewChanged still fires.
            If bFound Then GoTo Done 'All done

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim CustomViewEventArgs As New CustomViewEventArgs(ViewURN, sEntityName)

            ' The handlers' return value becomes Cancel.
            CustomViewEventArgs.Cancel = Toolkit.Views.RaiseEventBeforeNew(CustomViewEventArgs)
            ' When a handler cancels, no view is created and Nothing is returned.
            If CustomViewEventArgs.Cancel Then Return Nothing

            Dim bmpMyViewIcon As System.Drawing.Bitmap = Nothing

            ' The embedded bitmap is the fallback icon. A shared "<entity>.jpg" replaces it when
            ' one exists.
            bmpMyViewIcon = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
            Try
                'Use the image saved for this Library, if there is one
                Dim nFileName As String = Preferences.PreferenceFolderShared & sEntityName & ".jpg"
                If IO.File.Exists(nFileName) Then
                    ' The image is copied into a new Bitmap, so the icon stays usable after the
                    ' file stream is closed.
                    Using fs As New FileStream(nFileName, FileMode.Open, FileAccess.Read)
                        Using imgFile As Image = Image.FromStream(fs)
                            bmpMyViewIcon = New System.Drawing.Bitmap(imgFile)
                        End Using
                    End Using
                End If

            Catch ex As Exception
                'Dont prevent view from loading
            End Try

            ' The new form becomes the current one before being registered and shown, so the later
            ' events and the return value all refer to it.
            CurrentfrmViewGeneric = New frmViewGeneric(HostApplication, HostFramework, ApplicationMode, ViewURN, sEntityName, bmpMyViewIcon)

            'Match the window state of the current view
            Select Case HostApplication.CurrentView.WindowState
                Case FormWindowState.Maximized
                    CurrentfrmViewGeneric.WindowState = FormWindowState.Maximized
                Case FormWindowState.Normal
                    CurrentfrmViewGeneric.WindowState = FormWindowState.Normal
                Case FormWindowState.Minimized
                    ' A minimized Act view maps to Normal, so a new custom view never opens
                    ' minimized.
                    CurrentfrmViewGeneric.WindowState = FormWindowState.Normal
            End Select

            ' Registering before showing lets later ShowViewCustom calls find and reuse this form.
            CustomViewArray.Add(CurrentfrmViewGeneric)

            If HostApplicationIsMDI Then
                'Show the View in a Sperate MDI Window
                CurrentfrmViewGeneric.MdiParent = HostApplication
                CurrentfrmViewGeneric.Show()
            Else
                HideACTToolbars()

                'Show the View in a Panel
                CurrentfrmViewGeneric.Dock = DockStyle.Fill
                ' TopLevel must be False before a Form can be added to another control's Controls.
                ' Docking with no border makes it fill the host window like a panel.
                CurrentfrmViewGeneric.TopLevel = False
                CurrentfrmViewGeneric.FormBorderStyle = FormBorderStyle.None
                HostApplication.Controls.Add(CurrentfrmViewGeneric)
                CurrentfrmViewGeneric.Show()
                CurrentfrmViewGeneric.BringToFront()
            End If

            Application.DoEvents()

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            'Load the details
            CurrentfrmViewGeneric.CurrentViewGeneric.RefreshList(True)

            ' AfterNew and Loaded fire only for newly created views, after their first full
            ' RefreshList.
            Toolkit.Views.RaiseEventAfterNew(CurrentfrmViewGeneric.CurrentViewGeneric, New CustomViewEventArgs(ViewURN, sEntityName))

            Toolkit.Views.RaiseEventLoaded(CurrentfrmViewGeneric.CurrentViewGeneric, New CustomViewEventArgs(ViewURN, sEntityName))

Done:
            ' Reached both by new views and by the GoTo for reused ones, so ViewChanged fires on
            ' every successful show.
            Toolkit.Views.RaiseEventViewChanged(CurrentfrmViewGeneric.CurrentViewGeneric, New CustomViewEventArgs(ViewURN, sEntityName))

            Return CurrentfrmViewGeneric.CurrentViewGeneric

        Catch ex As Exception
            ' Any failure is logged and yields Nothing, so callers must handle a missing view.
            LogError.Write(ex, "usrCustomViewsShow")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Hides, in the explorer's command bar collection, each bar listed for the current Act view,
    ''' looked up by name. ShowViewACT's SDI branch makes the same bars visible again.
    ''' </summary>
    Private Sub HideACTToolbars()
        Try
            If HostApplication.CurrentViewCommandBars IsNot Nothing Then
                For Each oCommandbar As CommandBar In HostApplication.CurrentViewCommandBars
                    HostApplication.Explorer.CommandBarCollection(oCommandbar.Name).IsVisible = False
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "HideACTToolbars")
        End Try
    End Sub

    ''' <summary>
    ''' Hides the forms without disposing them, so ShowViewCustom can show them again later. Always
    ''' returns False.
    ''' </summary>
    Public Function HideAllViewCustom() As Boolean
        Try
            If CustomViewArray IsNot Nothing Then
                For Each frmUser As frmViewGeneric In CustomViewArray
                    frmUser.Hide()
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "HideAllViewCustom")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reloads every registered form with no size limit, unlike the 200-item limit on reuse in
    ''' ShowViewCustom. Always returns False.
    ''' </summary>
    Public Function RefreshAllViewCustom() As Boolean
        Try
            If CustomViewArray IsNot Nothing Then
                For Each frmView As frmViewGeneric In CustomViewArray
                    frmView.RefreshList(True)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "HideAllViewCustom")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Disposes each form but leaves it in CustomViewArray. Always returns False.
    ''' </summary>
    Private Function DisposeAllViewCustom() As Boolean
        Try
            If CustomViewArray IsNot Nothing Then
                For Each frmUser As frmViewGeneric In CustomViewArray
                    frmUser.Dispose()
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "DisposeAllViewCustom")
        End Try
        Return False
    End Function

#End Region

#Region "Menu"

    ''' <summary>
    ''' Rebuilds custom entity menus. It needs a logged-on framework and a CustomViews table. It
    ''' first hides contact submenus built earlier. Then, for each switched-on entity whose
    ''' descriptor and sub-entity manager resolve, it adds a parent item plus New, Modify and Delete
    ''' items handled by CustomMenuClick.
    ''' </summary>
    Private Sub ImpactMenusUpdate()
        Try

            If Not HostFramework.IsLoggedOn Then Exit Sub

            Dim bFirstTime As Boolean = True

            If odsSubEntities.Tables("CustomViews") Is Nothing Then Exit Sub

            'Hide the menus that already hold the new/modify/delete items of the custom views
            Dim ComBarButtonMaster As CommandBarButton
            Dim ComBarButtonChild As CommandBarButton

            For Each ComBarButtonMaster In HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/contact").SubItems
                ' One matching child is enough to hide its whole parent item. Exit For stops
                ' scanning that parent's other children.
                For Each ComBarButtonChild In ComBarButtonMaster.SubItems
                    If (ComBarButtonChild.Command.Contains("/New:") Or ComBarButtonChild.Command.Contains("/Modify:") Or ComBarButtonChild.Command.Contains("/Delete:")) Then
                        ComBarButtonMaster.IsVisible = False
                        Exit For
                    End If
                Next
            Next

            For Each row As DataRow In odsSubEntities.Tables("CustomViews").Rows

                ' Only the text "TRUE" switches an entity on. The key is upper-cased, e.g.
                ' database "Sales" and entity "Projects" give
                ' "SALES.MASTERSWITCH.GALLANEX.UI.ICUSTOMVIEW_PROJECTS".
                If Preferences.GetValue((CStr(Preferences.CurrentDatabaseName & ".MasterSwitch." & "Gallanex.UI.iCustomView" & "_" & row("Name"))).ToString.ToUpper) = "TRUE" Then


                    ' A row whose descriptor or sub-entity manager cannot be resolved gets no menu
                    ' at all.
                    Dim ent As Object = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, row("Name"))

                    If ent IsNot Nothing Then

                        'get Subentity manager from the Custom Subentity. 
                        Dim subEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(ent)
                        If subEntityManager IsNot Nothing Then

                            Dim sMenuLink As String = String.Empty
                            Dim oParentEntity As ParentEntity = subEntityManager.ManagedEntity.ParentEntity

                            If (oParentEntity And ParentEntity.Contact) = ParentEntity.Contact Then sMenuLink = "act-ui://com.act/application/menu/contact/" + row("Name")
                            If sMenuLink = String.Empty AndAlso (oParentEntity And ParentEntity.CompanyGroup) = ParentEntity.CompanyGroup Then sMenuLink = "act-ui://com.act/application/menu/group/company/" + row("Name")
                            If sMenuLink = String.Empty AndAlso (oParentEntity And ParentEntity.RelationshipGroup) = ParentEntity.RelationshipGroup Then sMenuLink = "act-ui://com.act/application/menu/group/" + row("Name")
                            If sMenuLink = String.Empty AndAlso (oParentEntity And ParentEntity.Opportunity) = ParentEntity.Opportunity Then sMenuLink = "act-ui://com.act/application/menu/opportunity/" + row("Name")

                            ' bFirstTime is True only for the first entity added in this run, then
                            ' False for all later items.
                            ACTAPPFunctions.AddMenuItem(sMenuLink, CStr(row("DisplayName")), Nothing, HostApplication, 0, bFirstTime, Nothing)
                            bFirstTime = False


                            ' Commands take the form link + "/New:" + name, e.g.
                            ' ".../contact/Projects/New:Projects". These are the markers the
                            ' hiding loop looks for on the next run.
                            ACTAPPFunctions.AddMenuItem(sMenuLink & "/New:" + row("Name"), "New " + row("DisplayName"), AddressOf CustomMenuClick, HostApplication, 0, False, Nothing)
                            ACTAPPFunctions.AddMenuItem(sMenuLink & "/Modify:" + row("Name"), "Modify " + row("DisplayName"), AddressOf CustomMenuClick, HostApplication, 0, False, Nothing)
                            ACTAPPFunctions.AddMenuItem(sMenuLink & "/Delete:" + row("Name"), "Delete " + row("DisplayName"), AddressOf CustomMenuClick, HostApplication, 0, False, Nothing)

                        End If

                    End If

                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "CustomViewsAddMenus")
        End Try
    End Sub

    Private Sub ImpactMenusRemove()
        Try
            ' Each row's menu is removed through the "view/" + name path. A missing CustomViews
            ' table raises an exception, which is logged.
            For Each row As DataRow In odsSubEntities.Tables("CustomViews").Rows
                ACTAPPFunctions.RemoveMenuCustomView("view/" + row("Name"), HostApplication)
            Next
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsRemoveMenus")
        End Try
    End Sub

#End Region

#Region "Details View"

    Private Sub ImpactDetailsViewUpdate(ByVal ShowProgressbar As Boolean)
        Try
            If odsSubEntities.Tables.Count = 0 Then Exit Sub

        Catch ex As Exception
            LogError.Write(ex, "CustomViewsAddTabs")

        End Try
    End Sub

    Private Sub cTabControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs)
        Dim s As String = ""
    End Sub

    ''' <summary>
    ''' Adds one custom tab to Act's contact, company, group or opportunity detail view. Checks and
    ''' lookups use Me.HostApplication, while the page is handed over through the HostApplication
    ''' parameter's UILayoutDesignerManager, not added to cTabControl directly.
    ''' </summary>
    Private Sub ImpactDetailsViewCreateTab(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal sACTViewName As String, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal sEntityName As String, ByVal sTabDisplayName As String)

        Select Case Me.HostApplication.CurrentViewName
            Case "Act.UI.IContactDetailView", "Act.UI.ICompanyDetailView", "Act.UI.IGroupDetailView", "Act.UI.IOpportunityDetailView"
            Case Else
                Exit Sub
        End Select

        Dim cTabControl As TabControl = CType(ACTAPPFunctions.FindControl("Tabs", CType(Me.HostApplication.CurrentView, Control)), TabControl)
        If cTabControl Is Nothing Then
            Exit Sub
        End If

        ' The page name, entity name plus "_GallanexCustomTab", is the guard that stops the same
        ' tab being added twice.
        If cTabControl.TabPages(sEntityName & "_GallanexCustomTab") IsNot Nothing Then
            Exit Sub
        End If

        Dim CustomViewEventArgs As New CustomViewEventArgs(Nothing, sEntityName)
        ' A Tabs BeforeNew handler can cancel, and then no tab is built.
        CustomViewEventArgs.Cancel = Tabs.RaiseEventBeforeNew(CustomViewEventArgs)
        If CustomViewEventArgs.Cancel Then Exit Sub

        Dim ucTab As New usrTabControlGeneric(Me.HostApplication, Me.HostFramework, ApplicationMode, EntityTabMode, sEntityName, sTabDisplayName, False)
        Dim t As New TabPage(sTabDisplayName)
        ' This name is the one the duplicate check above looks for, e.g.
        ' "Projects_GallanexCustomTab".
        t.Name = sEntityName & "_GallanexCustomTab"
        t.Text = sTabDisplayName
        t.Controls.Add(ucTab)
        HostApplication.UILayoutDesignerManager.AddTabToCurrentLayout(CType(t, System.Windows.Forms.TabPage))

    End Sub

    Private Sub ImpactDetailsViewRemoveTabs()
        Try
            If odsSubEntities.Tables.Count = 0 Then Exit Sub

            ' Tabs are removed one per CustomViews row by name. Empty tables exit early, but a
            ' missing CustomViews table among other tables raises an exception that is logged.
            For Each row As DataRow In odsSubEntities.Tables("CustomViews").Rows
                ImpactDetailsViewRemoveTab(row("Name"))
            Next

        Catch ex As Exception
            LogError.Write(ex, "ImpactDetailsViewRemoveTabs")
        End Try
    End Sub

#End Region

End Class
