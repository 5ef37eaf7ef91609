Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports gExtension.gExtension
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework
Imports Act.Framework.Database
''' <summary>
''' Dialog that mirrors the open or closed state of the eight side panels in the opportunity list's
''' UiPanelManager1, and writes changes back as soon as a box is ticked.
''' </summary>
Public Class frmPanelManager
    Inherits System.Windows.Forms.Form

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private UsrViewOpportunityList As UsrViewOpportunityList
    Private PreferencesOLP As Preferences_OpportunityList

#Region " Constructor. "

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal UsrViewOpportunityList As UsrViewOpportunityList, _
                   ByVal PreferencesOLP As Preferences_OpportunityList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Initialize the data elements of this View.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' Must not be Nothing; both Load and every checkbox change read its UiPanelManager1.
        Me.UsrViewOpportunityList = UsrViewOpportunityList
        Me.PreferencesOLP = PreferencesOLP

    End Sub

#End Region

#Region " Form Load and Closing. "

    ''' <summary>
    ''' Main load event for the panel manager.
    ''' </summary>
    ''' <param name="sender">The object being processed.</param>
    ''' <param name="e">Additional arguments from the load.</param>
    ''' <remarks></remarks>
    Private Sub frmPanelManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If UpdateCheckBoxesUI throws, the AddHandler lines are skipped, so the dialog still
        ' opens but ticking a box changes no panel.
        Try


            'Update the Check boxes to reflect to current state of each panel.
            UpdateCheckBoxesUI()

            'INIT Events AFTER Checkboxes are updated, otherwise the events trigger and their state goes back to the last checkstate.
            AddHandler chkuiPanelDates.CheckedChanged, AddressOf chkuiPanelCheckedChanged
            AddHandler chkuiPanelStatus.CheckedChanged, AddressOf chkuiPanelCheckedChanged
            AddHandler chkuiPanelProductList.CheckedChanged, AddressOf chkuiPanelCheckedChanged
            AddHandler chkuiPanelProcess.CheckedChanged, AddressOf chkuiPanelCheckedChanged
            AddHandler chkuiPanelProbability.CheckedChanged, AddressOf chkuiPanelCheckedChanged
            AddHandler chkuiPanelTotal.CheckedChanged, AddressOf chkuiPanelCheckedChanged
            AddHandler chkuiPanelUsers.CheckedChanged, AddressOf chkuiPanelCheckedChanged
            AddHandler chkuiPanelColorRules.CheckedChanged, AddressOf chkuiPanelCheckedChanged


        Catch ex As Exception
            LogError.Write(ex, "frmPanelManager_Load")
        End Try


    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Update the checkbox value so that it reflects the current state of the Panel.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateCheckBoxesUI()
        Dim UiPanelMan as Janus.Windows.UI.Dock.UIPanelManager = Me.UsrViewOpportunityList.UiPanelManager1

        ' The handler rewrites all eight panels at once, so firing it here would close every panel
        ' whose box has not been set yet.
        chkuiPanelDates.Checked = Not UiPanelMan.FindPanel("uiPanelDates").Closed
        chkuiPanelStatus.Checked = Not UiPanelMan.FindPanel("uiPanelStatus").Closed
        chkuiPanelProductList.Checked = Not UiPanelMan.FindPanel("uiPanelProductList").Closed
        chkuiPanelProcess.Checked = Not UiPanelMan.FindPanel("uiPanelProcess").Closed
        chkuiPanelProbability.Checked = Not UiPanelMan.FindPanel("uiPanelProbability").Closed
        chkuiPanelTotal.Checked = Not UiPanelMan.FindPanel("uiPanelTotal").Closed
        chkuiPanelUsers.Checked = Not UiPanelMan.FindPanel("uiPanelUsers").Closed
        chkuiPanelColorRules.Checked = Not UiPanelMan.FindPanel("uiPanelColorRules").Closed

        UiPanelMan = Nothing
    End Sub

    ''' <summary>
    ''' Handle the state change of a CheckBox.  Open or hide the apporpriate panel.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkuiPanelCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim UiPanelMan As Janus.Windows.UI.Dock.UIPanelManager = Me.UsrViewOpportunityList.UiPanelManager1

            ' Every change rewrites all eight panels from all eight boxes, which is why sender is
            ' not used. The name strings must match the panel keys in UiPanelManager1.
            UiPanelMan.FindPanel("uiPanelDates").Closed = Not chkuiPanelDates.Checked
            UiPanelMan.FindPanel("uiPanelStatus").Closed = Not chkuiPanelStatus.Checked
            UiPanelMan.FindPanel("uiPanelProductList").Closed = Not chkuiPanelProductList.Checked
            UiPanelMan.FindPanel("uiPanelProcess").Closed = Not chkuiPanelProcess.Checked
            UiPanelMan.FindPanel("uiPanelProbability").Closed = Not chkuiPanelProbability.Checked
            UiPanelMan.FindPanel("uiPanelTotal").Closed = Not chkuiPanelTotal.Checked
            UiPanelMan.FindPanel("uiPanelUsers").Closed = Not chkuiPanelUsers.Checked
            UiPanelMan.FindPanel("uiPanelColorRules").Closed = Not chkuiPanelColorRules.Checked

            UiPanelMan = Nothing
        Catch ex As Exception
            LogError.Write(ex, "frmPanelManager_Load")
        End Try

    End Sub

#End Region


End Class
