' Shows a dialog that keeps the host application, host framework, registration, view table,
' assembly data, modes and preferences handed to its constructor, and opens two modal sub-dialogs
' that share the same host and preferences objects. Closing runs SavePreferences unless
' DialogResult is Cancel. Cancel and OK set DialogResult before calling Close so that the Closing
' handler sees the result, and Apply saves and then loads while the form stays open.
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls

Public Class frmAboutAutomation
    Inherits FormGallanex

#Region "Internal Variables"
    Private ProductMode As ProductMode
    Private PluginMode As PluginMode
    Private ApplicationMode As ApplicationMode
    ''' <summary>
    ''' The two host objects and Preferences are the fields passed on to the sub-dialogs. The other
    ''' fields are only stored by the constructor.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

    Private DefaultPreference As String = String.Empty
    Private SelectedTabIndex As TabPageIndex = TabPageIndex.Information
    Private odsTypesEditForms As New GridEx.Rules
    Private odsTypesProjects As New GridEx.Rules

    Private AvailViewsDataTable As ModuleOptions.AvailViewsDataTable
    Private AssemblyInfoEx As Object

    Private Preferences As Preferences_Impact
    Private Registration As Registration

#End Region

#Region "Public CTor"
    Sub New(ByVal HostApplication As Act.UI.ActApplication, _
    ByVal HostFramework As Act.Framework.ActFramework, _
    ByVal Registration As WebService.Registration, _
    ByVal AvailViewsDataTable As ModuleOptions.AvailViewsDataTable, _
    ByVal AssemblyInfoEx As Object, _
    ByVal ProductMode As ProductMode, _
    ByVal ApplicationMode As ApplicationMode, _
    ByVal PluginMode As PluginMode, _
    ByVal DefaultPreference As String, _
    ByVal Preferences As Preferences_Impact)
        ' InitializeComponent runs before any field is assigned, so designer code must not read
        ' these fields.
        MyBase.New()
        InitializeComponent()


        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Registration = Registration
        Me.AvailViewsDataTable = AvailViewsDataTable
        Me.AssemblyInfoEx = AssemblyInfoEx

        Me.ProductMode = ProductMode
        Me.ApplicationMode = ApplicationMode
        Me.PluginMode = PluginMode
        Me.DefaultPreference = DefaultPreference
        Me.Preferences = Preferences
    End Sub
    ''' <summary>
    ''' Uses the older Closing event and never sets e.Cancel, so closing is never blocked. A
    ''' DialogResult of None or OK leads to a save.
    ''' </summary>
    Friend Sub FormClosing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        If Not Me.DialogResult = Windows.Forms.DialogResult.Cancel Then SavePreferences()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("https://www.crm-addon.example/")
    End Sub

    ''' <summary>
    ''' Unlike OK, this save does not depend on DialogResult, and the form stays open afterwards.
    ''' </summary>
    Private Sub uiBtnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnApply.Click
        SavePreferences()
        LoadPreferences()
    End Sub
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' DialogResult must be set before Close so that FormClosing skips the save.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub SavePreferences()

    End Sub
    Private Sub LoadPreferences()

    End Sub
#End Region

    Private Sub UiBtnAutoEmail_Click(sender As Object, e As EventArgs) Handles btnEmailAssist.Click
        ' The wait cursor covers building the dialog. The templates handler below sets no cursor.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Dim frmAdditionalUserInfo As New frmEmailAssistLight(HostApplication, HostFramework, Preferences)
        frmAdditionalUserInfo.ShowDialog()
        ' Forms shown with ShowDialog are not disposed when they close, so each handler disposes
        ' its dialog itself.
        frmAdditionalUserInfo.Dispose()
    End Sub


    Private Sub btnEmailAuto_Click(sender As Object, e As EventArgs) Handles btnEmailAuto.Click
        Dim frmAdditionalUserInfo As New frmEmailTemplates(HostApplication, HostFramework, Preferences)
        frmAdditionalUserInfo.ShowDialog()
        frmAdditionalUserInfo.Dispose()
    End Sub


    Private Sub DropDownButton1_Click(sender As Object, e As EventArgs) Handles DropDownButton1.Click
    End Sub

    Private Sub DropDownButton2_Click(sender As Object, e As EventArgs) Handles DropDownButton2.Click
    End Sub

    Private Sub DropDownButton3_Click(sender As Object, e As EventArgs) Handles DropDownButton3.Click
    End Sub

    Private Sub DropDownButton4_Click(sender As Object, e As EventArgs) Handles DropDownButton4.Click
    End Sub
End Class
