' Dialog for changing activity fields. The user ticks a box for each field to change (date, type,
' priority, regarding, location), and that tick enables the editor for the field. The constructor
' stores the host references and calls PopulateUI, which sets the date to today and fills both
' combos from the framework's activity lists. The OK button is enabled only while at least one box
' is ticked. After the dialog closes with OK, the caller reads the is*Checked properties to learn
' which fields to apply and the Selected* properties for their values.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.UI
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities

Public Class frmActivityChange

    ''' <summary>
    ''' These are set once in the constructor. Only HostFramework is read in this class, by
    ''' PopulateUI to fetch the combo lists.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Returns the combo's current item, implicitly converted, so it is Nothing when nothing is
    ''' selected. It matters only when isTypeChecked is true.
    ''' </summary>
    Friend ReadOnly Property SelectedType() As ActivityType
        Get
            Return cboType.SelectedItem
        End Get
    End Property

    Friend ReadOnly Property SelectedPriority() As ActivityPriority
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
    ''' Each is*Checked property tells the caller whether to apply the matching field. Values of
    ''' unticked fields should be ignored.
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


    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' Must come after the field assignments, because PopulateUI reads HostFramework.
        PopulateUI()

    End Sub


#Region " Private Methods "

    Private Sub PopulateUI()
        ' Any failure is logged rather than rethrown, so the dialog still opens, possibly with
        ' empty combos.
        Try

            ' Uses Now.Date so the picker starts at today with the time part cleared.
            calDate.Value = Now.Date
            cboType.DataSource = HostFramework.Activities.GetActivityTypes(False)
            cboPriority.DataSource = HostFramework.Activities.GetActivityPriorities(True)

        Catch ex As Exception
            LogError.Write(ex, "PopulateUI")
        End Try
    End Sub
#End Region

#Region " Methods "

    Friend Sub SetPanelTitle(ByVal PanelText As String)
        UsrPanelUrlGallanex2.PanelTitle = PanelText

    End Sub
#End Region

#Region " Control Events "

    ''' <summary>
    ''' Handles the OK button despite its name. Setting DialogResult to OK is what tells the caller
    ''' to apply the changes.
    ''' </summary>
    Private Sub uiBtnReschedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult, which for a form shown with ShowDialog reads as Cancel.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every checkbox handler follows this pattern: enable the matching editor to match the tick,
    ''' then recompute the OK button.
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
    ''' The OK button is enabled when any of the five boxes is ticked. For example, ticking only
    ''' Location enables it, and clearing all five disables it. This runs only from the checkbox
    ''' handlers, so the button's state before any change comes from the designer.
    ''' </summary>
    Private Sub SetOKState()
        Try
            If Me.chkDate.CheckState = CheckState.Checked Or
                Me.chkType.CheckState = CheckState.Checked Or
                Me.chkPriority.CheckState = CheckState.Checked Or
                Me.chkRegarding.CheckState = CheckState.Checked Or
                Me.chkLocation.CheckState = CheckState.Checked Then
                Me.uiBtnOK.Enabled = True
            Else
                Me.uiBtnOK.Enabled = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "SetOKState")
        End Try
    End Sub


#End Region


End Class
