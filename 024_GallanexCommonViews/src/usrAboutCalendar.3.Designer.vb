Partial Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents linkPurchase As System.Windows.Forms.LinkLabel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents UiColorButtonDay As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents UiColorButtonWeek As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents UiColorButtonDayNon As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents UiColorButtonMonth As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents UiColorButtonMonthAlt As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents lnkLoadedAssemblies As System.Windows.Forms.LinkLabel
    Friend WithEvents UsrPanelUrlGallanex6 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents uiBtnAdminPanel As System.Windows.Forms.Button
    Friend WithEvents lblRuntimeMode As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesCVP As Classes.Preferences_Calendar, ByVal PreferencesToolkit As Classes.Preferences_Impact, ByVal PluginMode As Utilities.GallanexEnumorators.PluginMode, ByVal ApplicationMode As Utilities.GallanexEnumorators.ApplicationMode, ByVal DefaultTabName As String)
        MyBase.New()

        Me.odsTypesEditForms = New Gallanex.Common.GridEx.Rules()
        Me.odsTypesProjects = New Gallanex.Common.GridEx.Rules()
        Me.oDSSubEntities = New System.Data.DataSet()
        Me.oDSCalendarGoogle = New Gallanex.Common.GridEx.Rules()
        Me.odsAvailUsers = New Gallanex.Common.GridEx.Rules()
        Me.odsResouces = New Gallanex.Common.GridEx.Rules()
        Me.odsTypes = New Gallanex.Common.GridEx.Rules()
        Me.odsPriorities = New Gallanex.Common.GridEx.Rules()
        Me.sDescriptionMembers = String.Empty

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        '//Launch options//
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesCVP = PreferencesCVP
        Me.PreferencesToolkit = PreferencesToolkit
        Me.PluginMode = PluginMode

        If PluginMode = Utilities.GallanexEnumorators.PluginMode.Embeded Then
            Me.UiChkMasterSwitch.Visible = False
            Me.TabRegistration.TabVisible = False
        Else
            Me.UiChkMasterSwitch.Visible = True
            Me.TabRegistration.TabVisible = True
        End If

        Me.cboFirstDay.Items.Clear()
        Me.cboFirstDay.Items.Add(Janus.Windows.Schedule.CalendarDayOfWeek.Sunday)
        Me.cboFirstDay.Items.Add(Janus.Windows.Schedule.CalendarDayOfWeek.Monday)
        Me.cboFirstDay.Items.Add(Janus.Windows.Schedule.CalendarDayOfWeek.Tuesday)
        Me.cboFirstDay.Items.Add(Janus.Windows.Schedule.CalendarDayOfWeek.Wednesday)
        Me.cboFirstDay.Items.Add(Janus.Windows.Schedule.CalendarDayOfWeek.Thursday)
        Me.cboFirstDay.Items.Add(Janus.Windows.Schedule.CalendarDayOfWeek.Friday)
        Me.cboFirstDay.Items.Add(Janus.Windows.Schedule.CalendarDayOfWeek.Saturday)
        Me.cboFirstDay.Items.Add(Janus.Windows.Schedule.CalendarDayOfWeek.LocaleDefault)

        LoadPreferences()

        '//--Registration--//
        Me.RefreshRegistration()

        Try
            '//--Select the tab to display first--//
            If Not DefaultTabName Is Nothing Then
                Dim oTab As Janus.Windows.UI.Tab.UITabPage
                For Each oTab In Me.UiTab1.TabPages
                    If oTab.Name.ToUpper = DefaultTabName.ToUpper Then
                        Me.UiTab1.SelectedTab = oTab
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try


        Select Case ApplicationMode
            Case ApplicationMode.Runtime
                Me.uiBtnAdminPanel.Enabled = False
                Me.lblRuntimeMode.Visible = True
            Case Else
                If Me.HostFramework.Users.GetUser(Me.HostFramework.Contacts.GetMyRecord.ID).Role <> Me.HostFramework.Roles.Role_Administrator Then
                    Me.uiBtnAdminPanel.Enabled = False
                    Me.lblRuntimeMode.Visible = True
                Else
                    Me.uiBtnAdminPanel.Enabled = True
                    Me.lblRuntimeMode.Visible = False

                End If
        End Select

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents cboFirstDay As System.Windows.Forms.ComboBox
    Friend WithEvents cboFirstWeek As System.Windows.Forms.ComboBox
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents chkSaturday As System.Windows.Forms.CheckBox
    Friend WithEvents chkFriday As System.Windows.Forms.CheckBox
    Friend WithEvents chkThursday As System.Windows.Forms.CheckBox
    Friend WithEvents chkWednesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkTuesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkMonday As System.Windows.Forms.CheckBox
    Friend WithEvents chkSunday As System.Windows.Forms.CheckBox
    Friend WithEvents lblMonthColor As System.Windows.Forms.Label
    Friend WithEvents btnMonthFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents chkCompressWeenEnds As System.Windows.Forms.CheckBox
    Friend WithEvents btnMonthColor As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblWeekColor As System.Windows.Forms.Label
    Friend WithEvents btnWeekColor As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnWeekfont As Janus.Windows.EditControls.UIButton
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents lblDayColor As System.Windows.Forms.Label
    Friend WithEvents btnDayColor As Janus.Windows.EditControls.UIButton
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents btnDayFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents fontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents colorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents chkAllowDrop As System.Windows.Forms.CheckBox
    Friend WithEvents chkBolden As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeekNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents UiChkDisplayWarning As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents btnHeading As Janus.Windows.EditControls.UIButton
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents clcEndTime As Janus.Windows.CalendarCombo.CalendarCombo
    Private WithEvents clcStartTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents btnPrintDayFont As Janus.Windows.EditControls.UIButton

#End Region

End Class
