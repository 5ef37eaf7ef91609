' A dialog where the user ticks which activity fields to change (date, type, priority, regarding,
' location) and enters new values for them. The constructor stores the host objects, then fills
' the date picker and the type and priority lists from the framework. Each checkbox turns its own
' input on or off and rechecks whether OK may be pressed. After the dialog closes with OK, the
' caller reads the Selected values and the is...Checked flags; nothing in this class applies the
' changes itself.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

Public Class frmActivityChange
    Inherits FormGallanex
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework

#Region "UI"

    Friend ReadOnly Property SelectedType() As ActivityType
        Get
            ' The list is bound in PopulateUI to the framework's activity types, so the selected
            ' item is cast straight back to ActivityType.
            Return CType(cboType.SelectedItem, ActivityType)
        End Get
    End Property

    Friend ReadOnly Property SelectedPriority() As ActivityPriority
        Get
            Return CType(cboPriority.SelectedItem, ActivityPriority)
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
    ''' These flags tell the caller which Selected values to use, so an unticked field's value
    ''' should be ignored even if its input holds text.
    ''' </summary>
    Friend ReadOnly Property isDateChecked() As Boolean
        Get
            If chkDate.CheckState = CheckState.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Friend ReadOnly Property isTypeChecked() As Boolean
        Get
            If chkType.CheckState = CheckState.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Friend ReadOnly Property isPriorityChecked() As Boolean
        Get
            If chkPriority.CheckState = CheckState.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Friend ReadOnly Property isLocationChecked() As Boolean
        Get
            If chkLocation.CheckState = CheckState.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Friend ReadOnly Property isRegardingChecked() As Boolean
        Get
            If chkRegarding.CheckState = CheckState.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
#End Region

#Region "Base Methods"

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' This must come after HostFramework is assigned, because PopulateUI reads the activity
        ' types and priorities through it.
        PopulateUI()
    End Sub

#End Region

#Region "Page Methods"

    'populates the UI
    Private Sub PopulateUI()
        ' If loading fails, the error is logged and the dialog still opens, possibly with empty
        ' lists.
        Try

            calDate.Value = Now.Date            'default the day to today
            cboType.DataSource = Me.HostFramework.Activities.GetActivityTypes(False)
            cboPriority.DataSource = Me.HostFramework.Activities.GetActivityPriorities(True)

        Catch ex As Exception
            LogError.Write(ex, "PopulateUI")
        End Try
    End Sub

    ''' <summary>
    ''' The caller can call this before showing the dialog to give the shared form a heading for its
    ''' own use.
    ''' </summary>
    Friend Sub SetPanelTitle(ByVal PanelText As String)
        pnlMain.Text = PanelText
    End Sub

#End Region

#Region "Events"

    Private Sub uiBtnReschedule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' Setting OK lets the caller tell a confirmed change from Cancel, which only closes the
        ' form.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    Private Sub chkDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        ' Each handler follows the same pattern: enable the matching input only while its box is
        ' ticked, then re-evaluate the OK button.
        calDate.Enabled = chkDate.Checked
        SetOKState()
    End Sub

    Private Sub chkType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkType.CheckedChanged
        cboType.Enabled = chkType.Checked
        SetOKState()
    End Sub

    Private Sub chkPriority_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPriority.CheckedChanged
        cboPriority.Enabled = chkPriority.Checked
        SetOKState()
    End Sub

    Private Sub chkRegarding_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRegarding.CheckedChanged
        txtRegarding.Enabled = chkRegarding.Checked
        SetOKState()
    End Sub

    Private Sub chkLocation_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLocation.CheckedChanged
        txtLocation.Enabled = chkLocation.Checked
        SetOKState()
    End Sub

    ''' <summary>
    ''' OK is enabled when at least one of the five boxes is ticked. For example, unticking Location
    ''' while it is the only ticked box disables OK, so the caller is never handed an empty change.
    ''' </summary>
    Private Sub SetOKState()
        Try
            'sets the state of the OK button
            If chkDate.CheckState = CheckState.Checked Or chkType.CheckState = CheckState.Checked Or chkPriority.CheckState = CheckState.Checked Or chkRegarding.CheckState = CheckState.Checked Or chkLocation.CheckState = CheckState.Checked Then
                uiBtnOK.Enabled = True
            Else
                uiBtnOK.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetOKState")
        End Try
    End Sub

#End Region

End Class
