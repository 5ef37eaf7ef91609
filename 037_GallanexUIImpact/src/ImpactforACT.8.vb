' Switches the host's report, contact list, group list and company list areas between the host's
' own controls and the plugin's custom user controls, based on per-database master-switch
' preferences. Each Display method reads "<database>.MasterSwitch.<view interface>" from
' Preferences. When that value is TRUE, it finds the host view or grid with FindControl, creates
' the custom control if it is missing or disposed, docks it beside the host controls, and shows or
' hides siblings by name. The three list methods also write the FormFloat preference into the
' shared loFormFloat field; when it is set, the list moves into a reusable frmContainer window and
' its event handlers are removed instead of added. Otherwise the custom control is hidden, host
' controls are shown again, and any exception is passed to LogError instead of reaching the
' caller.
Option Strict Off
Option Explicit On

Imports Act.UI
Imports Act.UI.ActApplication
Imports Act.Framework
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region " Class Scope Declarations "

#End Region

#Region " Display Views "
    ''' <summary>
    ''' Places usrViewReports in the same parent as the host's current view, either docked beneath
    ''' it or, when ReplaceView is set, filling the parent with every other sibling hidden.
    ''' </summary>
    Private Sub DisplayReportsInACT()
        Try
            ' ToUpper makes the switch case-insensitive, so "true" also enables the view; if the
            ' value is missing and comes back as Nothing, ToString throws before any layout change
            ' and the Catch logs it.
            If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IReportListView").ToString.ToUpper = "TRUE" Then
                ' View take over main work area
                Dim oView As Object = HostApplication.CurrentView
                ' oView is late-bound under Option Strict Off; Fill lets it take whatever space is
                ' left after the bottom-docked report control.
                oView.Dock = System.Windows.Forms.DockStyle.Fill

                ' The report control is created, added and loaded only when the parent does not
                ' already hold a live one; otherwise the existing instance is reused without being
                ' re-added or refreshed.
                Dim oViewContainer As Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("usrViewReports", oView.Parent)
                If oViewContainer Is Nothing OrElse oViewContainer.IsDisposed Then
                    ' The field may still reference a live control that is no longer in this
                    ' parent, so a new one is built only when the field is Nothing or disposed.
                    If usrViewReports Is Nothing OrElse usrViewReports.IsDisposed Then CreateCustomViewReports(True)

                    oView.Parent.Controls.Add(usrViewReports)
                    usrViewReports.Dock = System.Windows.Forms.DockStyle.Bottom
                    ' WinForms docks controls from the back of the z-order first, so sending the
                    ' bottom-docked control back lets it claim the bottom strip before the Fill
                    ' view takes the rest.
                    usrViewReports.SendToBack()
                    ' The grid loads once, on first attachment to the parent.
                    usrViewReports.RefreshReportsGrid(False)
                End If
                ' Needed on both the new and reused paths because the hide branch below sets
                ' Visible to False.
                usrViewReports.Visible = True

                ' Whether to replace the view completely
                If usrViewReports.getPreferences.GetValue("ReplaceView") = "TRUE" Then
                    ' Every sibling, including the host view itself, is hidden so the report
                    ' control can fill the whole parent.
                    For Each oChildControl As Control In oView.parent.Controls
                        If oChildControl.Name <> "usrViewReports" Then oChildControl.Visible = False
                    Next
                    usrViewReports.Dock = System.Windows.Forms.DockStyle.Fill
                    usrViewReports.BringToFront()
                Else
                    usrViewReports.Dock = System.Windows.Forms.DockStyle.Bottom
                    usrViewReports.SendToBack()
                    For Each oChildControl As Control In oView.parent.Controls
                        If oChildControl.Name <> "usrViewReports" Then
                            oChildControl.BringToFront()
                            oChildControl.Visible = True
                        End If
                    Next
                End If

            Else
                ' Hide the view
                If Not usrViewReports Is Nothing Then
                    usrViewReports.Visible = False
                    If usrViewReports.Parent IsNot Nothing Then
                        For Each oChildControl As Control In usrViewReports.Parent.Controls
                            If oChildControl.Name <> "usrViewReports" Then oChildControl.Visible = True
                        Next
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "DisplayReportsInACT")
        End Try
    End Sub

    Private Sub DisplayWelcomeInACT()
        Try
        Catch ex As Exception
            LogError.Write(ex, "DisplayWelcomeInACT")
        End Try
    End Sub

    ''' <summary>
    ''' Embedded mode adds the custom list to the host grid's parent, attaches contact handlers and
    ''' hides the grid; floating mode removes the handlers, shows the grid again and moves the list
    ''' into its own window.
    ''' </summary>
    Private Sub DisplayContactListInACT()
        Try
            Dim lsDisplay As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IContactListView").ToString.ToUpper

            If lsDisplay = "TRUE" Then
                ' loFormFloat is a shared field that each list method overwrites, so after a call
                ' it holds the setting of the list most recently displayed.
                loFormFloat = IIf(PreferencesContactList.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False)

                Dim oViewGrid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Grid", HostApplication.CurrentView)
                ' If no control named "Grid" is found, oViewGrid is Nothing and reading Parent
                ' throws, which the Catch logs.
                Dim oViewContainer As Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("usrViewContactList", oViewGrid.Parent)
                ' Floating always enters this block, so the container window is shown again on
                ' every call, not only the first.
                If oViewContainer Is Nothing OrElse oViewContainer.IsDisposed OrElse loFormFloat Then
                    If usrViewContactList Is Nothing OrElse usrViewContactList.IsDisposed Then CreateCustomViewContactList(True)

                    If Not loFormFloat Then
                        oViewGrid.Parent.Controls.Add(usrViewContactList)
                        ' Handlers are attached right after the list joins the host layout so it
                        ' follows later contact changes; the floating branch removes them instead.
                        AddhandlersContacts()

                        ' Syncs the list with the contact already current, without waiting for the
                        ' next change event.
                        usrViewContactList.RefreshContact(HostApplication.ApplicationState.CurrentContact)
                    Else
                        RemovehandlersContacts()
                        oViewGrid.Visible = True
                        For Each oChildControl As Control In (oViewGrid.Parent.Controls)
                            If oChildControl.Name <> "usrViewContactList" Then oChildControl.Visible = True
                        Next
                        usrViewContactList.Visible = True

                        ' The window is built once and kept in oFormContainerContactList, so the
                        ' notice appears only when it is first created.
                        If oFormContainerContactList Is Nothing OrElse oFormContainerContactList.IsDisposed Then
                            oFormContainerContactList = New frmContainer(HostApplication, HostFramework, usrViewContactList, "Impact - Contact List Plus")
                            ' Adding the control to the window removes it from any earlier parent,
                            ' because a WinForms control has a single parent.
                            oFormContainerContactList.Controls.Add(usrViewContactList)
                            oFormContainerContactList.Show()
                            MessageBox.Show("The contact list is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            ' Reusing the window re-adds the list, pulling it back out of the
                            ' grid's parent if it had been embedded since.
                            oFormContainerContactList.Controls.Add(usrViewContactList)
                            oFormContainerContactList.Show()
                        End If
                    End If

                Else
                    ' Already embedded and live: only the displayed contact is refreshed.
                    usrViewContactList.RefreshContact(HostApplication.ApplicationState.CurrentContact)
                End If

                If Not loFormFloat Then
                    ' Because loFormFloat is False in this block, the host grid and every sibling
                    ' are hidden and only the custom list stays visible. Floating mode shows the
                    ' host grid again.
                    oViewGrid.Visible = loFormFloat
                    For Each oChildControl As Control In (oViewGrid.Parent.Controls)
                        If oChildControl.Name <> "usrViewContactList" Then
                            oChildControl.Visible = loFormFloat
                        Else
                            oChildControl.Visible = True
                            oChildControl.BringToFront()
                        End If
                    Next

                End If
            Else
                ' Hide the view
                RemovehandlersContacts()

                Dim oGrid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Grid", HostApplication.CurrentView)
                oGrid.Visible = True
                For Each oChildControl As Control In oGrid.Parent.Controls
                    If oChildControl.Name <> "usrViewContactList" Then
                        oChildControl.Visible = True
                    Else
                        oChildControl.Visible = False
                    End If
                Next
            End If

        Catch lException As Exception
            LogError.Write(lException, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same embedded/floating pattern as the contact list, using the group control, group handlers,
    ''' the current group and oFormContainerGroupList.
    ''' </summary>
    Private Sub DisplayGroupListListInACT()
        Try
            Dim lsDisplay As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IGroupListView").ToString.ToUpper

            If lsDisplay = "TRUE" Then
                ' Group lists read FormFloat from their own preference store, so each list can
                ' float independently.
                loFormFloat = IIf(PreferencesGroupList.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False)

                Dim oViewGrid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Grid", HostApplication.CurrentView)
                Dim oViewContainer As Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("usrViewGroupList", oViewGrid.Parent)
                If oViewContainer Is Nothing OrElse oViewContainer.IsDisposed OrElse loFormFloat Then
                    If usrViewGroupList Is Nothing OrElse usrViewGroupList.IsDisposed Then CreateCustomViewGroupList(True)

                    If Not loFormFloat Then
                        oViewGrid.Parent.Controls.Add(usrViewGroupList)
                        AddhandlersGroups()

                        ' Shows the current group at once instead of waiting for a group change
                        ' event.
                        usrViewGroupList.RefreshGroup(HostApplication.ApplicationState.CurrentGroup)
                    Else
                        RemovehandlersGroups()
                        oViewGrid.Visible = True
                        For Each oChildControl As Control In (oViewGrid.Parent.Controls)
                            If oChildControl.Name <> "usrViewGroupList" Then oChildControl.Visible = True
                        Next
                        usrViewGroupList.Visible = True

                        ' The group window is created once, and the notice appears only at that
                        ' point.
                        If oFormContainerGroupList Is Nothing OrElse oFormContainerGroupList.IsDisposed Then
                            oFormContainerGroupList = New frmContainer(HostApplication, HostFramework, usrViewGroupList, "Impact - Group List Plus")
                            oFormContainerGroupList.Controls.Add(usrViewGroupList)
                            oFormContainerGroupList.Show()
                            MessageBox.Show("The group list is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            oFormContainerGroupList.Controls.Add(usrViewGroupList)
                            oFormContainerGroupList.Show()
                        End If
                    End If

                Else
                    ' Already embedded and live: only the displayed group is refreshed.
                    usrViewGroupList.RefreshGroup(HostApplication.ApplicationState.CurrentGroup)

                End If

                If Not loFormFloat Then
                    ' Same layout as the contact list: hides the grid and its siblings, then shows
                    ' the group list and brings it to the front.
                    oViewGrid.Visible = loFormFloat
                    For Each oChildControl As Control In (oViewGrid.Parent.Controls)
                        If oChildControl.Name <> "usrViewGroupList" Then
                            oChildControl.Visible = loFormFloat
                        Else
                            oChildControl.Visible = True
                            oChildControl.BringToFront()
                        End If
                    Next

                End If
            Else
                ' Hide the view
                RemovehandlersGroups()

                Dim oGrid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Grid", HostApplication.CurrentView)
                oGrid.Visible = True
                For Each oChildControl As Control In oGrid.Parent.Controls
                    If oChildControl.Name <> "usrViewGroupList" Then
                        oChildControl.Visible = True
                    Else
                        oChildControl.Visible = False
                    End If
                Next
            End If

        Catch lException As Exception
            LogError.Write(lException, "DisplayGroupListListInACT")
        End Try
    End Sub

    ''' <summary>
    ''' Same embedded/floating pattern for companies, using the company control, company handlers,
    ''' the current company and oFormContainerCompanyList.
    ''' </summary>
    Private Sub DisplayCompanyListInACT()
        Try
            Dim lsDisplay As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.ICompanyListView").ToString.ToUpper

            If lsDisplay = "TRUE" Then
                ' Company lists read FormFloat from PreferencesCompanyList, independent of the
                ' contact and group settings.
                loFormFloat = IIf(PreferencesCompanyList.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False)

                Dim oViewGrid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Grid", HostApplication.CurrentView)
                Dim oViewContainer As Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("usrViewCompanyList", oViewGrid.Parent)
                If oViewContainer Is Nothing OrElse oViewContainer.IsDisposed OrElse loFormFloat Then
                    If usrViewCompanyList Is Nothing OrElse usrViewCompanyList.IsDisposed Then CreateCustomViewCompanyList(True)

                    If Not loFormFloat Then
                        oViewGrid.Parent.Controls.Add(usrViewCompanyList)
                        AddhandlersCompanies()

                        ' Shows the current company immediately after the list is embedded and its
                        ' handlers are attached.
                        usrViewCompanyList.RefreshCompany(HostApplication.ApplicationState.CurrentCompany)
                    Else
                        RemovehandlersCompanies()
                        oViewGrid.Visible = True
                        For Each oChildControl As Control In (oViewGrid.Parent.Controls)
                            If oChildControl.Name <> "usrViewCompanyList" Then oChildControl.Visible = True
                        Next
                        usrViewCompanyList.Visible = True

                        ' The company window is built once and reused, and the toolbar notice
                        ' appears only on creation.
                        If oFormContainerCompanyList Is Nothing OrElse oFormContainerCompanyList.IsDisposed Then
                            oFormContainerCompanyList = New frmContainer(HostApplication, HostFramework, usrViewCompanyList, "Impact - Company List Plus")
                            oFormContainerCompanyList.Controls.Add(usrViewCompanyList)
                            oFormContainerCompanyList.Show()
                            MessageBox.Show("The company list is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            oFormContainerCompanyList.Controls.Add(usrViewCompanyList)
                            oFormContainerCompanyList.Show()
                        End If
                    End If

                Else
                    ' Already embedded and live: only the displayed company is refreshed.
                    usrViewCompanyList.RefreshCompany(HostApplication.ApplicationState.CurrentCompany)

                End If

                If Not loFormFloat Then
                    ' Hides the grid and every sibling except the company list, which is shown and
                    ' brought to the front.
                    oViewGrid.Visible = loFormFloat
                    For Each oChildControl As Control In (oViewGrid.Parent.Controls)
                        If oChildControl.Name <> "usrViewCompanyList" Then
                            oChildControl.Visible = loFormFloat
                        Else
                            oChildControl.Visible = True
                            oChildControl.BringToFront()
                        End If
                    Next

                End If
            Else
                ' Hide the view
                RemovehandlersCompanies()

                Dim oGrid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Grid", HostApplication.CurrentView)
                oGrid.Visible = True
                For Each oChildControl As Control In oGrid.Parent.Controls
                    If oChildControl.Name <> "usrViewCompanyList" Then
                        oChildControl.Visible = True
                    Else
                        oChildControl.Visible = False
                    End If
                Next
            End If

        Catch lException As Exception
            LogError.Write(lException, "DisplayCompanyListInACT")
        End Try
    End Sub

#End Region

End Class
