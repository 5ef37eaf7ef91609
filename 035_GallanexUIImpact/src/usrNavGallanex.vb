' Builds the navigation panel that sits beside the host application's views. It docks a button
' panel and a lookup panel into a split container, and it drives two image combo boxes: one
' switches the host to a built-in or custom view, and the other picks the table that a quick text
' search runs against. LoadPreferences fills both lists in a fixed order: five built-in lookup
' tables, then any custom tables from ImpactforACT.AvailViewsDataTable. ChangeSelectedTableIndex
' and UpdateFields depend on those positions, so keep them in step. View-change events flow into
' ChangeSelectedTableIndex, which then drives UpdateFields and SearchNow. The chosen search field
' is stored per table in Preferences under a "<TABLE>.NavBar.LookupField" key.
Imports System.Windows.Forms
Imports Act.Framework.CustomEntities
Imports Gallanex.DocEngine
Imports Act.UI
Imports Act.UI.UILookupManager.SimpleContactQuery
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Framework.Companies
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType
Imports Act.Framework.Assignments
Imports Act.Framework
Imports Act.Shared.Collections
Imports System
Imports System.Drawing
Imports System.Threading
Imports Gallanex.Common.Utilities

''' <summary>
''' Navigation control that keeps its view list, lookup table and field list in step with the view
''' the host is showing.
''' </summary>
Public Class usrNavGallanex

#Region "Variables etc"
    ''' <summary>
    ''' Host UI object, used for view switching, current view names and the current contact,
    ''' company, group and opportunity lists.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Host data framework, used for field descriptors, lookups and the workgroup path where custom
    ''' table images are found.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Shared preferences object; SetPreferences replaces it and passes the new instance on to both
    ''' child panels.
    ''' </summary>
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    ''' <summary>
    ''' Supplies the custom-view rows in AvailViewsDataTable and shows or hides the custom table
    ''' views.
    ''' </summary>
    Private ImpactforACT As ImpactforACT
    ''' <summary>
    ''' Lookup panel placed in Panel2; UpdateRadius and SetPostalCodeNotFound only forward to it.
    ''' </summary>
    Dim usrLookupManager As usrNavLookup
    ''' <summary>
    ''' Button panel placed in Panel1, built from the same four host objects as the lookup panel.
    ''' </summary>
    Dim usrManagerNavigation As usrNavButtons
#End Region

#Region "Constructor"
    ''' <summary>
    ''' InitializeComponent must run first because every later step uses its controls
    ''' (SplitContainer1, the combos, ImageListNav). Handlers are attached before the children are
    ''' built, and LoadPreferences runs last to fill the combo lists.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal ImpactforACT As ImpactforACT)
        Me.InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.ImpactforACT = ImpactforACT
        ' Static event, so this panel hears view changes raised by any toolkit view as well as by
        ' the host.
        AddHandler Gallanex.Common.Toolkit.Views.ViewChanged, AddressOf ToolkitCurrent_ViewChanged
        'Handle events related to changing the aspects of the application
        AddHandler HostApplication.AfterLogon, AddressOf HostApplication_AfterLogon
        '
        Me.Dock = DockStyle.Fill


        ' Both children get the same host, framework, preferences and ImpactforACT references, so
        ' a preference change made through SetPreferences reaches all three panels.
        usrLookupManager = New usrNavLookup(Me.HostApplication, Me.HostFramework, Me.Preferences, Me.ImpactforACT)
        usrLookupManager.Dock = DockStyle.Fill

        usrManagerNavigation = New usrNavButtons(Me.HostApplication, Me.HostFramework, Me.Preferences, Me.ImpactforACT)
        usrManagerNavigation.Dock = DockStyle.Fill

        ' The lookup panel goes into Panel2 and the navigation buttons into Panel1 of the split
        ' container.
        Me.SplitContainer1.Panel2.Controls.Add(Me.usrLookupManager)

        'Drop the controls in
        Me.SplitContainer1.Panel1.Controls.Add(Me.usrManagerNavigation)

        ' Fills both combo lists once at construction; HostApplication_AfterLogon repeats this
        ' after each logon.
        Me.LoadPreferences()

    End Sub
    ''' <summary>
    ''' Rebuilds the lists after a logon, so the custom-table entries reflect whatever
    ''' AvailViewsDataTable holds at that point.
    ''' </summary>
    Private Sub HostApplication_AfterLogon()
        'This class has been created and instantiated earlier in the start up procedure and should respond
        'to logons and so on

        Me.LoadPreferences()
    End Sub
    ''' <summary>
    ''' Re-runs the lookup panel's population from the current contact; this control keeps no radius
    ''' state of its own.
    ''' </summary>
    Friend Sub UpdateRadius()
        usrLookupManager.PopulateContactsFromCurrentContact()

    End Sub
    ''' <summary>
    ''' Forwards the not-found state to the lookup panel.
    ''' </summary>
    Friend Sub SetPostalCodeNotFound()
        usrLookupManager.SetPostalCodeNotFound()

    End Sub

    ''' <summary>
    ''' A toolkit view sender supplies its EntityName, which is a custom table name. Any other
    ''' sender falls back to the host's CurrentViewName, an interface name such as
    ''' "Act.UI.ICompanyListView". ChangeSelectedTableIndex accepts both forms.
    ''' </summary>
    Private Sub ToolkitCurrent_ViewChanged(ByVal sender As Object, ByVal e As Object)

        If TypeOf (sender) Is Gallanex.Common.Views.usrViewGeneric Then
            'button invoked clc
            ChangeSelectedTableIndex(CType(sender, Gallanex.Common.Views.usrViewGeneric).EntityName)
        Else
            'user changed the view in reponse to clicking a link e.g click on flag in email
            ChangeSelectedTableIndex(HostApplication.CurrentViewName)
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Rebuilds this control's lists with the new preferences first, then hands the same object to
    ''' both child panels.
    ''' </summary>
    Friend Sub SetPreferences(ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)
        Me.Preferences = Preferences
        Me.LoadPreferences()
        Me.usrManagerNavigation.LoadPreferences()

        If Me.usrLookupManager IsNot Nothing Then
            Me.usrLookupManager.SetPreferences(Me.Preferences)
        End If

        If Me.usrManagerNavigation IsNot Nothing Then
            Me.usrManagerNavigation.SetPreferences(Me.Preferences)
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds both combo lists from scratch. The change handlers are detached for the whole
    ''' rebuild, so clearing, filling and setting SelectedIndex neither switches the host view nor
    ''' refreshes the field list.
    ''' </summary>
    Private Sub LoadPreferences()
        'Map to Act views
        '    - Contact: CONTACT
        '    - Company: COMPANY
        '    - Groups: GROUP
        '    - Opportunities: OPPORTUNITY
        '    - My Calendar: CALENDAR
        '    - My Tasks: TASK
        '    - 'My Dashboard: DASHBOARD
        '    - 'My Reports: REPORT
        '    - 'Search: SEARCH
        'Add to navbar list, prefix the key value with GALLANEX_ 
        ' for reference to the use of Document engine 
        'they will be suffixed with .html hence _CONTACT_LOOKUP.html->(GALLANEX_CONTACT.html)
        'Gallanex viewname -> act completed Enum and mapping

        Try
            ' Remove the event hanglers 
            RemoveHandler Me.cboACTViews.SelectedIndexChanged, AddressOf cboACTViews_SelectedIndexChanged
            RemoveHandler Me.cboLookupTables.SelectedIndexChanged, AddressOf cboLookupTables_SelectedIndexChanged

            ' Only the combo items are cleared; ImageListNav keeps its existing images, and custom
            ' images are appended after them further down.
            Me.cboACTViews.Properties.Items.Clear()
            Me.cboLookupTables.Properties.Items.Clear()

            ''Set the priviliged views

            'System views
            Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Contact", "CONTACT", 2))
            ' The ImageComboBoxItem arguments are description, value and image index. Value
            ' ("CONTACT", "COMPANY" …) is the key that cboACTViews_SelectedIndexChanged switches
            ' on. The built-in entries use image indexes 0 through 8.
            Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Company", "COMPANY", 1))
            Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Group", "GROUP", 4))
            Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Opportunity", "OPPORTUNITY", 5))
            Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Calendar", "CALENDAR", 0))
            Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Tasks", "TASK", 8))
            Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Dashboard", "DASHBOARD", 3))
            Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Reports", "REPORT", 6))
            Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Search", "SEARCH", 7))



            'addthe completed tables to the Lookups
            Me.cboLookupTables.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Contact", "CONTACT", 2))
            ' The lookup list holds only five built-ins, in this order: Contact 0, Company 1,
            ' Group 2, Opportunity 3, Tasks 4. ChangeSelectedTableIndex and UpdateFields address
            ' them by these positions, so any custom table starts at index 5 here and at index 9
            ' in cboACTViews.
            Me.cboLookupTables.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Company", "COMPANY", 1))
            Me.cboLookupTables.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Group", "GROUP", 4))
            Me.cboLookupTables.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Opportunity", "OPPORTUNITY", 5))
            Me.cboLookupTables.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Tasks", "TASK", 8))

            ' Add the custom tables that are priviligded 
            For Each r As Gallanex.Common.Classes.ModuleOptions.AvailViewsRow In ImpactforACT.AvailViewsDataTable.Rows
                ' Each row has its own Try, so a row that fails is logged and the rows after it
                ' still load.
                Try
                    ' Add the tables at the end of the dropdown
                    ' We can not check against the user or system preferences table name, 
                    ' as it lets us add the report view tabs that havethe same name, 
                    ' unless we stored the actual tablename hmmmm
                    If r.ViewIsCustomTable = True Then
                        ' For a table named PROJECTS this is "<workgroup
                        ' path>\Gallanex\Toolkit\PROJECTS.jpg".
                        Dim imageLoc As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & r.ViewCustomTableName & ".jpg"

                        ' A missing image file is not an error; the entry simply reuses image
                        ' index 8.
                        If System.IO.File.Exists(imageLoc) Then
                            Try
                                Dim Bmp As Bitmap

                                ' The image is copied into a new Bitmap inside the Using blocks.
                                ' The stream can then close, which Image.FromStream would
                                ' otherwise need kept open for the image's lifetime.
                                Using sr As System.IO.Stream = New System.IO.FileStream(imageLoc, IO.FileMode.Open, IO.FileAccess.Read)
                                    Using img As Image = Image.FromStream(sr)
                                        Bmp = New Bitmap(img)
                                    End Using
                                End Using

                                ' The appended image's index is Count - 1. For example, with nine
                                ' built-in images the first custom image lands at index 9, and
                                ' both combos point at it.
                                Me.ImageListNav.Images.Add(Bmp)

                                Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(r.ViewCustomTableName, r.ViewCustomTableDisplayName, Me.ImageListNav.Images.Count - 1))
                                Me.cboLookupTables.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(r.ViewCustomTableName, r.ViewCustomTableDisplayName, Me.ImageListNav.Images.Count - 1))

                            Catch ex As Exception
                                ' If the file exists but cannot be read, the entry still appears,
                                ' with image index 8.
                                Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(r.ViewCustomTableName, r.ViewCustomTableDisplayName, 8))
                                Me.cboLookupTables.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(r.ViewCustomTableName, r.ViewCustomTableDisplayName, 8))
                            End Try
                        Else
                            Me.cboACTViews.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(r.ViewCustomTableName, r.ViewCustomTableDisplayName, 8))
                            Me.cboLookupTables.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(r.ViewCustomTableName, r.ViewCustomTableDisplayName, 8))
                        End If

                    End If

                Catch ex As Exception
                    LogError.Write(ex, "LoadPreferences: GetImage")
                End Try

            Next


            ' cbo.imagelist set 
            Me.cboACTViews.Properties.LargeImages = Me.ImageListNav
            ' Selects Contact without navigating, because the handler is still detached at this
            ' point.
            Me.cboACTViews.SelectedIndex = 0


            Me.cboLookupTables.Properties.LargeImages = Me.ImageListNav
            ' Leaves no lookup table selected, so the field list stays untouched until a later
            ' view change or user pick selects one.
            Me.cboLookupTables.SelectedIndex = -1

            ' Handlers are reattached only once the lists and selections are final, so from here
            ' on only real selection changes act.
            AddHandler Me.cboACTViews.SelectedIndexChanged, AddressOf cboACTViews_SelectedIndexChanged
            AddHandler Me.cboLookupTables.SelectedIndexChanged, AddressOf cboLookupTables_SelectedIndexChanged



        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try

    End Sub

#Region "ComboBoxes"
    ''' <summary>
    ''' A new lookup table means a new set of searchable fields, so the field list is rebuilt.
    ''' </summary>
    Private Sub cboLookupTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Me.UpdateFields()

        Catch ex As Exception
            LogError.Write(ex, "cboLookupTables_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Switches on the selected item's Value. Built-in keys call the matching host manager; any
    ''' other value is treated as a custom table view.
    ''' </summary>
    Private Sub cboACTViews_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'this routine is the engine for the nav buttons and for the selection of act views form the list

        Try
            ' Processes pending window messages before the host starts switching views.
            Application.DoEvents()
            Select Case CType(sender, DevExpress.XtraEditors.ImageComboBoxEdit).Value.ToString
                Case "CONTACT"
                    Me.HostApplication.UIContactManager.SetFocus()
                Case "COMPANY"
                    Me.HostApplication.UICompanyManager.ShowDetailView()
                Case "GROUP"
                    Me.HostApplication.UIGroupManager.ShowDetailView()
                Case "OPPORTUNITY"
                    Me.HostApplication.UIOpportunityManager.ShowDetailView()
                Case "CALENDAR"
                    Me.HostApplication.UIActivityManager.ShowCalendar("")
                Case "TASK"
                    Me.HostApplication.UIActivityManager.DefaultView()
                Case "DASHBOARD"
                    Me.HostApplication.UIDashboardManager.ShowDashboardView()
                Case "REPORT"
                    ' Reaches the report manager by name at run time: CallByName reads the
                    ' UIReportManager property, then calls ShowView on the returned object.
                    Dim Ui As Object = CallByName(HostApplication, "UIReportManager", CallType.Get)
                    CallByName(Ui, "ShowView", CallType.Method)
                Case "SEARCH"
                    ' Search has no manager call here; it is opened through the host's command
                    ' URI.
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/view/search")
                Case Else
                    ' For a custom entry, Value is the row's display name, so it is appended to
                    ' the custom-view URI prefix and also passed as the view text.
                    Dim URI As String = "act-ui://com.act/application/menu/view/Gallanex.UI.iCustomView_" & CType(sender, DevExpress.XtraEditors.ImageComboBoxEdit).Value.ToString
                    Dim txt As String = CType(sender, DevExpress.XtraEditors.ImageComboBoxEdit).Value.ToString
                    Me.ImpactforACT.ShowViewCustom(URI, txt)
            End Select

        Catch ex As Exception
            LogError.Write(ex, "cboACTViews_SelectedIndexChanged")
        End Try

    End Sub
    ''' <summary>
    ''' Moves the caret back to the start when focus leaves, so the beginning of a long entry stays
    ''' visible.
    ''' </summary>
    Private Sub cboLookupText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLookupText.LostFocus
        Me.cboLookupText.SelectionStart = 0
    End Sub
    ''' <summary>
    ''' Go is enabled only while there is text; the Enter key in cboLookupText_KeyUp applies the
    ''' same non-empty rule.
    ''' </summary>
    Private Sub cboLookupText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLookupText.TextChanged

        Me.btnLookupGo.Enabled = IIf(Me.cboLookupText.Text.Length = 0, False, True)

    End Sub

    Private Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLookupGo.Click
        SearchNow()
    End Sub
    ''' <summary>
    ''' Maps the view now shown to a lookup-table position, then mirrors the matching entry into
    ''' cboACTViews. Setting cboLookupTables.SelectedIndex to a different value fires its handler
    ''' and so runs UpdateFields.
    ''' </summary>
    Friend Sub ChangeSelectedTableIndex(ByVal CurrentViewNameToolkit As String)
        Try

            Select Case CurrentViewNameToolkit

                ' Contact-type and resource views map to Contact 0, company views to 1, group
                ' views to 2, opportunity views to 3, and calendar and task views to Tasks 4.
                ' Report and dashboard views also select index 1.
                Case "Act.UI.IResourceView"
                    Me.cboLookupTables.SelectedIndex = 0
                Case "Act.UI.IContactListView"
                    Me.cboLookupTables.SelectedIndex = 0
                Case "Act.UI.IContactDetailView"
                    Me.cboLookupTables.SelectedIndex = 0
                Case "Act.UI.ICompanyListView"
                    Me.cboLookupTables.SelectedIndex = 1
                Case "Act.UI.ICompanyDetailView"
                    Me.cboLookupTables.SelectedIndex = 1
                Case "Act.UI.IGroupListView"
                    Me.cboLookupTables.SelectedIndex = 2
                Case "Act.UI.IGroupDetailView"
                    Me.cboLookupTables.SelectedIndex = 2
                Case "Act.UI.IOpportunityView"
                    Me.cboLookupTables.SelectedIndex = 3
                Case "Act.UI.IOpportunityDetailView"
                    Me.cboLookupTables.SelectedIndex = 3
                Case "Act.UI.ICalendarView"
                    Me.cboLookupTables.SelectedIndex = 4
                Case "Act.UI.ITaskView"
                    Me.cboLookupTables.SelectedIndex = 4
                Case "Act.UI.IReportListView"
                    Me.cboLookupTables.SelectedIndex = 1
                Case "Act.UI.IDashboardView"
                    Me.cboLookupTables.SelectedIndex = 1
                Case Else
                    ' Any other name is compared case-insensitively with each item's Description,
                    ' which holds the custom table name. For example, "projects" matches
                    ' Description "PROJECTS" at index 5. With no match the selection is left as it
                    ' was.
                    Dim i As Integer = 0
                    For Each r As DevExpress.XtraEditors.Controls.ImageComboBoxItem In Me.cboLookupTables.Properties.Items

                        If r.Description.ToString.ToUpper = CurrentViewNameToolkit.ToUpper Then
                            Me.cboLookupTables.SelectedIndex = i
                            Exit For
                        End If

                        i = i + 1

                    Next

            End Select

            ' if it is valid then we have matched now changed in the act views  
            If cboLookupTables.SelectedItem IsNot Nothing Then
                ' The host has already changed view, so cboACTViews is updated with its handler
                ' detached; otherwise selecting the item would send the host to a view again.
                RemoveHandler Me.cboACTViews.SelectedIndexChanged, AddressOf cboACTViews_SelectedIndexChanged
                ' The match uses Value on both lists: the built-in key such as "COMPANY", or a
                ' custom table's display name.
                Dim val As String = CType(cboLookupTables.SelectedItem, DevExpress.XtraEditors.Controls.ImageComboBoxItem).Value.ToString.ToUpper

                For Each r As DevExpress.XtraEditors.Controls.ImageComboBoxItem In Me.cboACTViews.Properties.Items

                    ' Because the lookup list has no Calendar entry, ICalendarView selects Tasks
                    ' at lookup index 4 ("TASK"). cboACTViews therefore shows Tasks rather than
                    ' Calendar.
                    If r.Value.ToString.ToUpper = val Then
                        'we have the table name, no we need to get the view name
                        Me.cboACTViews.SelectedItem = r
                        Exit For
                    End If

                Next
                AddHandler Me.cboACTViews.SelectedIndexChanged, AddressOf cboACTViews_SelectedIndexChanged
            End If

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentViewChanged:NavBarGallanex")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the field list for the selected lookup table. Positions 0 to 4 use the host's
    ''' built-in field descriptors; anything higher is loaded as a custom table. The stored or
    ''' default search field is then selected.
    ''' </summary>
    Private Sub UpdateFields()
        Try
            ' Detached while the list is rebuilt, so clearing the items and selecting a field do
            ' not write a new index into Preferences.
            RemoveHandler Me.cboTableFields.SelectedIndexChanged, AddressOf cboTableFields_SelectedIndexChanged
            Me.cboTableFields.Items.Clear()

            ' These cases follow the order that LoadPreferences adds items to cboLookupTables.
            Select Case Me.cboLookupTables.SelectedIndex

                Case 0
                    Dim fd As ContactFieldDescriptor = CType(Me.cboTableFields.SelectedItem, ContactFieldDescriptor)
                    ' With no earlier field to restore, the first descriptor in the list is
                    ' selected.
                    Me.cboTableFields.Items.AddRange(Me.HostFramework.Contacts.GetFieldDescriptors())
                    If fd IsNot Nothing Then
                        Me.cboTableFields.SelectedItem = fd
                    Else
                        Me.cboTableFields.SelectedIndex = 0
                    End If
                Case 1
                    Dim fd As CompanyFieldDescriptor = CType(Me.cboTableFields.SelectedItem, CompanyFieldDescriptor)
                    Me.cboTableFields.Items.AddRange(Me.HostFramework.Companies.GetFieldDescriptors())

                    If fd IsNot Nothing Then
                        Me.cboTableFields.SelectedItem = fd
                    Else
                        Me.cboTableFields.SelectedIndex = 0
                    End If

                Case 2
                    Dim fd As GroupFieldDescriptor = CType(Me.cboTableFields.SelectedItem, GroupFieldDescriptor)

                    Me.cboTableFields.Items.AddRange(Me.HostFramework.Groups.GetFieldDescriptors())
                    If fd IsNot Nothing Then
                        Me.cboTableFields.SelectedItem = fd
                    Else
                        Me.cboTableFields.SelectedIndex = 0
                    End If
                Case 3
                    Dim fd As OpportunityFieldDescriptor = CType(Me.cboTableFields.SelectedItem, OpportunityFieldDescriptor)

                    Me.cboTableFields.Items.AddRange(Me.HostFramework.Opportunities.GetFieldDescriptors())
                    If fd IsNot Nothing Then
                        Me.cboTableFields.SelectedItem = fd
                    Else
                        Me.cboTableFields.SelectedIndex = 0
                    End If
                ' Index 4 is the Tasks entry, so it lists activity fields.
                Case 4

                    Dim fd As ActivityFieldDescriptor = CType(Me.cboTableFields.SelectedItem, ActivityFieldDescriptor)

                    Me.cboTableFields.Items.AddRange(Me.HostFramework.Activities.GetFieldDescriptors())
                    If fd IsNot Nothing Then
                        Me.cboTableFields.SelectedItem = fd
                    Else
                        Me.cboTableFields.SelectedIndex = 0
                    End If
                Case Else    'Custom Tables
                    ' For custom tables the Description holds the table name, which is upper-cased
                    ' and used to look up the entity manager.
                    Dim LookupTableName As String = CType(Me.cboLookupTables.SelectedItem, DevExpress.XtraEditors.Controls.ImageComboBoxItem).Description.ToString.ToUpper
                    Dim TableManager As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Nothing
                    TableManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, LookupTableName)

                    Dim fd As CustomEntityFieldDescriptor = CType(Me.cboTableFields.SelectedItem, CustomEntityFieldDescriptor)
                    Me.cboTableFields.Items.AddRange(TableManager.GetFieldDescriptors())
                    If fd IsNot Nothing Then
                        Me.cboTableFields.SelectedItem = fd
                    Else
                        Me.cboTableFields.SelectedIndex = 0
                    End If
            End Select

            ' Sorting is switched on after the list is filled, so the saved index below counts
            ' positions in the sorted list.
            Me.cboTableFields.Sorted = True

            ' The key is the table's Value plus ".NavBar.LookupField", for example
            ' "COMPANY.NavBar.LookupField". With nothing stored, a default display name is chosen
            ' per built-in table: Company uses "COMPANY NAME". TASK and custom tables have no
            ' default here.
            If Me.Preferences.GetValue(Me.cboLookupTables.SelectedItem.value + ".NavBar.LookupField") = String.Empty Then
                Dim LookupFieldName As String = String.Empty

                Select Case Me.cboLookupTables.SelectedItem.value
                    Case "CONTACT"
                        LookupFieldName = "CONTACT"
                    Case "COMPANY"
                        LookupFieldName = "COMPANY NAME"
                    Case "GROUP"
                        LookupFieldName = "GROUP NAME"
                    Case "OPPORTUNITY"
                        LookupFieldName = "OPPORTUNITY NAME"
                End Select

                If LookupFieldName <> String.Empty Then

                    ' Members are late-bound on Object: DisplayName is checked for Nothing, then
                    ' compared in upper case.
                    For Each fd As Object In Me.cboTableFields.Items
                        If fd.DisplayName IsNot Nothing Then
                            If fd.DisplayName.ToUpper = LookupFieldName Then
                                Me.cboTableFields.SelectedItem = fd
                                Me.Preferences.GetValue(Me.cboLookupTables.SelectedItem.value + ".NavBar.LookupField")
                                Exit For
                            End If
                        End If
                    Next

                End If


            End If

            ' The stored value is the index saved by cboTableFields_SelectedIndexChanged. For
            ' example, "3" selects the fourth field of the sorted list.
            If Me.Preferences.GetValue(Me.cboLookupTables.SelectedItem.value + ".NavBar.LookupField") <> String.Empty Then
                Dim LookupFieldID As String = Me.Preferences.GetValue(Me.cboLookupTables.SelectedItem.value + ".NavBar.LookupField")
                Me.cboTableFields.SelectedIndex = Convert.ToInt32(LookupFieldID)
            End If

            ' Reattached last, so only later user picks are written back to Preferences.
            AddHandler Me.cboTableFields.SelectedIndexChanged, AddressOf cboTableFields_SelectedIndexChanged


        Catch ex As Exception
            LogError.Write(ex, "UpdateFields")
        End Try


    End Sub


    ''' <summary>
    ''' Builds one "contains" criterion from the selected field and the typed text, then branches on
    ''' the descriptor's type. Contact, company, group and opportunity lookups report zero results
    ''' with a message, open a single match directly, and show several matches as the host's current
    ''' list. Custom table fields open the custom view with the field and text instead.
    ''' </summary>
    Private Sub SearchNow()

        Dim crt() As Criteria
        Dim CurrentCriteriaColumn As CriteriaColumn

        Try

            Me.cboLookupText.Focus()
            Me.cboLookupText.BackColor = Color.White

            ' The criteria column comes from the selected field descriptor, so the search always
            ' runs on the field shown in cboTableFields.
            CurrentCriteriaColumn = Me.HostFramework.Lookups.GetCriteriaColumn(Me.cboTableFields.SelectedItem)
            ReDim crt(0)

            ' The operator is Contains, so a typed "smi" matches any value containing "smi" in
            ' that field.
            crt(0) = New Criteria(LogicalOperator.AndOperator, 1, 1, CurrentCriteriaColumn, OperatorEnum.Contains, Me.cboLookupText.Text)

            If TypeOf Me.cboTableFields.SelectedItem Is ContactFieldDescriptor Then

                Dim ContactLookup As ContactLookup = HostFramework.Lookups.LookupContactsReplace(crt, True, True)

                ' Reuses the sort criteria of the host's current contact list, so the results keep
                ' the user's existing ordering.
                Dim contacts As ContactList = ContactLookup.GetContacts(Me.HostApplication.ApplicationState.CurrentContactList.SortCriteria)
                '
                Select Case contacts.Count
                    Case 0
                        MessageBox.Show("No contacts found.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    Case 1
                        ' Custom views are hidden before a host view is shown, so they do not stay
                        ' in front of it.
                        Me.ImpactforACT.HideAllViewCustom()
                        Me.HostApplication.UIContactManager.ShowContact(contacts.Item(0))
                    Case Else
                        Me.ImpactforACT.HideAllViewCustom()
                        Me.HostApplication.UIContactManager.ShowListView()
                        ' The results replace the host's current contact list, with a query object
                        ' of type None.
                        Me.HostApplication.ApplicationState.SetCurrentContactList(contacts, New UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.None), False)

                End Select

            ElseIf TypeOf Me.cboTableFields.SelectedItem Is CompanyFieldDescriptor Then

                Dim CompLookup As CompanyLookup = HostFramework.Lookups.LookupCompaniesReplace(crt)
                ' If the host has no company list yet, every company is fetched to fill it before
                ' its SortCriteria is read.
                If Me.HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
                    Me.HostApplication.ApplicationState.CurrentCompanyList = Me.HostFramework.Companies.GetCompanies(Nothing)
                End If
                Dim Companies As CompanyList = CompLookup.GetCompanies(Me.HostApplication.ApplicationState.CurrentCompanyList.SortCriteria)
                Select Case Companies.Count
                    Case 0
                        MessageBox.Show("No companies found.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case 1
                        Me.ImpactforACT.HideAllViewCustom()
                        Me.HostApplication.UICompanyManager.ShowCompany(Companies.Item(0))
                    Case Else

                        Me.ImpactforACT.HideAllViewCustom()
                        Me.HostApplication.ApplicationState.CurrentCompanyQuery = CompLookup
                        Me.HostApplication.ApplicationState.CurrentCompanyList = Companies
                        ' If the company list view is already showing, it is refreshed in place
                        ' with the new list; otherwise the host switches to it.
                        If Me.HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then
                            Me.HostApplication.RefreshView(Me.HostApplication.CurrentViewName)
                        Else
                            Me.HostApplication.UICompanyManager.ShowListView()
                        End If

                End Select
            ElseIf TypeOf Me.cboTableFields.SelectedItem Is GroupFieldDescriptor Then

                Dim GroupLookup As GroupLookup = HostFramework.Lookups.LookupGroupsReplace(crt)

                ' Same pattern as companies: a group list is made to exist before its sort order
                ' is read.
                If Me.HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
                    Me.HostApplication.ApplicationState.CurrentGroupList = Me.HostFramework.Groups.GetGroups(Nothing)
                End If
                Dim groups As GroupList = GroupLookup.GetGroups(Me.HostApplication.ApplicationState.CurrentGroupList.SortCriteria)
                Select Case groups.Count
                    Case 0
                        MessageBox.Show("No groups found.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case 1
                        Me.ImpactforACT.HideAllViewCustom()
                        Me.HostApplication.UIGroupManager.ShowGroup(groups.Item(0))
                    Case Else

                        Me.ImpactforACT.HideAllViewCustom()

                        Me.HostApplication.ApplicationState.CurrentGroupQuery = GroupLookup
                        Me.HostApplication.ApplicationState.CurrentGroupList = groups

                        If Me.HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then
                            Me.HostApplication.RefreshView(Me.HostApplication.CurrentViewName)
                        Else
                            Me.HostApplication.UIGroupManager.ShowListView()
                        End If
                End Select

            ElseIf TypeOf (Me.cboTableFields.SelectedItem) Is CustomEntityDescriptor Then

                ' A descriptor for the entity itself, rather than one of its fields, gets only a
                ' message; no lookup runs.
                MessageBox.Show("Could not find at this time. Please open the 'filter' panel" & _
                                " under the 'header' icon in the top toolbar.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            ElseIf Me.cboTableFields.SelectedItem.GetType.Name = "CustomEntityFieldDescriptor" Then


                'control to set the preferences
                Me.ImpactforACT.ShowViewCustomWithLookup("act-ui://com.act/application/menu/view/Gallanex.UI.iCustomView_" & CType(Me.cboLookupTables.SelectedItem, DevExpress.XtraEditors.Controls.ImageComboBoxItem).Value.ToString, CType(Me.cboLookupTables.SelectedItem, DevExpress.XtraEditors.Controls.ImageComboBoxItem).Value.ToString, Me.cboTableFields.SelectedItem.ToString, Me.cboLookupText.Text)


            ElseIf TypeOf Me.cboTableFields.SelectedItem Is MutableEntityFieldDescriptor Then

                ' Branches are tested in order, so a descriptor reaching this test has already
                ' failed the contact, company, group and custom checks. It is searched as an
                ' opportunity.
                Dim OppLookup As OpportunityLookup = HostFramework.Lookups.LookupOpportunitiesReplace(crt)
                If Me.HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                    Me.HostApplication.ApplicationState.CurrentOpportunities = Me.HostFramework.Opportunities.GetOpportunities(Nothing)
                End If
                Dim Opportunities As OpportunityList = OppLookup.GetOpportunities(Me.HostApplication.ApplicationState.CurrentOpportunities.SortCriteria)
                Select Case Opportunities.Count
                    Case 0
                        MessageBox.Show("No opportunities found.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case 1
                        Me.ImpactforACT.HideAllViewCustom()
                        Me.HostApplication.UIOpportunityManager.ShowOpportunity(Opportunities.Item(0))
                    Case Else
                        Me.ImpactforACT.HideAllViewCustom()
                        ' The list and its lookup are set together, so a later refresh of the
                        ' opportunity view shows the same results.
                        Me.HostApplication.ApplicationState.SetCurrentOpportunityList(Opportunities, OppLookup)
                        If Me.HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then
                            Me.HostApplication.RefreshView(Me.HostApplication.CurrentViewName)
                        Else
                            Me.HostApplication.UIOpportunityManager.ShowListView()
                        End If
                End Select

            ElseIf TypeOf (Me.cboTableFields.SelectedItem) Is ActivityFieldDescriptor Then


            End If

            ' Each distinct search text is added to the dropdown history once.
            If Me.cboLookupText.Items.Contains(Me.cboLookupText.Text) = False Then
                Me.cboLookupText.Items.Add(Me.cboLookupText.Text)
            End If

            ' Puts the caret after the last character once the search has run.
            Me.cboLookupText.Select(Me.cboLookupText.Text.Length, 0)

        Catch ex As Exception
            LogError.Write(ex, "btnGo_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Saves the field's position in the sorted list under "&lt;TABLE
    ''' VALUE&gt;.NavBar.LookupField"; UpdateFields reads it back when the same table is chosen
    ''' again.
    ''' </summary>
    Private Sub cboTableFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If Me.cboLookupTables.SelectedItem.value = "CONTACT" Then
                Dim fd = ""
            End If

            Me.Preferences.SetValue(Me.cboLookupTables.SelectedItem.value + ".NavBar.LookupField", Me.cboTableFields.SelectedIndex)

        Catch ex As Exception
            LogError.Write(ex, "cboTableFields_SelectedIndexChanged")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Ctrl+Down and Ctrl+Up step through the lookup tables, stopping at either end. Each step
    ''' fires cboLookupTables_SelectedIndexChanged, which rebuilds the field list.
    ''' </summary>
    Private Sub cboLookupText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboLookupText.KeyDown

        If e.KeyCode = Keys.Down And Control.ModifierKeys = Keys.Control Then
            If Me.cboLookupTables.SelectedIndex < Me.cboLookupTables.Properties.Items.Count - 1 Then
                Me.cboLookupTables.SelectedIndex = Me.cboLookupTables.SelectedIndex + 1
            End If
        End If

        If e.KeyCode = Keys.Up And Control.ModifierKeys = Keys.Control Then
            If Me.cboLookupTables.SelectedIndex > 0 Then
                Me.cboLookupTables.SelectedIndex = Me.cboLookupTables.SelectedIndex - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter starts a search only when there is text. Ctrl+V, Ctrl+C and Ctrl+X are handled here
    ''' against the clipboard and marked as handled.
    ''' </summary>
    Private Sub cboLookupText_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboLookupText.KeyUp

        If e.KeyCode = Keys.Enter And Me.cboLookupText.Text.Length > 0 Then
            SearchNow()
        End If

        If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
            ' A paste replaces the whole text rather than inserting at the caret, and the caret
            ' then moves to the end.
            Me.cboLookupText.Text = Clipboard.GetText
            Me.cboLookupText.SelectionStart = Me.cboLookupText.Text.Length
            e.Handled = True
        End If
        If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
            Clipboard.SetText(Me.cboLookupText.SelectedText)
            e.Handled = True
        End If
        If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
            Clipboard.SetText(Me.cboLookupText.SelectedText)
            Dim SelectionBegin As Integer = Me.cboLookupText.SelectionStart
            ' Cut removes the selected span and puts the caret back where the selection began. For
            ' example, cutting "bc" from "abcd" leaves "ad" with the caret at 1.
            Me.cboLookupText.Text = Me.cboLookupText.Text.Remove(SelectionBegin, Me.cboLookupText.SelectionLength)
            Me.cboLookupText.SelectionStart = SelectionBegin
            e.Handled = True
        End If

    End Sub

End Class
