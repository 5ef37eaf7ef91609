' Dialog that lets the user choose which activity fields to change (date, type, priority,
' regarding, location), each one enabled by its own checkbox. The constructor stores the host
' objects and fills the type and priority lists from the framework. Each checkbox handler enables
' its editor and recalculates whether OK may be pressed. After the dialog returns OK, the caller
' reads the is*Checked flags to decide which Selected* values to apply.
Imports Act.Shared
Imports Act.Framework
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

Public Class frmActivityChange
    Inherits FormGallanex

    'App Objects
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

#Region " PROPERTIES "
    ''' <summary>
    ''' The item comes from the list bound in PopulateUI and is returned as an ActivityType; it is
    ''' Nothing when no item is selected.
    ''' </summary>
    Friend ReadOnly Property SelectedType() As Act.Framework.Activities.ActivityType
        Get
            Return cboType.SelectedItem
        End Get
    End Property
    Friend ReadOnly Property SelectedPriority() As Act.Framework.Activities.ActivityPriority
        Get
            Return cboPriority.SelectedItem
        End Get
    End Property
    Friend ReadOnly Property SelectedRegarding() As String
        Get
            Return txtRegarding.Text
        End Get
    End Property
    Friend ReadOnly Property SelectedLocation() As String
        Get
            Return txtLocation.Text
        End Get
    End Property
    ''' <summary>
    ''' Only CheckState.Checked counts, so an Indeterminate checkbox reads as unchecked here and in
    ''' SetOKState.
    ''' </summary>
    Friend ReadOnly Property isDateChecked() As Boolean
        Get
            If chkDate.CheckState = CheckState.Checked Then Return True Else Return False
        End Get
    End Property
    Friend ReadOnly Property isTypeChecked() As Boolean
        Get
            If chkType.CheckState = CheckState.Checked Then Return True Else Return False
        End Get
    End Property
    Friend ReadOnly Property isPriorityChecked() As Boolean
        Get
            If chkPriority.CheckState = CheckState.Checked Then Return True Else Return False
        End Get
    End Property
    Friend ReadOnly Property isLocationChecked() As Boolean
        Get
            If chkLocation.CheckState = CheckState.Checked Then Return True Else Return False
        End Get
    End Property
    Friend ReadOnly Property isRegardingChecked() As Boolean
        Get
            If chkRegarding.CheckState = CheckState.Checked Then Return True Else Return False
        End Get
    End Property

#End Region

#Region " CONSTRUCTION "
    ''' <summary>
    ''' HostFramework must be assigned before PopulateUI runs, because PopulateUI reads the activity
    ''' lists through it.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        PopulateUI()

    End Sub
#End Region
    Private Sub PopulateUI()

        Try
            ' Now.Date drops the time, so the picker starts at today's midnight.
            calDate.Value = Now.Date()
            ' Any failure while binding is logged, and the dialog still opens, possibly with empty
            ' lists.
            cboType.DataSource = HostFramework.Activities.GetActivityTypes(False)
            cboPriority.DataSource = HostFramework.Activities.GetActivityPriorities(True)

        Catch ex As Exception
            LogError.Write(ex, "PopulateUI")
        End Try

    End Sub
    ''' <summary>
    ''' Lets the caller set the panel caption, so one dialog can serve different activity actions.
    ''' </summary>
    Friend Sub SetPanelTitle(ByVal PanelText As String)
        pnlMain.Text = PanelText
    End Sub

#Region " CONTROL EVENTS "
    Private Sub uiBtnReschedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' Setting DialogResult before Close makes ShowDialog return OK to the caller.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' DialogResult is left unset, so WinForms reports Cancel when a modal form is closed this
        ' way.
        Close()
    End Sub
#End Region
    ''' <summary>
    ''' Each checkbox handler follows the same pattern: the checkbox enables or disables its own
    ''' editor, then the OK state is recalculated.
    ''' </summary>
    Private Sub chkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        calDate.Enabled = chkDate.Checked
        SetOKState()
    End Sub

    Private Sub chkType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkType.CheckedChanged
        cboType.Enabled = chkType.Checked
        SetOKState()
    End Sub

    Private Sub chkPriority_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPriority.CheckedChanged
        cboPriority.Enabled = chkPriority.Checked
        SetOKState()
    End Sub

    Private Sub chkRegarding_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRegarding.CheckedChanged
        txtRegarding.Enabled = chkRegarding.Checked
        SetOKState()
    End Sub

    Private Sub chkLocation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLocation.CheckedChanged
        txtLocation.Enabled = chkLocation.Checked
        SetOKState()
    End Sub

    ''' <summary>
    ''' OK is enabled when at least one field checkbox is checked. For example, with only Location
    ''' checked OK is enabled; unchecking Location leaves none checked and disables it.
    ''' </summary>
    Private Sub SetOKState()
        Try
            If chkDate.CheckState = CheckState.Checked Or
                chkType.CheckState = CheckState.Checked Or
                chkPriority.CheckState = CheckState.Checked Or
                chkRegarding.CheckState = CheckState.Checked Or
                chkLocation.CheckState = CheckState.Checked Then
                uiBtnOK.Enabled = True
            Else
                uiBtnOK.Enabled = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "SetOKState")
        End Try
    End Sub
End Class
