' Part of the Act plugin class: it reacts to host layout loads, writes an ActivityHistory record
' when an activity is cleared, shows a reports panel under list views, and shows a split
' contact-list panel beside the contact detail view. The fields usrViewReports,
' usrViewContactList, pnlContactDetails and pnlContactDetailsSplitter are kept across calls, so
' these panels are created once and then reattached, shown or hidden rather than rebuilt.
' Behaviour depends on preference strings compared with "TRUE" and on the AvailViewsDataTable
' lookup for the current view name. Every handler catches its own exceptions and logs them or
' shows a message, so a failure never reaches the host.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.Data.Odbc
Imports System.Text
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Math
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinListView


Imports Act.Framework.Base
Imports Act.Framework.Interfaces
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Act.Framework.Serialization
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Relationship
Imports Act.Framework.Contacts
Imports Act.Framework.Transactions
Imports Act.Framework.Activities
Imports Act.Framework.Queues
Imports Act.Framework.Security
Imports Act.Framework.Dashboards
Imports Act.Framework.Toolbars
Imports Act.Framework.Documents
Imports Act.Framework.Opportunities
Imports Act.Framework.Sales

Imports Act.UI
Imports Act.UI.Interfaces
Imports Act.UI.Base
Imports Act.UI.Controls
Imports Act.UI.LayoutDesigner
Imports Act.UI.EventArguments
Imports Act.UI.Forms
Imports Act.UI.Views
Imports Act.UI.Core


Imports Gallanex.Common.Classes
Imports Gallanex.Common.Forms
Imports Gallanex.Common.Enumerators
Imports Gallanex.Common.Messages
Imports Gallanex.Common.Controls
Imports Gallanex.Common.Views
Imports Gallanex.API.Store
Imports Gallanex.API.Serialization
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Tasks
Imports Gallanex.Common.WorkFlow


Imports DevExpress.XtraEditors
Imports Gallanex.Common.Toolkit

#End Region

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''       
#Region "Variables De Code"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    'LINKING
    Friend WithEvents pnlContactDetailsSplitter As System.Windows.Forms.Splitter

#End Region

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''                      
#Region "ACTDEVENTS"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''                         
    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As LayoutDesigner.LayoutFileInfo)
        ' Layout types 1 to 4 each refresh the details view for the current view name, attach
        ' events and colorize, in that order; type 1 also adds buttons to the ContactDetailView
        ' control, but only while FirstTimeLoadRenameViews is False and that control is found. Any
        ' other layout type does nothing.
        Try
            Select Case layoutFileInfo.layoutType
                Case CType(1, LayoutType)
                    ImpactDetailsViewUpdate(HostApplication.CurrentViewName)
                    Math_AttachEvents()
                    Math_Colorize()
                    If Not FirstTimeLoadRenameViews Then
                        Dim detailView As Control = ACTAPPFunctions.FindControlByName("ContactDetailView", HostApplication)
                        If Not detailView Is Nothing Then
                            AddButtonsContactDetailView(detailView)
                        End If
                    End If
                Case CType(3, LayoutType)
                    ImpactDetailsViewUpdate(HostApplication.CurrentViewName)
                    Math_AttachEvents()
                    Math_Colorize()

                Case CType(2, LayoutType)
                    ImpactDetailsViewUpdate(HostApplication.CurrentViewName)
                    Math_AttachEvents()
                    Math_Colorize()

                Case CType(4, LayoutType)
                    ImpactDetailsViewUpdate(HostApplication.CurrentViewName)
                    Math_AttachEvents()
                    Math_Colorize()
            End Select

        Catch ex As Exception
            ' The error is logged and not rethrown, so the host's layout load carries on.
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As LayoutDesigner.LayoutFileInfo)
        Try
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Runs only when the TrackActivityHistory preference equals "TRUE", and builds one new
    ''' ActivityHistory record copying the cleared activity's contacts, companies, groups,
    ''' opportunities and field values.
    ''' </summary>
    Private Sub ActivityCleared(ByVal currentActivity As Act.Framework.Activities.IActivity)

        Try

            If Preferences.GetValue("TrackActivityHistory") = "TRUE" Then

                ' The extended-activity and relation managers are used only for history fields
                ' that have no matching built-in activity field.
                Dim activityExtentedEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
                Dim triggerEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
                Dim historyEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, "ActivityHistory")
                ' If no ActivityHistory entity manager is returned, nothing is recorded.
                If Not historyEntityManager Is Nothing Then

                    Dim history As CustomSubEntityGallanex = historyEntityManager.CreateEntity()
                    history.SetContacts(Gallanex.Common.Classes.Activities.GetContacts(HostFramework, DirectCast(currentActivity, Act.Framework.Activities.Activity), False, True))
                    Dim activityCompanies As CompanyList = currentActivity.GetCompanies()
                    Dim activityGroups As GroupList = currentActivity.GetGroups()
                    Dim activityOpps As OpportunityList = currentActivity.GetOpportunities()

                    'companies
                    If Not activityCompanies Is Nothing AndAlso activityCompanies.Count > 0 Then
                        history.SetCompanies(activityCompanies)
                    End If
                    'groups
                    If Not activityGroups Is Nothing AndAlso activityGroups.Count > 0 Then
                        history.SetGroups(activityGroups)
                    End If
                    'opps
                    If Not activityOpps Is Nothing AndAlso activityOpps.Count > 0 Then
                        history.SetOpportunities(activityOpps)
                    End If

                    ' Each writable history field is matched by its alias to the activity field
                    ' with the same data member; read-only history fields are left alone.
                    For Each fd As CustomEntityFieldDescriptor In historyEntityManager.GetFieldDescriptors()
                        If Not fd.IsReadOnly Then
                            Dim activityField As ActivityFieldDescriptor = Gallanex.Common.Classes.Activities.GetActivityFieldDescriptorByDataMember(HostFramework, fd.Alias)
                            If Not activityField Is Nothing Then
                                Try
                                    ' Type and Priority are stored as their ToString text, while
                                    ' every other matched field is passed through as its raw
                                    ' value.
                                    Select Case activityField.DisplayName
                                        Case "Type"
                                            fd.SetValue(history, activityField.GetValue(currentActivity).ToString())
                                        Case "Priority"
                                            fd.SetValue(history, activityField.GetValue(currentActivity).ToString())
                                        Case Else
                                            fd.SetValue(history, activityField.GetValue(currentActivity))
                                    End Select

                                Catch fe As MutableEntity.FieldCollection.FieldSizeException
                                    ' A value too large for the history field leaves that field
                                    ' unset and warns the user to enlarge it; the loop then goes
                                    ' on to the next field.
                                    MessageBox.Show(fe.Message & vbCr & vbCr & "Please increase the size of the '" & _
                                        fd.Alias & "' field in the ActivityHistory table.", "Activity History", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Catch ex As Exception
                                    Try
                                        ' For any other failure, a field whose ACTFieldType is
                                        ' FieldDataType 1 is retried with the value's text; any
                                        ' other field type shows the error and stays unset.
                                        If fd.ACTFieldType = CType(1, FieldDataType) Then
                                            'copy as much text as possible to fit the text in the History field
                                            fd.SetValue(history, activityField.GetValue(currentActivity).ToString())
                                        Else
                                            MessageBox.Show(ex.Message, "Activity History", _
                                             MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End If
                                    Catch exx As Exception
                                        ' If the retry also fails, the first exception's message
                                        ' is shown, not the retry's.
                                        MessageBox.Show(ex.Message, "Activity History", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End Try
                                End Try
                            Else 'Not an Activity Field
                                'maybe its a Custom Field?
                                Dim rcfd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(fd.DisplayName, activityExtentedEntityManager)
                                ' A field that is not an activity field is matched by display name
                                ' against the extended activity entity's fields; if neither
                                ' matches, it stays empty.
                                If Not rcfd Is Nothing Then
                                    ' The extended activity is loaded in refreshDB mode inside the
                                    ' loop, so it is fetched again for each history field that
                                    ' matches a custom field.
                                    Dim extActivity As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.refreshDB, DirectCast(currentActivity, Act.Framework.Activities.Activity), activityExtentedEntityManager, triggerEntityManager)
                                    If Not extActivity Is Nothing Then
                                        Try
                                            fd.SetValue(history, rcfd.GetValue(extActivity))
                                        Catch fe As MutableEntity.FieldCollection.FieldSizeException
                                            MessageBox.Show(fe.Message & vbCr & vbCr & "Please increase the size of the '" & _
                                                fd.Alias & "' field in the ActivityHistory table.", "Activity History", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        Catch ex As Exception
                                            MessageBox.Show(ex.Message, "Activity History", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End Try
                                    End If


                                End If


                            End If
                        End If

                    Next
                    ' The record is saved once, after all fields are set; an exception outside the
                    ' per-field handlers skips this save and is only logged.
                    history.Update()

                End If


            End If
        Catch ex As Exception
            LogError.Write(ex, "Toolkit:ActivityCleared")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the current view name in AvailViewsDataTable; views without a row are left
    ''' untouched, and views whose ListView flag is False get the reports panel hidden and their
    ''' other controls shown again.
    ''' </summary>
    Private Sub DisplayReportsInACT()

        Try
            Dim AvailViewsDataRow As Gallanex.Common.Classes.ModuleOptions.AvailViewsRow
            AvailViewsDataRow = AvailViewsDataTable.Rows.Find(HostApplication.CurrentViewName)
            If AvailViewsDataRow Is Nothing Then
                Exit Sub
            End If
            Select Case AvailViewsDataRow.ListView
                Case False
                    If Not usrViewReports Is Nothing Then
                        usrViewReports.Visible = False
                        If usrViewReports.Parent IsNot Nothing Then
                            For Each ctrl As Control In usrViewReports.Parent.Controls
                                If ctrl.Name <> "usrViewReports" Then ctrl.Visible = True
                            Next
                        End If
                    End If
                    Exit Sub
                Case True
                    ' Declared as Object, so Dock and Parent on the current view are resolved
                    ' late, at run time.
                    Dim CurrentView As Object 'Object
                    CurrentView = HostApplication.CurrentView

                    CurrentView.Dock = DockStyle.Fill


                    Dim dummy As Control
                    ' Searches the view's parent for an existing reports control so it is not
                    ' added a second time.
                    dummy = ACTAPPFunctions.FindControl("usrViewReports", CurrentView.Parent)


                    If dummy Is Nothing OrElse dummy.IsDisposed Then
                        ' The reports control is recreated only when it was never built or has
                        ' been disposed, and its grid is refreshed only in this attach path.
                        If usrViewReports Is Nothing OrElse usrViewReports.IsDisposed Then CreateCustomViewReports(True)
                        CurrentView.Parent.Controls.Add(usrViewReports)
                        usrViewReports.Dock = DockStyle.Bottom
                        usrViewReports.SendToBack()
                        usrViewReports.RefreshReportsGrid(False)    'False = REFRESH FROM ENTITY
                    End If
                    usrViewReports.Visible = True


                    ' With ReplaceView "TRUE" every sibling of the reports control is hidden and
                    ' the reports fill the parent; otherwise they dock at the bottom and the
                    ' siblings are shown again.
                    If usrViewReports.getPreferences.GetValue("ReplaceView") = "TRUE" Then
                        'try to remove any controls from parent view
                        For Each ctrl As Control In CurrentView.parent.Controls
                            Select Case ctrl.Name
                                Case "usrViewReports"
                                    'do nothing
                                Case Else
                                    ctrl.Visible = False
                            End Select
                        Next
                        usrViewReports.Dock = DockStyle.Fill
                        usrViewReports.BringToFront()
                    Else
                        usrViewReports.Dock = DockStyle.Bottom
                        ' Sending the reports to the back and bringing each sibling to the front
                        ' makes WinForms dock the reports first, so they take their bottom strip
                        ' before a fill-docked view takes the rest.
                        usrViewReports.SendToBack()
                        For Each ctrl As Control In CurrentView.parent.Controls
                            Select Case ctrl.Name
                                Case "usrViewReports"
                                    'do nothing
                                Case Else
                                    ctrl.BringToFront()
                                    ctrl.Visible = True
                            End Select
                        Next

                    End If

            End Select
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
    ''' Shows or hides the contact list panel on the right of the contact detail view according to
    ''' the SplitMode preference, and sets the toolbar's split and contact detail buttons to match.
    ''' </summary>
    Private Sub DisplayContactListInACTDetails()

        Dim ContactDetailsView As Control
        Try

            ' First check to see if PreferencesContactList has changed from True to False
            If PreferencesContactList.GetValue("CurrentView.ContactDetailsView.SplitMode") = "TRUE" Then
                ' set split button checked, view button checked


                If Not HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar") Is Nothing Then
                    ' In split mode the split button is checked only when the current view is the
                    ' contact detail view, and the contact detail button is unchecked in both
                    ' cases.
                    If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                        ' split button checked, view button checked
                        CType(HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar").ControlCollection(URN_CONTACTSPLIT), CommandBarButton).Checked = True
                        CType(HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar").ControlCollection("act-ui://com.act/application/menu/view/contactdetail"), CommandBarButton).Checked = False
                    Else
                        CType(HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar").ControlCollection(URN_CONTACTSPLIT), CommandBarButton).Checked = False
                        CType(HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar").ControlCollection("act-ui://com.act/application/menu/view/contactdetail"), CommandBarButton).Checked = False
                    End If
                End If

                ' The first time through, the panel is built; this path uses
                ' pnlContactDetailsSplitter without a null check, so it must already hold a
                ' Splitter.
                If pnlContactDetails Is Nothing Then 'dont have one so create it
                    ContactDetailsView = ACTAPPFunctions.FindControlByName("ContactDetailView", HostApplication)
                    pnlContactDetailsSplitter.Width = 6
                    pnlContactDetailsSplitter.Dock = DockStyle.Right
                    pnlContactDetailsSplitter.BringToFront()

                    pnlContactDetails = New System.Windows.Forms.Panel()
                    pnlContactDetails.Dock = DockStyle.Right
                    pnlContactDetails.BackColor = Color.White
                    ' The default width is 40 percent of the detail view, rounded by
                    ' Convert.ToInt32; a view 1000 pixels wide gives 400.
                    Dim w As Integer = System.Convert.ToInt32(ContactDetailsView.Bounds.Width * 0.4)
                    Try
                        ' A saved SplitSize such as "350" gives a 350-pixel panel; an empty value
                        ' or one that Convert.ToInt32 rejects falls back to the default width.
                        If PreferencesContactList.GetValue("CurrentView.ContactDetailsView.SplitSize") <> String.Empty Then
                            pnlContactDetails.Width = System.Convert.ToInt32(PreferencesContactList.GetValue("CurrentView.ContactDetailsView.SplitSize"))
                        Else
                            pnlContactDetails.Width = w
                        End If
                    Catch ex As Exception
                        pnlContactDetails.Width = w
                    End Try
                    If usrViewContactList Is Nothing OrElse usrViewContactList.IsDisposed Then CreateCustomViewContactList()
                    pnlContactDetails.Controls.Add(usrViewContactList)
                    ContactDetailsView.Controls.Add(pnlContactDetailsSplitter)

                    ContactDetailsView.Controls.Add(pnlContactDetails)
                    pnlContactDetailsSplitter.Visible = True
                    ' DoEvents processes pending window messages so the newly added panel is laid
                    ' out before the list does its first refresh.
                    Application.DoEvents()
                    usrViewContactList.RefreshFirstTime()
                    usrViewContactList.SetSplitScreenModeContact = True
                Else
                    ' When the panel already exists it is only shown again; the contact list is
                    ' recreated and given its first refresh only when it was missing or disposed.
                    pnlContactDetailsSplitter.Visible = True 'unhide if split
                    pnlContactDetails.Visible = True

                    Dim refresh As Boolean = False
                    If usrViewContactList Is Nothing OrElse usrViewContactList.IsDisposed Then
                        CreateCustomViewContactList()
                        refresh = True
                    End If
                    pnlContactDetails.Controls.Add(usrViewContactList)
                    If refresh Then
                        Application.DoEvents()
                        usrViewContactList.RefreshFirstTime()
                    End If

                    'If they exists, do not refresh just bring to front
                    If Not pnlContactDetails.Controls.Contains(usrViewContactList) Then
                        usrViewContactList.SuspendLayout()
                        pnlContactDetails.Controls.Add(usrViewContactList)
                        usrViewContactList.ResumeLayout()
                    End If

                    usrViewContactList.SetSplitScreenModeContact = True 'refresh data

                End If
            Else
                ' Outside split mode the buttons are changed only when the split button exists on
                ' the toolbar; the contact detail button is checked only when the current view is
                ' the contact detail view.
                If Not HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar") Is Nothing Then
                    If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                        If Not HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar").ControlCollection(URN_CONTACTSPLIT) Is Nothing Then
                            CType(HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar").ControlCollection(URN_CONTACTSPLIT), CommandBarButton).Checked = False
                            CType(HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar").ControlCollection("act-ui://com.act/application/menu/view/contactdetail"), CommandBarButton).Checked = True
                        End If
                    Else
                        If Not HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar").ControlCollection(URN_CONTACTSPLIT) Is Nothing Then
                            CType(HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar").ControlCollection(URN_CONTACTSPLIT), CommandBarButton).Checked = False
                            CType(HostApplication.Explorer.CommandBarCollection("Contact Detail Toolbar").ControlCollection("act-ui://com.act/application/menu/view/contactdetail"), CommandBarButton).Checked = False
                        End If
                    End If
                End If
                ' The splitter and panel are hidden, not removed or disposed, so the next
                ' split-mode call shows the same controls again.
                If (Not pnlContactDetailsSplitter Is Nothing) Then
                    pnlContactDetailsSplitter.Visible = False
                End If

                If (Not pnlContactDetails Is Nothing) Then
                    pnlContactDetails.Visible = False
                End If


                If Not usrViewContactList Is Nothing Then
                    ' Clearing the split mode flag tells the list it is no longer shown beside the
                    ' details.
                    usrViewContactList.SetSplitScreenModeContact = False 'no need to refresh data
                End If
            End If
        Catch ex As Exception
            ' Any error, including a missing ContactDetailView control while building the panel,
            ' is logged and the layout is left as it was at that point.
            LogError.Write(ex, "DisplayContactListInACTDetails")
        End Try

    End Sub

#End Region

End Class
