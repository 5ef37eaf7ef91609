' Adds and removes custom record tabs on the host's contact, company, group and opportunity detail
' views. ImpactDetailsViewUpdate walks the CustomViews table in odsSubEntities and reads a
' per-database switch for each record type. A switched-on type goes to ImpactDetailsViewCreateTab,
' which adds a tab to the view now shown; a switched-off type goes to ImpactDetailsViewRemoveTab,
' which strips it from all four views. ImpactDetailsViewRemoveTabs sends every row down the remove
' path. Create and remove share one tab key, the record name plus _GallanexCustomTab, and each
' method catches its own exceptions and writes them to the log instead of throwing.
Imports Gallanex.Common.Classes
Imports Gallanex.UI.Impact.Tabs
Imports Gallanex.Views.Impact

Imports Gallanex.Common.Classes.Views.Impact
Imports Gallanex.Common.Views.Impact
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes.CustomEntityDescriptor
Imports Act.UI
Imports Gallanex.Common.Classes.Views
Imports Gallanex.Common.Toolkit

Partial Public Class ImpactforACT
    Implements IPlugin

#Region "Constant Values"

#End Region

#Region "Custom Views"

    ''' <summary>
    ''' A switched-on type gets a tab only when it carries the parent flag of the detail view that
    ''' is current. Because only one view name can match, each row adds at most one tab per call.
    ''' Rows whose descriptor comes back Nothing are skipped with no tab added or removed.
    ''' </summary>
    Private Sub ImpactDetailsViewUpdate(ByVal ShowProgressbar As Boolean)
        Try
            ' Exits when no tables are loaded. If other tables exist but CustomViews does not, the
            ' Rows access throws, and the catch below logs it.
            If odsSubEntities.Tables.Count = 0 Then Exit Sub
            If True Then
                For Each row As DataRow In odsSubEntities.Tables("CustomViews").Rows
                    ' Only the exact text TRUE, in any case, switches a type on; any other
                    ' value removes its tab. For database Sales and type Projects the key read
                    ' is Sales.MasterSwitch.Gallanex.UI.iCustomView_Projects.
                    If Preferences.GetValue(Preferences.CurrentDatabaseName + ".MasterSwitch." + "Gallanex.UI.iCustomView" + "_" + row("Name")).ToString.ToUpper = "TRUE" Then
                        ' The descriptor is held as Object, so ParentEntity below is resolved
                        ' late, at run time.
                        Dim thisEntityDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, row("Name"))

                        If Not thisEntityDescriptor Is Nothing Then

                            ' ParentEntity is tested as a bit set. For a type whose value is
                            ' Contact Or Company, And with Contact gives back Contact, so this
                            ' test passes and the Company test further down passes too.
                            If (thisEntityDescriptor.ParentEntity And Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.vbcpe_Contact) = Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.vbcpe_Contact Then
                                ' The view name must match this exact host interface string; any
                                ' other spelling or view adds nothing.
                                If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                                    ImpactDetailsViewCreateTab(HostApplication, HostFramework, "ContactDetailView", Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.vbctm_ContactDetail, row("Name"), row("DisplayName"))
                                End If
                            End If

                            If (thisEntityDescriptor.ParentEntity And Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.vbcpe_Company) = Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.vbcpe_Company Then
                                If HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                                    ImpactDetailsViewCreateTab(HostApplication, HostFramework, "CompanyDetailView", Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.vbctm_CompanyDetail, row("Name"), row("DisplayName"))
                                End If
                            End If

                            If (thisEntityDescriptor.ParentEntity And Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.vbcpe_Group) = Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.vbcpe_Group Then
                                If HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                                    ImpactDetailsViewCreateTab(HostApplication, HostFramework, "GroupDetailView", Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.vbctm_GroupDetail, row("Name"), row("DisplayName"))
                                End If
                            End If

                            If (thisEntityDescriptor.ParentEntity And Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.vbcpe_Opportunity) = Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.vbcpe_Opportunity Then
                                If HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                                    ImpactDetailsViewCreateTab(HostApplication, HostFramework, "OpportunityDetailView", Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.vbctm_OpportunityDetail, row("Name"), row("DisplayName"))
                                End If
                            End If
                        End If
                    Else
                        ' Removal is not limited to the current view; the type's tab is taken from
                        ' every detail view that can be found.
                        ImpactDetailsViewRemoveTab(row("Name"))
                    End If
                Next
            End If

        Catch ex As Exception
            ' An exception ends the loop, so rows after the failing one are left unprocessed until
            ' the next call.
            Gallanex.Common.Utilities.LogError.Write(ex, "CustomViewsAddTabs")
        End Try
    End Sub
    Private Sub cTabControl_ControlAdded(sender As System.Object, e As System.Windows.Forms.ControlEventArgs)
        Dim s As String = ""
    End Sub
    ''' <summary>
    ''' Tabs are added only to the current view's tab strip, and only once per record name. The
    ''' record type and tab mode are passed on to the hosted control.
    ''' </summary>
    Private Sub ImpactDetailsViewCreateTab(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal sACTViewName As String, ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, ByVal sEntityName As String, ByVal sTabDisplayName As String)


        ' The four detail views fall through with empty branches; any other current view leaves
        ' without adding anything.
        Select Case Me.HostApplication.CurrentViewName
            Case "Act.UI.IContactDetailView"
            Case "Act.UI.ICompanyDetailView"
            Case "Act.UI.IGroupDetailView"
            Case "Act.UI.IOpportunityDetailView"
            Case Else : Exit Sub
        End Select

        ' If the current view has no control named Tabs, cTabControl is Nothing and no tab is
        ' added.
        Dim cTabControl As System.Windows.Forms.TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", Me.HostApplication.CurrentView)

        If Not cTabControl Is Nothing Then

            ' The tab key is the record name plus _GallanexCustomTab, for example
            ' Projects_GallanexCustomTab. ImpactDetailsViewRemoveTab builds the same key, so
            ' the two must change together. The check keeps repeated calls from adding a
            ' second tab.
            If cTabControl.TabPages(sEntityName + "_GallanexCustomTab") Is Nothing Then

                ' Listeners get a chance to veto the tab before anything is built. The event args
                ' carry the record name, and a True result from the raise cancels creation.
                Dim eventargs As CustomViewEventArgs = New CustomViewEventArgs(Nothing, sEntityName)
                eventargs.Cancel = Gallanex.Common.Toolkit.Tabs.RaiseEventBeforeNew(eventargs)
                If eventargs.Cancel Then Exit Sub

                ' The generic tab control is built for this record type and tab mode, then placed
                ' inside a new page.
                Dim hostcontrol As New usrTabControlGeneric(Me.HostApplication, Me.HostFramework, Me.ApplicationMode, EntityTabMode, sEntityName, sTabDisplayName, False)
                Dim HostTabPage As New TabPage(sTabDisplayName)
                ' This name is the key that the duplicate check above and
                ' ImpactDetailsViewRemoveTab look up.
                HostTabPage.Name = sEntityName & "_GallanexCustomTab"
                HostTabPage.Text = sTabDisplayName
                HostTabPage.Controls.Add(hostcontrol)

                ' The page goes to the host's layout designer manager rather than into
                ' cTabControl.TabPages here.
                HostApplication.UILayoutDesignerManager.AddTabToCurrentLayout(HostTabPage)

            End If

        End If

    End Sub
    ''' <summary>
    ''' Removes the tab of every configured record type, whatever its switch says.
    ''' </summary>
    Private Sub ImpactDetailsViewRemoveTabs()

        Try
            If odsSubEntities.Tables.Count = 0 Then Exit Sub

            ' ImpactDetailsViewRemoveTab catches its own errors, so only a failure reading the
            ' table reaches the catch below.
            For Each row As DataRow In odsSubEntities.Tables("CustomViews").Rows
                ImpactDetailsViewRemoveTab(row("Name"))
            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ImpactDetailsViewRemoveTabs")
        End Try

    End Sub
    ''' <summary>
    ''' The four view blocks are the same apart from the view name. A view, tab strip or page that
    ''' is not found just skips that block. Since one Try covers all four, an exception in one block
    ''' leaves the blocks after it undone.
    ''' </summary>
    Private Sub ImpactDetailsViewRemoveTab(ByVal TabName As String)

        Try

            ' The view is looked up by control name on the host application, not through
            ' CurrentView, so hidden detail views are cleared as well.
            Dim objContactView As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("ContactDetailView", Me.HostApplication)
            If Not objContactView Is Nothing Then
                Dim cTabControl As System.Windows.Forms.TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", objContactView)
                If Not cTabControl Is Nothing Then
                    If Not cTabControl.TabPages(TabName + "_GallanexCustomTab") Is Nothing Then
                        Dim oldPage As TabPage = cTabControl.TabPages(TabName + "_GallanexCustomTab")
                        ' The page is detached before Dispose so the collection never holds a
                        ' disposed page. Dispose then releases the page and the hosted control
                        ' added to it on creation. Invalidate repaints the strip.
                        cTabControl.TabPages.RemoveByKey(TabName + "_GallanexCustomTab")
                        oldPage.Dispose()
                        cTabControl.Invalidate()
                    End If
                End If
            End If

            ' The group view follows the same find, remove, dispose and repaint steps as the
            ' contact block.
            Dim objGroupView As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("GroupDetailView", Me.HostApplication)
            If Not objGroupView Is Nothing Then
                Dim cTabControl As System.Windows.Forms.TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", objGroupView)
                If Not cTabControl Is Nothing Then
                    If Not cTabControl.TabPages(TabName + "_GallanexCustomTab") Is Nothing Then
                        Dim oldPage As TabPage = cTabControl.TabPages(TabName + "_GallanexCustomTab")
                        cTabControl.TabPages.RemoveByKey(TabName + "_GallanexCustomTab")
                        oldPage.Dispose()
                        cTabControl.Invalidate()
                    End If
                End If
            End If

            ' The company view follows the same steps.
            Dim objCompanyView As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("CompanyDetailView", Me.HostApplication)
            If Not objCompanyView Is Nothing Then
                Dim cTabControl As System.Windows.Forms.TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", objCompanyView)
                If Not cTabControl Is Nothing Then
                    If Not cTabControl.TabPages(TabName + "_GallanexCustomTab") Is Nothing Then
                        Dim oldPage As TabPage = cTabControl.TabPages(TabName + "_GallanexCustomTab")
                        cTabControl.TabPages.RemoveByKey(TabName + "_GallanexCustomTab")
                        oldPage.Dispose()
                        cTabControl.Invalidate()
                    End If
                End If
            End If

            ' The opportunity view follows the same steps and is the last one checked.
            Dim objOpportunityView As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("OpportunityDetailView", Me.HostApplication)
            If Not objOpportunityView Is Nothing Then
                Dim cTabControl As System.Windows.Forms.TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", objOpportunityView)
                If Not cTabControl Is Nothing Then
                    If Not cTabControl.TabPages(TabName + "_GallanexCustomTab") Is Nothing Then
                        Dim oldPage As TabPage = cTabControl.TabPages(TabName + "_GallanexCustomTab")
                        cTabControl.TabPages.RemoveByKey(TabName + "_GallanexCustomTab")
                        oldPage.Dispose()
                        cTabControl.Invalidate()

                    End If
                End If
            End If

        Catch ex As Exception
            ' The log label names this method, which tells its failures apart from those of
            ' ImpactDetailsViewRemoveTabs.
            Gallanex.Common.Utilities.LogError.Write(ex, "ImpactDetailsViewRemoveTab")
        End Try

    End Sub

#End Region

End Class
