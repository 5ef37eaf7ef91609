' Shows a modal settings dialog for the add-in. It displays version and registration details, and
' it hosts one settings control per tab. The constructor stores the host objects, the mode values
' and the preference objects it is given, then loads the per-user views grid and applies the mode
' rules to the controls. Tab controls are created lazily the first time their tab is selected.
' SavePreferences writes the grid to a per-user XML file, asks each tab control that has been
' created to save, and then raises the shared PreferencesSaved event. It runs from Apply and from
' any close whose DialogResult is not Cancel.
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports ACT.Common.Classic
Imports Act.Shared
Imports Act.Framework.Contexts
Imports Act.UI.Core
Imports Act.Framework.MutableEntities
Imports Act.UI.CommonControls
Imports Act.UI.CommonDialogs
Imports Act.Common
Imports Act.Framework.Persistence
Imports Act.Framework.SqlFilters
Imports Act.Shared.Collections
Imports Act.Framework.Icore
Imports Act.Framework.Enums

Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes
Imports Gallanex.Common.WebService.Registration
Imports Gallanex.Common.Toolkit
Imports Gallanex.UI.Designer
Imports Gallanex.Common.GridEx
Imports System.Data.SqlClient

Imports System.IO
Imports Gallanex.Common.Data
 
Partial Public Class frmAboutImpact

    ''' <summary>
    ''' Handlers of PreferencesSaved take no arguments. Because the event is Shared, a subscriber
    ''' hears saves from every instance of this form, not only one.
    ''' </summary>
    Public Delegate Sub CustomEventArgs()

    'Performed when preferences are saved.
    Public Shared Event PreferencesSaved As CustomEventArgs


    'Variables to hold values.
    Dim selectedtabname As String = "Home"

    'The Tabs Available
    Dim usrAboutToolkit As usrAboutToolkit
    ''' <summary>
    ''' Each of these stays Nothing until its tab is first selected. SavePreferences skips the ones
    ''' still Nothing, so a tab that is never opened never saves its preferences.
    ''' </summary>
    Dim usrAboutContactList As usrAboutContactList
    Dim usrAboutGroupList As usrAboutGroupList
    Dim usrAboutCompanyList As usrAboutCompanyList
    Dim usrAboutCalendar As usrAboutCalendar
    Dim usrAboutTask As usrAboutTasks
    Dim usrAboutOpportunity As usrAboutOpportunity
    Dim usrAboutRuntimeReports As usrAboutReportRuntime

    'Modes 
    Dim ProductMode As GallanexEnumorators.ProductMode
    ''' <summary>
    ''' Only Trial or Licensed keep the master switches editable. Subscription hides the entity
    ''' tabs, and Runtime greys out the views grid.
    ''' </summary>
    Dim PluginMode As GallanexEnumorators.PluginMode
    Dim ApplicationMode As GallanexEnumorators.ApplicationMode

    'Host : Pointer to ACT and Impact
    Dim HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Used for the workgroup folder, the current user's contact record ID, and the
    ''' database-permission check. Both are passed on to every tab control and child dialog.
    ''' </summary>
    Dim HostFramework As ActFramework

    'Options
    Dim DefaultPreference As String = String.Empty
    ''' <summary>
    ''' Passed on only to the calendar, task and opportunity controls.
    ''' </summary>
    Dim DefaultPreferenceTab As String = String.Empty
    ''' <summary>
    ''' LoadPreferences reads the row count of this set's "CustomViews" table, so the set must
    ''' contain that table.
    ''' </summary>
    Dim oDSSubEntities As DataSet
    ''' <summary>
    ''' Late-bound, so RefreshRegistration's reads of FileVersion, BetaRelease and Description
    ''' resolve at run time. A missing member raises inside its Try and is logged.
    ''' </summary>
    Dim AssemblyInfoEx As Object

    'Rows with control information
    Dim odsAvailViews As New DataTable("AvailViews")

    ''' <summary>
    ''' Holds HideProgressBar and HideWizardTab as the strings "TRUE" or "FALSE". The same object is
    ''' shared with the toolkit, calendar, task, admin and more-info views.
    ''' </summary>
    Private Preferences As Preferences_Impact

    'Holds Impact preferences
    Private PreferencesContactList As Preferences_View
    ''' <summary>
    ''' This form never reads these per-tab objects itself; each one is handed to its matching
    ''' control when that control is created.
    ''' </summary>
    Private PreferencesGroupList As Preferences_View
    Private PreferencesCompanyList As Preferences_View
    Private PreferencesCalendar As Preferences_Calendar
    Private PreferencesTask As Preferences_TaskList
    Private PreferencesOpportunityList As Preferences_OpportunityList
    Private PreferencesReportRuntime As Preferences_View
    Private PreferencesMemory As Preferences_Memory

    ''' <summary>
    ''' The folder is created on first read, so callers can write into it directly. Example: a
    ''' workgroup path of C:\WG gives C:\WG\Gallanex\Impact\Users\.
    ''' </summary>
    Private ReadOnly Property UserDirectory()

        Get
            Dim s As String = HostFramework.SupplementalFileManager.Workgroup.Path + "\Gallanex\Impact\" & "Users" & "\"
            If Not Directory.Exists(s) Then Directory.CreateDirectory(s)
            Return s
        End Get

    End Property
 
    ''' <summary>
    ''' Every field must be assigned before LoadPreferences runs, because it uses HostFramework,
    ''' Preferences, PluginMode and oDSSubEntities.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSSubEntities As DataSet, ByVal AssemblyInfoEx As Object, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal DefaultPreference As String, ByVal DefaultPreferenceTab As String, ByVal Preferences As Preferences_Impact, ByVal PreferencesContactList As Preferences_View, ByVal PreferencesGroupList As Preferences_View, ByVal PreferencesCompanyList As Preferences_View, ByVal PreferencesCalendar As Preferences_Calendar, ByVal PreferencesTask As Preferences_TaskList, ByVal PreferencesOpportunityList As Preferences_OpportunityList, ByVal PreferencesReportRuntime As Preferences_View, ByVal PreferencesMemory As Preferences_Memory)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Set the modes
        Me.ProductMode = ProductMode
        Me.ApplicationMode = ApplicationMode
        Me.PluginMode = PluginMode

        'Set the host
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        'Name of setting
        Me.DefaultPreference = DefaultPreference
        Me.DefaultPreferenceTab = DefaultPreferenceTab
        Me.oDSSubEntities = oDSSubEntities
        Me.AssemblyInfoEx = AssemblyInfoEx

        'Set the preferences
        Me.Preferences = Preferences

        Me.PreferencesContactList = PreferencesContactList
        Me.PreferencesGroupList = PreferencesGroupList
        Me.PreferencesCompanyList = PreferencesCompanyList
        Me.PreferencesCalendar = PreferencesCalendar
        Me.PreferencesTask = PreferencesTask
        Me.PreferencesOpportunityList = PreferencesOpportunityList
        Me.PreferencesReportRuntime = PreferencesReportRuntime
        Me.PreferencesMemory = PreferencesMemory

        ' Sets the default header and title; the Subscription branch below overwrites both.
        lblProductNameHeader.Text = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Impact)
        Me.Text = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Impact) + " Settings"

        LoadPreferences()

        ' The wizard handler is attached only here, after LoadPreferences has set the checkbox.
        ' Loading the stored value therefore does not write it straight back. Any other
        ' ProductMode disables the master switches, Admin and Apply, and leaves the handler
        ' unattached.
        If ProductMode = GallanexEnumorators.ProductMode.Trial Or ProductMode = GallanexEnumorators.ProductMode.Licensed Then
            AddHandler UiChkNewViewWizard.CheckedChanged, AddressOf UiChkNewViewWizard_CheckedChanged

        Else

            'Enable disable the master option
            usrPnlMasterSwitches.Enabled = False

            'Gray Out background
            GridEXViews.BackColor = Color.LightGray
            GridEXViews.RowFormatStyle.BackColor = Color.LightGray
            uiBtnAdminPanel.Enabled = False
            uiBtnApply.Enabled = False

        End If


        'Allow database admins to see it
        uiBtnAdminPanel.Visible = ACTData.CanUserModifyDatabase(HostFramework)

        ' Subscription hides every entity tab and the resources tab, swaps the header and title to
        ' the subscription name, and shows the module screenshot instead of the standard one.
        If Me.PluginMode = GallanexEnumorators.PluginMode.Subscription Then
            UitpContacts.TabVisible = False
            UitpCompanies.TabVisible = False
            UitpGroups.TabVisible = False
            UitpCalendar.TabVisible = False
            UitpActivities.TabVisible = False
            UitpOpps.TabVisible = False
            UitpResources.TabVisible = False

            lblProductNameHeader.Text = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Subscription)
            Me.Text = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Subscription) + " Settings"

            pictBoxShot.Visible = False
            pictBoxShotModule.Visible = True
            pictBoxShotModule.BringToFront()

        End If

        ' Checked separately from ProductMode, so a Licensed install in Runtime still has Apply
        ' and Admin enabled while the grid is locked.
        If Me.ApplicationMode = GallanexEnumorators.ApplicationMode.Runtime Then

            'Enable disable the master option
            usrPnlMasterSwitches.Enabled = False

            'Gray Out background
            GridEXViews.BackColor = Color.LightGray
            GridEXViews.RowFormatStyle.BackColor = Color.LightGray

            lblRuntimeMode.Visible = True

        End If
        If True Then
            UiChkNonEntitySQLMode.Visible = False
        End If
        ' Anything other than the exact string "TRUE", including a missing value, gives Unchecked.
        ' UiChkHideProgressBar_CheckedChanged is wired with Handles, so if this assignment changes
        ' the state, the value just read is stored back into Preferences.
        UiChkHideProgressBar.Checked = IIf(Me.Preferences.GetValue("HideProgressBar") = "TRUE", UI.CheckBoxState.Checked, UI.CheckBoxState.Unchecked)

        Try
            ' The toolkit is built here, not on tab selection, so its panel has content as soon as
            ' the form opens. The same Nothing check in UiTab1_SelectedTabChanged then skips it.
            If Me.usrAboutToolkit Is Nothing Then
                Me.usrAboutToolkit = New usrAboutToolkit(Me.HostApplication, Me.HostFramework, Me.oDSSubEntities, Me.Preferences, Me.ProductMode, Me.PluginMode, Me.ApplicationMode)
                PnlUsrAboutCustom.Controls.Add(Me.usrAboutToolkit)
                Me.usrAboutToolkit.BackColor = Color.White
                Me.usrAboutToolkit.Dock = DockStyle.Fill
            End If
        Catch ex As Exception
            LogError.Write(ex, "UitpToolkit")
        End Try

        ' Runs last, after every control it fills exists. Its failures are logged and do not stop
        ' the form from opening.
        RefreshRegistration()
    End Sub

    ''' <summary>
    ''' Fills the version labels and registration text boxes. It first tries the registration folder
    ''' for AssemblyInfoEx.Description, then a folder under CommonApplicationData named after the
    ''' same Description.
    ''' </summary>
    Private Sub RefreshRegistration()

        'Last service call 
        Try
            lblImpactVersion.Text = "Version " & AssemblyInfoEx.FileVersion.ToString

            ' Only a True BetaRelease changes the beta labels; otherwise they keep their designer
            ' state.
            If AssemblyInfoEx.BetaRelease = True Then
                lblBeta.Text = "Beta "
                lblBeta.Visible = True
                lblChanges.Visible = True
            End If

            'Display data if exists
            Dim rdbRegister As New Gallanex.Common.WebService.Registration.RegistrationDataTable

            'Read Machine (ProgramData) this always exists
            Dim sRegFilePath As String = GetRegistrationDataPath(AssemblyInfoEx.Description) & "RegistrationData.xml"

            'Read from version 3 (actdata\program data)
            If Not File.Exists(sRegFilePath) Then

                sRegFilePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & _
                                "Gallanex Impact V4\" & "\" & AssemblyInfoEx.Description & "\RegistrationData.xml"

            End If

            ' If neither file exists, the three text boxes stay as the designer left them.
            If File.Exists(sRegFilePath) Then
                rdbRegister.ReadXml(sRegFilePath)

                ' Only the first row is read. A file with no rows, or a null column, raises and is
                ' logged; any boxes filled before that point keep their new text.
                txtSerialNumber.Text = rdbRegister.Rows(0).Item("SerialNumber")
                txtContact.Text = rdbRegister.Rows(0).Item("Contact")
                txtemail.Text = rdbRegister.Rows(0).Item("Email")
            End If

        Catch ex As Exception
            LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try

    End Sub
    'Save the preferences
    Friend Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'Save the GridEx Information
        If Me.DialogResult <> Windows.Forms.DialogResult.Cancel Then
            ' Only Cancel skips saving. The two checkbox handlers have already written into
            ' Preferences by then, so Cancel does not undo those values.
            SavePreferences()
        End If

    End Sub
    ''' <summary>
    ''' Builds the views grid from a per-user XML file in UserDirectory, named after the current
    ''' user's contact record ID plus ".xml". SavePreferences writes the table back to that same
    ''' file.
    ''' </summary>
    Private Sub LoadPreferences()

        Try

            'Clear the datatable so a failed load leaves nothing to write
            odsAvailViews = Nothing

            'Get The Sub Entities
            odsAvailViews = Preferences.GetSubEntitiesDataTableOptions(HostFramework, PluginMode, oDSSubEntities, UserDirectory & HostFramework.Contacts.GetMyRecord.ID.ToString & ".xml")

            'Surpress the errors and bind to the grid
            GridEXViews.SetDataBinding(odsAvailViews, "")

            'Has custom view been created
            If oDSSubEntities.Tables("CustomViews").Rows.Count = 0 Then
                ' The wizard checkbox is offered only while no custom view exists. Once one
                ' exists, the checkbox is hidden and its stored value is not loaded.
                UiChkNewViewWizard.Visible = True
                UiChkNewViewWizard.Checked = IIf(Preferences.GetValue("HideWizardTab") = "TRUE", UI.CheckBoxState.Checked, UI.CheckBoxState.Unchecked)
            Else
                UiChkNewViewWizard.Visible = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try

    End Sub
    ''' <summary>
    ''' Saves in a fixed order: the grid table, then each created tab control, then the event. An
    ''' exception at any step is logged and skips every later step, including the event.
    ''' </summary>
    Private Sub SavePreferences()

        Try

            ' Cursor.Current is process-wide, so the previous cursor is kept and put back after
            ' the saves.
            Dim oldCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            'Global Settings (applies to custom tables, addin tables, groups, activities etc..)
            If odsAvailViews IsNot Nothing Then odsAvailViews.WriteXml(UserDirectory & HostFramework.Contacts.GetMyRecord.ID.ToString & ".xml", XmlWriteMode.WriteSchema)


            'Activate all the tab controls.
            If Not Me.usrAboutToolkit Is Nothing Then Me.usrAboutToolkit.SavePreferences()

            ' Each control saves only its own preference object. Controls for tabs never visited
            ' are skipped.
            If Not Me.usrAboutContactList Is Nothing Then Me.usrAboutContactList.SavePreferences()
            If Not Me.usrAboutCompanyList Is Nothing Then Me.usrAboutCompanyList.SavePreferences()
            If Not Me.usrAboutGroupList Is Nothing Then Me.usrAboutGroupList.SavePreferences()

            If Not Me.usrAboutCalendar Is Nothing Then Me.usrAboutCalendar.SavePreferences()
            If Not Me.usrAboutTask Is Nothing Then Me.usrAboutTask.SavePreferences()

            If Not Me.usrAboutOpportunity Is Nothing Then Me.usrAboutOpportunity.SavePreferences()

            If Not Me.usrAboutRuntimeReports Is Nothing Then Me.usrAboutRuntimeReports.SavePreferences()

            ' Raised only after every save above has succeeded. Apply also calls this method, so
            ' one dialog session can raise the event more than once.
            RaiseEvent PreferencesSaved()

            Cursor.Current = oldCursor

        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The sender must be a Button, or the cast throws.
        CType(sender, Button).BackColor = Color.FromArgb(173, 224, 255)
    End Sub
    Private Sub Button1333_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(sender, Button).BackColor = Color.WhiteSmoke
    End Sub


    ''' <summary>
    ''' Creates each tab's control once, docks it into that tab's panel, and reuses it on later
    ''' visits. A tab key not listed here does nothing.
    ''' </summary>
    Private Sub UiTab1_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles UiTab1.SelectedTabChanged

        'Select the default preference
        Try
            Dim oldCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            Select Case UiTab1.SelectedTab.Key

                Case UitpResources.Key

                    Try
                        'UitpEntity
                        If usrAboutRuntimeReports Is Nothing Then
                            ' The runtime reports control is always given
                            ' PluginMode.RuntimeReports, not the form's PluginMode, and it
                            ' receives no DefaultPreferenceTab.
                            usrAboutRuntimeReports = New usrAboutReportRuntime(HostApplication, HostFramework, PreferencesReportRuntime, GallanexEnumorators.PluginMode.RuntimeReports, ApplicationMode)
                            pnlUsrAboutReports.Controls.Add(usrAboutRuntimeReports)
                            usrAboutRuntimeReports.BackColor = Color.White
                            usrAboutRuntimeReports.Dock = DockStyle.Fill

                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "UitpHome")
                    End Try

                Case UitpToolkit.Key

                    Try
                        'UitpEntity
                        If Me.usrAboutToolkit Is Nothing Then
                            Me.usrAboutToolkit = New usrAboutToolkit(Me.HostApplication, Me.HostFramework, Me.oDSSubEntities, Me.Preferences, Me.ProductMode, Me.PluginMode, Me.ApplicationMode)
                            PnlUsrAboutCustom.Controls.Add(Me.usrAboutToolkit)
                            Me.usrAboutToolkit.BackColor = Color.White
                            Me.usrAboutToolkit.Dock = DockStyle.Fill

                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "UitpToolkit")
                    End Try

                ' The contact, company and group branches have no inner Try. An exception from
                ' their constructors reaches the outer handler and is logged under the method
                ' name.
                Case UitpContacts.Key

                    'UitpEntity
                    If Me.usrAboutContactList Is Nothing Then

                        Me.usrAboutContactList = New usrAboutContactList(HostApplication, HostFramework, PreferencesContactList, PluginMode, ApplicationMode)
                        pnlUsrAboutContactList.Controls.Add(Me.usrAboutContactList)

                        Me.usrAboutContactList.BackColor = Color.White
                        Me.usrAboutContactList.Dock = DockStyle.Fill

                    End If

                Case UitpCompanies.Key

                    'UitpEntity
                    If Me.usrAboutCompanyList Is Nothing Then

                        Me.usrAboutCompanyList = New usrAboutCompanyList(HostApplication, HostFramework, PreferencesCompanyList, PluginMode, ApplicationMode)
                        pnlUsrAboutCompanyList.Controls.Add(Me.usrAboutCompanyList)

                        Me.usrAboutCompanyList.BackColor = Color.White
                        Me.usrAboutCompanyList.Dock = DockStyle.Fill

                    End If

                Case UitpGroups.Key

                    'UitpEntity
                    If Me.usrAboutGroupList Is Nothing Then

                        Me.usrAboutGroupList = New usrAboutGroupList(HostApplication, HostFramework, PreferencesGroupList, PluginMode, ApplicationMode)
                        pnlUsrAboutGroupList.Controls.Add(Me.usrAboutGroupList)

                        Me.usrAboutGroupList.BackColor = Color.White
                        Me.usrAboutGroupList.Dock = DockStyle.Fill
                    End If

                Case UitpCalendar.Key
                    Try
                        'UitpEntity
                        If Me.usrAboutCalendar Is Nothing Then

                            ' Unlike the list tabs, calendar and tasks receive both their own
                            ' preferences and the shared Preferences object, together with
                            ' ProductMode.
                            Me.usrAboutCalendar = New usrAboutCalendar(HostApplication, HostFramework, PreferencesCalendar, Preferences, ProductMode, ApplicationMode, DefaultPreferenceTab)
                            pnlusrAboutCalendar.Controls.Add(Me.usrAboutCalendar)

                            Me.usrAboutCalendar.BackColor = Color.White
                            Me.usrAboutCalendar.Dock = DockStyle.Fill

                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "UitpCalendar")
                    End Try

                Case UitpActivities.Key

                    Try
                        'UitpEntity
                        If Me.usrAboutTask Is Nothing Then

                            Me.usrAboutTask = New usrAboutTasks(HostApplication, HostFramework, PreferencesTask, Preferences, ProductMode, ApplicationMode, DefaultPreferenceTab)
                            pnlUserAboutActivities.Controls.Add(Me.usrAboutTask)

                            Me.usrAboutTask.BackColor = Color.White
                            Me.usrAboutTask.Dock = DockStyle.Fill
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "UitpActivities")
                    End Try


                Case UitpOpps.Key

                    Try
                        'UitpEntity
                        If Me.usrAboutOpportunity Is Nothing Then

                            ' Always passes PluginMode.Impact, whatever the form's mode. Under
                            ' Subscription this tab is hidden anyway.
                            Me.usrAboutOpportunity = New usrAboutOpportunity(HostApplication, HostFramework, PreferencesOpportunityList, GallanexEnumorators.PluginMode.Impact, ApplicationMode, DefaultPreferenceTab)
                            pnlUsrAboutOpps.Controls.Add(Me.usrAboutOpportunity)

                            Me.usrAboutOpportunity.BackColor = Color.White
                            Me.usrAboutOpportunity.Dock = DockStyle.Fill
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "usrAboutOpportunity")
                    End Try


            End Select

            Cursor.Current = oldCursor

        Catch ex As Exception
            LogError.Write(ex, "UiTab1_SelectedTabChanged")
        End Try

    End Sub
    Private Sub uiBtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnApply.Click
        ' Saves without closing. Closing later with OK saves again and rewrites the same XML file.
        SavePreferences()
    End Sub
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click

        ' DialogResult is set before Close, so FormClosing sees Cancel and skips saving.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        ' FormClosing sees OK here and saves everything.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    ''' <summary>
    ''' Gives focus to the first control on the newly selected page that can take it. A page with no
    ''' focusable control leaves focus where it was.
    ''' </summary>
    Private Sub UiTab2_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs)

        Try
            If e.Page.Controls.Count <> 0 Then

                'Give the focus to the control in the viewport 
                Dim ictr As Integer = 0
                For ictr = 0 To e.Page.Controls.Count - 1
                    If e.Page.Controls.Item(ictr).CanFocus Then
                        e.Page.Controls.Item(ictr).Focus()
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception

        End Try


    End Sub
    Public Shared Sub LeftJustifyTabText(ByVal tab As Janus.Windows.UI.Tab.UITab)

        Try
            Exit Sub

            Dim stringWidth As Integer, imageWidth As Integer
            For Each uiTabPage1 As Janus.Windows.UI.Tab.UITabPage In tab.TabPages

                uiTabPage1.Text = System.Text.RegularExpressions.Regex.Unescape(uiTabPage1.Text)
                uiTabPage1.ToolTipText = System.Text.RegularExpressions.Regex.Unescape(uiTabPage1.ToolTipText)

                Using g As Graphics = uiTabPage1.CreateGraphics()
                    uiTabPage1.Image = New Bitmap(tab.ImageSize.Width, tab.ImageSize.Height, g)
                End Using

                Using g As Graphics = Graphics.FromImage(uiTabPage1.Image)


                    'Define where to draw tab text and tab image
                    Dim textFormat As New StringFormat()
                    textFormat.Alignment = StringAlignment.Near
                    textFormat.LineAlignment = StringAlignment.Center
                    textFormat.FormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.NoClip
                    Dim pointStringStart As New Point(imageWidth + stringWidth + 20, 10)
                    Dim sizeImage As Size = uiTabPage1.Image.Size

                    'REDRAW USING NEW LOCATIONS
                    g.DrawImage(uiTabPage1.Image, 0, 0)
                    Dim tabFont As New Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))

                    g.DrawString(uiTabPage1.Text, tabFont, Brushes.Black, pointStringStart)
                End Using

            Next
        Catch
        End Try


    End Sub

    Private Sub lnkSupport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSupport.LinkClicked

        ' Process.Start with a URL passes it to the shell, which opens it in the default browser;
        ' the other link handlers below work the same way.
        System.Diagnostics.Process.Start("http://www.vendor.example/Support.aspx")

    End Sub

    Private Sub linkManual_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkManual.LinkClicked

        System.Diagnostics.Process.Start("http://www.vendor.example/Help.aspx")

    End Sub

    Private Sub linkForum_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkForum.LinkClicked

        System.Diagnostics.Process.Start("http://www.vendor.example/ACTAddonForum/")

    End Sub

    Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadedAssemblies.LinkClicked

        ' The Using block disposes the modal dialog once it closes. The dialog receives the memory
        ' preferences and the shared Preferences.
        Using f As New frmAboutImpactMore(HostApplication, HostFramework, PreferencesMemory, Preferences)
            f.ShowDialog()
        End Using

    End Sub

    Private Sub linkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPurchase.LinkClicked

        Dim regKey As Microsoft.Win32.RegistryKey
        Dim subkey As String = "Software\Gallanex Impact\"

        ' Opens the key read-only. If the key does not exist, regKey is Nothing and the default
        ' URL is kept.
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subkey, False)

        Dim sURL As String = "http://www.vendor.example/item.aspx?sku=DCIMP40&Action=Add"

        If Not (regKey Is Nothing) Then
            ' When the key exists, its URLPurchase value replaces the default. A missing value
            ' yields an empty string.
            sURL = regKey.GetValue("URLPurchase", String.Empty)
        End If


        System.Diagnostics.Process.Start(sURL)

    End Sub

    Private Sub uiBtnCustomDownloadTemplates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim f As New Gallanex.Common.Classes.frmEntityTemplates
            ' The template dialog is shown as modal to the host window. Nothing happens unless it
            ' returns OK.
            If f.ShowDialog(Me.HostApplication) = Windows.Forms.DialogResult.OK Then

                Gallanex.Common.Classes.CustomSubEntity.OpenDefineEntityGallanex(Me.HostApplication, Me.HostFramework, vbNullString, f.TemplateName, f.TemplateLocation, Me.Preferences)

                ' The flag is Shared on usrAboutToolkit, so every instance of that control sees
                ' it, including the one already on this form.
                Gallanex.Common.Views.usrAboutToolkit.lNeedToRefreshCustomViews = True

            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCustomDownloadTemplates_Click")
        End Try

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://vendor.example/")

    End Sub

    Private Sub uiBtnWebinars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnWebinars.Click

        System.Diagnostics.Process.Start("http://www.webinars.example/")

    End Sub

    Private Sub uiBtnAdminPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdminPanel.Click

        ' Modal and disposed after closing. The admin panel is visible only to users who can
        ' modify the database, and it is disabled unless ProductMode is Trial or Licensed.
        Using oPanel As New frmAboutImpactAdmin(HostApplication, HostFramework, PluginMode, oDSSubEntities, Preferences)
            oPanel.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Attached only in the constructor's Trial or Licensed branch. It writes into Preferences at
    ''' once, before any save, so even a later Cancel keeps the change.
    ''' </summary>
    Private Sub UiChkNewViewWizard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If UiChkNewViewWizard.Checked Then
            Preferences.SetValue("HideWizardTab", "TRUE")
        Else
            Preferences.SetValue("HideWizardTab", "FALSE")
        End If

    End Sub

    ''' <summary>
    ''' Wired with Handles, so it also runs when the constructor loads the stored value. Like the
    ''' wizard handler, it writes into Preferences immediately.
    ''' </summary>
    Private Sub UiChkHideProgressBar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkHideProgressBar.CheckedChanged

        If UiChkHideProgressBar.Checked Then
            Preferences.SetValue("HideProgressBar", "TRUE")
        Else
            Preferences.SetValue("HideProgressBar", "FALSE")
        End If

    End Sub

End Class
