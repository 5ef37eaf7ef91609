' Partial plugin class that switches the host application's screens between its native list and
' detail views and the plugin's own custom views. DisplayOpportunityListInACTDetails docks the
' opportunity list beside the opportunity detail view when the stored preference asks for split
' mode, and hides it otherwise. DisplayGenericViewInACT uses the current view's row in
' AvailViewsDataTable to decide among three layouts: the native list, the custom view embedded in
' the list's place, or the custom view in a separate container window. ShowViewACT hides or
' re-parents the custom view forms and raises the view-changed event. The other helpers refresh
' menus, the nav bar and detail tabs, reload preferences, and report the active custom view.
Imports Act.UI
Imports Act.Framework
Imports Act.UI.Core
Imports Act.Shared.Collections
Imports System.IO
Imports Microsoft.Win32

Imports Janus.Windows.ButtonBar
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Data.LogicalExpression

Imports Gallanex.Common
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views

Imports System.Data.OleDb
Imports System.Threading
Imports DevExpress.XtraEditors

Partial Public Class ImpactforACT
    Implements IPlugin

#Region "GLOBAL FIELDS"

    ''' <summary>
    ''' Holds frmViewGeneric forms. Every loop over it casts each item to frmViewGeneric, and each
    ''' loop checks it for Nothing before iterating.
    ''' </summary>
    Private CustomViewArray As ArrayList

    ''' <summary>
    ''' Form whose CurrentViewGeneric GetActiveCustomView reports as the active custom view.
    ''' </summary>
    Private CurrentfrmViewGeneric As frmViewGeneric

    ''' <summary>
    ''' This method never creates the splitter. It must already exist before
    ''' DisplayOpportunityListInACTDetails first builds the panel, because that method sets the
    ''' splitter's Width at once.
    ''' </summary>
    Friend WithEvents pnlOpportunityDetailsSplitter As Splitter

    ''' <summary>
    ''' Holds ObjectNamed pairs of a frmContainer and the view name it hosts. A container is only
    ''' created when no pair with that name exists, so each view name gets one container window.
    ''' </summary>
    Private frmContainerArray As ArrayList

#End Region

#Region "Display Views"

    ''' <summary>
    ''' Only the exact string "TRUE" in the SplitMode preference selects split mode. Any other
    ''' value, including an empty one, takes the hide branch. The panel and splitter are hidden
    ''' rather than disposed, so a later call reuses them through the Else branch.
    ''' </summary>
    Private Sub DisplayOpportunityListInACTDetails()
        Try
            If PreferencesOpportunityList.GetValue("CurrentView.OpportunityDetailsView.SplitMode") = "TRUE" Then

                'Split screen mode: the opportunity list is shown beside the opportunity details
                If Not HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar") Is Nothing Then
                    ' The toolbar buttons show the mode only while the opportunity detail view is
                    ' current. In any other view, both the split button and the detail button are
                    ' unchecked.
                    If HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                        If Not HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection(URN_OPPORTUNITYSPLIT) Is Nothing Then
                            DirectCast(HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection(URN_OPPORTUNITYSPLIT), Act.UI.Core.CommandBarButton).Checked = True
                            DirectCast(HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection("act-ui://com.act/application/menu/view/Opportunitydetail"), Act.UI.Core.CommandBarButton).Checked = False
                        End If
                    ElseIf Not HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection(URN_OPPORTUNITYSPLIT) Is Nothing Then
                        DirectCast(HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection(URN_OPPORTUNITYSPLIT), Act.UI.Core.CommandBarButton).Checked = False
                        DirectCast(HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection("act-ui://com.act/application/menu/view/Opportunitydetail"), Act.UI.Core.CommandBarButton).Checked = False
                    End If
                End If

                ' First use builds the panel. Later calls only make the existing panel and
                ' splitter visible again.
                If pnlOpportunityDetails Is Nothing Then
                    Dim detailsView As Control = ACTAPPFunctions.FindControlByName("OpportunityDetailView", HostApplication)

                    ' Adding the splitter to the detail view before the panel makes WinForms dock
                    ' the later-added panel at the outer right edge and the splitter just to its
                    ' left. Dragging the splitter then resizes the panel.
                    pnlOpportunityDetailsSplitter.Width = 6
                    pnlOpportunityDetailsSplitter.Dock = DockStyle.Right
                    pnlOpportunityDetailsSplitter.BringToFront()

                    pnlOpportunityDetails = New Panel()
                    pnlOpportunityDetails.Dock = DockStyle.Right
                    pnlOpportunityDetails.BackColor = Color.White

                    ' Default width is 40% of the detail view. For example, a width of 1003 gives
                    ' 401.2, which Convert.ToInt32 rounds to 401.
                    Dim defaultWidth As Integer = Convert.ToInt32(detailsView.Bounds.Width * 0.4)

                    Try
                        ' A stored SplitSize that is not a valid integer makes Convert throw. The
                        ' inner Catch then falls back to the same default width.
                        If PreferencesOpportunityList.GetValue("CurrentView.OpportunityDetailsView.SplitSize") <> String.Empty Then
                            pnlOpportunityDetails.Width = Convert.ToInt32(PreferencesOpportunityList.GetValue("CurrentView.OpportunityDetailsView.SplitSize"))
                        Else
                            pnlOpportunityDetails.Width = defaultWidth
                        End If
                    Catch exSize As Exception
                        pnlOpportunityDetails.Width = defaultWidth
                    End Try

                    Dim isNewList As Boolean = False
                    ' The list control is rebuilt if it was never made or has been disposed. Only
                    ' a freshly built list gets its first data load.
                    If UsrViewOpportunityList Is Nothing OrElse UsrViewOpportunityList.IsDisposed Then
                        CreateCustomViewOpportunityList()
                        isNewList = True
                    End If

                    pnlOpportunityDetails.Controls.Add(UsrViewOpportunityList)

                    If isNewList Then
                        ' DoEvents lets pending window messages for the newly added control run
                        ' before RefreshFirstTime loads its data.
                        System.Windows.Forms.Application.DoEvents()
                        UsrViewOpportunityList.RefreshFirstTime()
                    End If

                    detailsView.Controls.Add(pnlOpportunityDetailsSplitter)
                    detailsView.Controls.Add(pnlOpportunityDetails)

                    pnlOpportunityDetailsSplitter.Visible = True
                    UsrViewOpportunityList.SetSplitScreenModeOpportunity = True
                Else
                    pnlOpportunityDetailsSplitter.Visible = True
                    pnlOpportunityDetails.Visible = True

                    Dim isNewList As Boolean = False
                    If UsrViewOpportunityList Is Nothing OrElse UsrViewOpportunityList.IsDisposed Then
                        CreateCustomViewOpportunityList()
                        isNewList = True
                    End If

                    pnlOpportunityDetails.Controls.Add(UsrViewOpportunityList)

                    If isNewList Then
                        System.Windows.Forms.Application.DoEvents()
                        UsrViewOpportunityList.RefreshFirstTime()
                    End If

                    If Not pnlOpportunityDetails.Controls.Contains(UsrViewOpportunityList) Then
                        UsrViewOpportunityList.SuspendLayout()
                        pnlOpportunityDetails.Controls.Add(UsrViewOpportunityList)
                        UsrViewOpportunityList.ResumeLayout()
                    End If

                    UsrViewOpportunityList.SetSplitScreenModeOpportunity = True
                End If

            Else

                If Not HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar") Is Nothing Then
                    If HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                        If Not HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection(URN_OPPORTUNITYSPLIT) Is Nothing Then
                            DirectCast(HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection(URN_OPPORTUNITYSPLIT), Act.UI.Core.CommandBarButton).Checked = False
                            DirectCast(HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection("act-ui://com.act/application/menu/view/Opportunitydetail"), Act.UI.Core.CommandBarButton).Checked = True
                        End If
                    ElseIf Not HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection(URN_OPPORTUNITYSPLIT) Is Nothing Then
                        DirectCast(HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection(URN_OPPORTUNITYSPLIT), Act.UI.Core.CommandBarButton).Checked = False
                        DirectCast(HostApplication.Explorer.CommandBarCollection("Opportunity Detail Toolbar").ControlCollection("act-ui://com.act/application/menu/view/Opportunitydetail"), Act.UI.Core.CommandBarButton).Checked = False
                    End If
                End If

                ' Each object is checked for Nothing because hide mode can be reached before split
                ' mode has ever built them.
                If Not pnlOpportunityDetailsSplitter Is Nothing Then pnlOpportunityDetailsSplitter.Visible = False
                If Not pnlOpportunityDetails Is Nothing Then pnlOpportunityDetails.Visible = False
                If Not UsrViewOpportunityList Is Nothing Then UsrViewOpportunityList.SetSplitScreenModeOpportunity = False

            End If
        Catch ex As Exception
            LogError.Write(ex, "DisplayOpportunityListInACTDetails")
        End Try
    End Sub

    ''' <summary>
    ''' usrViewGeneric is typed as Object, so Visible, BringToFront and RefreshFirstTime are
    ''' resolved at run time. Nothing is done when the current view has no row in
    ''' AvailViewsDataTable. Rows.Find looks the row up by the table's primary key, and any
    ''' exception is logged by the outer Catch.
    ''' </summary>
    Private Sub DisplayGenericViewInACT(ByVal usrViewGeneric As Object, ByVal usrViewGenericName As String, ByVal productName As String, ByVal ACTListControlName As String)
        Dim container As frmContainer = Nothing

        Try
            If usrViewGeneric Is Nothing Then Throw New Exception("usrViewGeneric can not be nothing")

            Dim viewRow As ModuleOptions.AvailViewsRow = CType(AvailViewsDataTable.Rows.Find(HostApplication.CurrentViewName), ModuleOptions.AvailViewsRow)
            If viewRow Is Nothing Then Return

            ' ListView False restores the native list. ListView True shows the custom view, either
            ' in place of the list or, when MultiMonitor is set, in its own container window.
            Select Case viewRow.ListView
                Case False
                    'Return to the ACT list
                    If Not usrViewGeneric Is Nothing Then
                        ' The restore loop shows every sibling of the list control except the four
                        ' navigation link controls, which stay hidden. The custom view itself is
                        ' hidden. The view is matched by control Name, so its Name must equal
                        ' usrViewGenericName.
                        RemoveHandlersforACTUI()

                        Dim listControl As Object = ACTAPPFunctions.FindControl(ACTListControlName, CType(HostApplication.CurrentView, Control))

                        For Each ctrl As Control In listControl.parent.Controls
                            If ctrl.Name <> usrViewGenericName Then
                                Select Case ctrl.Name
                                    Case "lnBackward", "lnEnd", "lnBegin", "lnForward"
                                        ctrl.Visible = False
                                    Case Else
                                        ctrl.Visible = True
                                End Select
                            Else
                                usrViewGeneric.Visible = False
                            End If
                        Next

                        ' Any container window holding this view is hidden too, so the view does
                        ' not stay open in a second window.
                        For Each item As Objects.ObjectNamed In frmContainerArray
                            If item.Text = usrViewGenericName Then CType(item.Value, frmContainer).Hide()
                        Next
                    End If

                Case True
                    If Not viewRow.MultiMonitor Then
                        'Show the custom view in place of the ACT list
                        For Each item As Objects.ObjectNamed In frmContainerArray
                            If item.Text = usrViewGenericName Then CType(item.Value, frmContainer).Hide()
                        Next

                        Dim listControl As Object = ACTAPPFunctions.FindControl(ACTListControlName, CType(HostApplication.CurrentView, Control))
                        ' Only this branch reports a missing list control with a message. In the
                        ' other branches, a Nothing control fails on the late-bound .parent call
                        ' and is logged by the outer Catch.
                        If listControl Is Nothing Then Throw New Exception("Could not find control named '" & ACTListControlName & "'")

                        ' Find with searchAllChildren False checks only direct siblings of the
                        ' list control. Only the first embedding adds the view and runs
                        ' RefreshFirstTime; later calls just switch visibility.
                        If CType(listControl.Parent.Controls, Control.ControlCollection).Find(usrViewGenericName, False).Length = 0 Then
                            listControl.Parent.Controls.Add(usrViewGeneric)

                            For Each ctrl As Control In listControl.parent.Controls
                                ' Hiding every other sibling leaves the custom view as the only
                                ' visible control in the list's area.
                                If ctrl.Name <> usrViewGenericName Then ctrl.Visible = False
                            Next

                            usrViewGeneric.Visible = True
                            usrViewGeneric.BringToFront()
                            System.Windows.Forms.Application.DoEvents()
                            usrViewGeneric.RefreshFirstTime()
                        Else
                            For Each ctrl As Control In listControl.parent.Controls
                                If ctrl.Name <> usrViewGenericName Then ctrl.Visible = False
                            Next

                            usrViewGeneric.Visible = True
                            usrViewGeneric.BringToFront()
                        End If

                        AddhandlerforACTUI()
                    Else
                        'Show the custom view in its own window so it can be moved to a second monitor
                        RemoveHandlersforACTUI()

                        Dim listControl As Object = ACTAPPFunctions.FindControl(ACTListControlName, CType(HostApplication.CurrentView, Control))

                        For Each ctrl As Control In listControl.parent.Controls
                            If ctrl.Name <> usrViewGenericName Then
                                Select Case ctrl.Name
                                    Case "lnBackward", "lnEnd", "lnBegin", "lnForward"
                                        ctrl.Visible = False
                                    Case Else
                                        ctrl.Visible = True
                                End Select
                            Else
                                usrViewGeneric.Visible = False
                            End If
                        Next

                        ' If several pairs share the name, the last match in the loop wins.
                        For Each item As Objects.ObjectNamed In frmContainerArray
                            If item.Text = usrViewGenericName Then container = CType(item.Value, frmContainer)
                        Next

                        If container Is Nothing Then
                            container = New frmContainer(HostApplication, HostFramework, usrViewGeneric, productName)
                            frmContainerArray.Add(New Objects.ObjectNamed(container, usrViewGenericName))

                            ' A WinForms control has one parent. Adding the view here moves it out
                            ' of the list area if it was embedded there earlier.
                            container.Controls.Add(CType(usrViewGeneric, Control))
                            usrViewGeneric.Visible = True
                            usrViewGeneric.BringToFront()
                            container.Show()
                            usrViewGeneric.RefreshFirstTime()

                            ' The notice appears only when the container is first created, not on
                            ' later reopenings.
                            MessageBox.Show(productName & " is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                        Else
                            ' The view is added back only if it is no longer a direct child, for
                            ' example after an embedded display has moved it into the list area.
                            If container.Controls.Find(usrViewGenericName, False).Length = 0 Then container.Controls.Add(CType(usrViewGeneric, Control))
                            usrViewGeneric.Visible = True
                            usrViewGeneric.BringToFront()
                            container.Show()
                        End If
                    End If
            End Select

        Catch ex As Exception
            LogError.Write(ex, "DisplayGenericViewInACT")
        End Try
    End Sub

#End Region

#Region "Registration"

    ''' <summary>
    '''     Private utility function to show how to "load" other plugins with implementing the iPlugin interface.
    ''' </summary>
    ''' <remarks>This is <i>very VERY</i> tricky. Be wary of this code!</remarks>
    Private Sub getPlugins()
        Try
            ' Meh. Wiseful thing to do here is check the instalaltions dir for RUNNING.lic-
            ' For every RUNNING.lic file found, get the file listing from the manifest, then check for any 
            ' .DLLs that reference a certain interface. If one of the .dlls contains that interface,
            ' then try to activate a type from the .dll...
            ' this is extremely rudimentary code (the most simple way to get something going for development)

            Dim dir As New System.IO.DirectoryInfo(System.Windows.Forms.Application.StartupPath + "\Plugins\")

            ' Each DLL in the Plugins folder under the startup path is loaded and its types are
            ' scanned. Errors are caught per file, so an unloadable file is skipped and the scan
            ' continues.
            For Each dll As System.IO.FileInfo In dir.GetFiles("*.dll")
                Try
                    Dim type As Type
                    For Each type In System.Reflection.Assembly.LoadFrom(dll.FullName).GetTypes()
                        ' GetInterface matches by the interface's full name, so a message box
                        ' appears for each type that implements it.
                        If Not type.GetInterface("Act.UI.IPlugin") Is Nothing Then
                            MessageBox.Show(dll.FullName + " is an ACT plugin that supports iPlugin interface.")
                        End If
                    Next type
                Catch exce As Exception
                    ' I don't really care what happened,
                    ' most likely that's just not a DLL, or doesn't religate to it's manifest
                    ' Either way, move on
                End Try
            Next dll
        Catch ex As Exception
            LogError.Write(ex, "getPlugins")
        End Try
    End Sub
#End Region

#Region "Fire ACT Commands"

    ''' <summary>
    ''' Only the Impact and Express product modes refresh the custom UI. Each step has its own Try,
    ''' so a failure in menus or the nav bar does not stop the later steps.
    ''' </summary>
    Private Sub CustomViewsUpdateUI()

        'Load Custom Menus if Impact is Active
        If Me.ProductMode = GallanexEnumorators.ProductMode.Impact Or Me.ProductMode = GallanexEnumorators.ProductMode.Express Then

            Try
                ImpactMenusUpdate()
            Catch ex As Exception : LogError.Write(ex, "CustomViewsUpdateUI:ImpactMenusUpdate")
            End Try

            Try
                ImpactNavBarUpdate()
            Catch ex As Exception : LogError.Write(ex, "CustomViewsUpdateUI:ImpactNavBarUpdate")
            End Try

            Try
                ImpactDetailsViewUpdate(HostApplication.CurrentViewName)
            Catch ex As Exception : LogError.Write(ex, "CustomViewsUpdateUI:ImpactDetailsViewUpdate")
            End Try

        End If

    End Sub

    ''' <summary>
    ''' No exceptions are caught here, so any failure in these three steps reaches the caller, and
    ''' later steps are skipped.
    ''' </summary>
    Private Sub CustomViewsRemoveUI()
        ImpactMenusUpdate()
        ImpactNavBarRemove()
        ImpactDetailsViewRemoveTabs()
    End Sub

    ''' <summary>
    ''' The check is on CustomViewArray, but the value comes from CurrentfrmViewGeneric. If that
    ''' form is Nothing, the exception is logged and Nothing is returned.
    ''' </summary>
    Private Function GetActiveCustomView() As usrViewGeneric
        Try
            If Not CustomViewArray Is Nothing Then
                Return Me.CurrentfrmViewGeneric.CurrentViewGeneric
            End If
        Catch ex As Exception : LogError.Write(ex, "GetActiveCustomView")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Each form's view loads network preferences from Me.Preferences before its own preferences.
    ''' Callers get Nothing in every case.
    ''' </summary>
    Private Function CustomViewsLoadPreferences() As usrViewGeneric
        Try
            If Not CustomViewArray Is Nothing Then
                For Each form As frmViewGeneric In Me.CustomViewArray
                    form.CurrentViewGeneric.LoadPreferencesNetwork(Me.Preferences)
                    form.CurrentViewGeneric.LoadPreferences()
                Next
            End If
        Catch ex As Exception : LogError.Write(ex, "CustomViewsLoadPreferences")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the entity name in upper case, or an empty string when no custom view is active or
    ''' the lookup fails.
    ''' </summary>
    Private Function GetActiveCustomViewName() As String
        Try
            Dim useGeneric As usrViewGeneric = GetActiveCustomView()
            If Not useGeneric Is Nothing Then
                Return useGeneric.EntityName.ToUpper
            End If
            Return String.Empty
        Catch ex As Exception : LogError.Write(ex, "GetActiveCustomViewName")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    '''     This method is used when Impact plugin wants to switch the current view in ACT! back to
    '''     the view ACT! currently has registered.
    ''' </summary>
    ''' <returns>The current view if successful.</returns>
    Public Function ShowViewACT() As IView

        ' Clearing IsCustomViewOnTop comes first, so the flag already says the native view is on
        ' top while the layout changes.
        Try
            IsCustomViewOnTop = False

            Cursor.Current = Cursors.WaitCursor
            '
            If Not HostApplicationIsMDI Then

                ' Non-MDI hosts show custom forms as separate windows. Here they are hidden and
                ' the host's own layout is restored.
                Dim form As frmViewGeneric
                Dim commandbar As Act.UI.Core.CommandBar

                '-------
                'Hide all custom open forms
                If Not CustomViewArray Is Nothing Then
                    For Each form In CustomViewArray
                        form.Hide()
                    Next
                End If

                '-Show nav toolbars added by active view
                'This is a result of changing views 
                If Not HostApplication.CurrentViewCommandBars Is Nothing Then
                    ' Command bars are looked up by name in the explorer's collection and made
                    ' visible again. A view switch may have hidden them.
                    For Each commandbar In HostApplication.CurrentViewCommandBars
                        HostApplication.Explorer.CommandBarCollection(commandbar.Name).IsVisible = True
                    Next
                End If

                ' Every child window of the host's MdiClient is reset to the Normal state. Each
                ' child is cast to Form.
                If Not ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication) Is Nothing Then
                    If Not ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication).Controls Is Nothing Then
                        For Each _Form As Object In ACTAPPFunctions.FindControlByToString("System.Windows.Forms.MdiClient", HostApplication).Controls
                            If DirectCast(_Form, Form).WindowState <> FormWindowState.Normal Then
                                DirectCast(_Form, Form).WindowState = FormWindowState.Normal
                            End If
                        Next
                    End If
                End If
            Else

                '' Make sure we bring the view we want on top
                CObj(HostApplication.CurrentView).bringtofront()

                ' For MDI hosts, any custom form without an MDI parent is adopted as a sizable,
                ' normal-state MDI child of the host. Forms already parented are left as they are.
                If Not CustomViewArray Is Nothing Then
                    For Each form As frmViewGeneric In CustomViewArray
                        If form.MdiParent Is Nothing Then
                            form.FormBorderStyle = FormBorderStyle.Sizable
                            form.MdiParent = HostApplication
                            form.WindowState = FormWindowState.Normal
                        End If
                    Next
                End If

            End If

            ' The view-changed event is raised after either branch, so listeners see the final
            ' layout.
            Toolkit.Views.RaiseEventViewChangedACT(HostApplication, New System.EventArgs)

        Catch ex As Exception
            LogError.Write(ex, "")
        End Try

        ' The return sits outside the Try, so the host's current view is returned even when an
        ' error was logged.
        Return HostApplication.CurrentView()

    End Function

#End Region

End Class
