' Borderless form that builds a navigation bar from the host objects passed to its constructor and
' docks it into the navigation panel. It hides itself whenever the host application's current view
' changes. Its buttons close the host application or open a diagnostics dialog.
Imports DevExpress.XtraBars
Imports Act.Framework
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Gallanex.UI.Impact
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Public Class frmAboutMobile
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    Private ImpactforACT As ImpactforACT
    ''' <summary>
    ''' Dynamic is the mode kept when the parameterless constructor is used.
    ''' </summary>
    Private PluginMode As PluginMode = Utilities.GallanexEnumorators.PluginMode.Dynamic
    Private usrLookupManager As usrNavLookupRadius
    Private usrManagerNavigation As usrNavButtons

    Private WithEvents NavBarGallanex As usrNavGallanex
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Stores the host objects first, because the navigation bar is built from these stored fields.
    ''' </summary>
    Sub New(ByVal HostApplication As ActApplication,
            ByVal HostFramework As ActFramework,
            ByVal pluginMode As PluginMode,
            ByVal Preferences As Preferences_Impact,
            ByVal gImpactforACT As ImpactforACT)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.Preferences = Preferences
            Me.ImpactforACT = gImpactforACT
            Me.PluginMode = pluginMode

            NavBarGallanex = New usrNavGallanex(Me.HostApplication,
                                                        Me.HostFramework,
                                                        Me.PluginMode,
                                                        Me.Preferences,
                                                        gImpactforACT)
            NavBarGallanex.Dock = DockStyle.Fill
            Me.pnlNavBar.Controls.Add(Me.NavBarGallanex)

            ' With no caption and no control box, the form is closed only through code or its own
            ' buttons.
            Me.Text = String.Empty
            Me.ControlBox = False

            ' Hides rather than closes, so the form and its bar stay alive across view changes.
            AddHandler HostApplication.CurrentViewChanged, AddressOf Me.CloseAbout

        Catch ex As Exception
            ' Setup errors are logged and swallowed, so the form may show a partly built bar.
            LogError.Write(ex, "usrNavLookupRadius:New")
        End Try
    End Sub
    Private Sub CloseAbout()
        Me.Hide()
    End Sub
    Private Sub MobileCancel_click()
        Me.Close()

    End Sub
    Private Sub MobileSave_click()
        Me.Close()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Closes the whole host application, not only this form.
        Me.HostApplication.Close()

    End Sub

    Private Sub btnDiag_Click(sender As Object, e As EventArgs) Handles btnDiag.Click
        Dim frmDiag As New frmDiagLevel
        frmDiag.ShowDialog()
        ' A modally shown form is not disposed when closed, so it is disposed here.
        frmDiag.Dispose()
    End Sub

End Class
