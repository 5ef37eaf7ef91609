' Presents a dialog where the user ticks which opportunity fields to change and picks a new value
' for each, such as status, probability, dates, process stage and record manager. Each Update
' property exposes one checkbox, and each GetOpp function returns the raw value of the matching
' input control. On load, the combo boxes are filled from the host framework's stage processes and
' users. Every checkbox change re-runs UpdateUI, which enables only the ticked inputs. The caller
' should read the flags and values after the dialog returns OK.
Imports Act.Framework
Imports Act.Framework.Opportunities

Public Class UpdateOpportunities

    ''' <summary>
    ''' Each of these flags reads or sets a checkbox directly, so setting one before showing the
    ''' form pre-ticks it, and the Load handler's UpdateUI call then enables the matching input.
    ''' </summary>
    Public Property UpdateStatus() As Boolean
        Get
            Return chkStatus.Checked
        End Get
        Set(ByVal value As Boolean)
            chkStatus.Checked = value
        End Set
    End Property

    Public Property UpdateProbability() As Boolean
        Get
            Return chkProbability.Checked
        End Get
        Set(ByVal value As Boolean)
            chkProbability.Checked = value
        End Set
    End Property

    Public Property UpdateOpenDate() As Boolean
        Get
            Return chkOpenDate.Checked
        End Get
        Set(ByVal value As Boolean)
            chkOpenDate.Checked = value
        End Set
    End Property

    Public Property UpdateEstCloseDate() As Boolean
        Get
            Return chkEstCloseDate.Checked
        End Get
        Set(ByVal value As Boolean)
            chkEstCloseDate.Checked = value
        End Set
    End Property

    Public Property UpdateActualDate() As Boolean
        Get
            Return chkActualDate.Checked
        End Get
        Set(ByVal value As Boolean)
            chkActualDate.Checked = value
        End Set
    End Property

    Public Property UpdateProcessStage() As Boolean
        Get
            Return chkProcessStage.Checked
        End Get
        Set(ByVal value As Boolean)
            chkProcessStage.Checked = value
        End Set
    End Property

    Public Property UpdateRecordManager() As Boolean
        Get
            Return chkRecordManager.Checked
        End Get
        Set(ByVal value As Boolean)
            chkRecordManager.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' The getters return the control's value whether or not its checkbox is ticked, so callers
    ''' must check the matching Update flag before applying a value.
    ''' </summary>
    Public Function GetOppStatus() As OpportunityStatus
        Try
            Return cboOppStatus.SelectedItem
        Catch ex As Exception
            Throw ex

        End Try
    End Function

    Public Function GetOppProbability() As Integer
        Try
            ' The control's value is converted to Integer on return.
            Return numProbability.Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetOppOpenDate() As DateTime
        Try
            Return dtOpenDate.Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetOppEstCloseDate() As DateTime
        Try
            Return dtEstCloseDate.Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetOppActualCloseDate() As DateTime
        Try
            Return dtActualCloseDate.Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The selected stage comes from the stage list that cboProcess_SelectedIndexChanged built for
    ''' the currently selected process.
    ''' </summary>
    Public Function GetOppStage() As Stage
        Try
            Return cboStage.SelectedItem
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Public Function GetOppRecordManager() As Act.Framework.Users.User
        Try
            Return cborecordmanager.SelectedItem
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SetLblText(ByVal sLblText As String)
        lblText.Text = sLblText
    End Sub

    Public Sub SetbtnText(ByVal sBtnText As String)
        uiBtnOK.Text = sBtnText
    End Sub

    ''' <summary>
    ''' Only this button sets DialogResult to OK, which is how the caller tells a confirmed update
    ''' from a cancel.
    ''' </summary>
    Private Sub uiBtnReschedule_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Closing without setting DialogResult means the caller never sees OK here.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnCancel.Click
        Close()
    End Sub


    Private HostFramework As ActFramework
    Private HostApplication As Act.UI.ActApplication

#Region " New "
    ''' <summary>
    ''' The framework reference is stored for the Load handler, which needs it to read processes and
    ''' users, so it must be non-null before the form is shown.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, ByVal HostApplication As Act.UI.ActApplication)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.HostApplication = HostApplication
    End Sub
#End Region

    Private Sub frmCloseOpportunities_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        With cboOppStatus
            .Items.Clear()
            .Items.Add(OpportunityStatus.Open)
            .Items.Add(OpportunityStatus.ClosedWon)
            .Items.Add(OpportunityStatus.ClosedLost)
            .Items.Add(OpportunityStatus.Inactive)
            ' Index 1 preselects ClosedWon, the second item added above.
            .SelectedIndex = 1
        End With

        With cboProcess
            .Items.Clear()
            .Items.AddRange(HostFramework.StageManager.Processes)
            .DisplayMember = "Name"
            ' Setting the index raises SelectedIndexChanged, which fills cboStage for the first
            ' process. Assigning index 0 to an empty list throws, so there must be at least one
            ' process, and likewise at least one user below.
            .SelectedIndex = 0
        End With
        With cborecordmanager
            .Items.AddRange(HostFramework.Users.Users)
            .DisplayMember = "FullName"
            .SelectedIndex = 0
        End With
        ' This runs last so the enabled state matches any flags the caller set before the form was
        ' shown.
        UpdateUI()


    End Sub

    ''' <summary>
    ''' One handler serves all seven checkboxes, since each change only needs the enabled states
    ''' recomputed.
    ''' </summary>
    Private Sub chkStatus_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkStatus.CheckedChanged, chkProbability.CheckedChanged, chkOpenDate.CheckedChanged, chkEstCloseDate.CheckedChanged, chkActualDate.CheckedChanged, chkProcessStage.CheckedChanged, chkRecordManager.CheckedChanged
        UpdateUI()
    End Sub

    Private Sub UpdateUI()
        Try

            cboOppStatus.Enabled = chkStatus.Checked
            numProbability.Enabled = chkProbability.Checked
            dtOpenDate.Enabled = chkOpenDate.Checked
            dtEstCloseDate.Enabled = chkEstCloseDate.Checked
            dtActualCloseDate.Enabled = chkActualDate.Checked
            cboProcess.Enabled = chkProcessStage.Checked
            cboStage.Enabled = chkProcessStage.Checked
            cborecordmanager.Enabled = chkRecordManager.Checked

            ' OK stays disabled until at least one field is ticked, so confirming always requests
            ' some change.
            If chkStatus.Checked Or chkProbability.Checked Or chkOpenDate.Checked Or chkEstCloseDate.Checked Or chkActualDate.Checked Or chkActualDate.Checked Or chkProcessStage.Checked Or chkRecordManager.Checked Then
                uiBtnOK.Enabled = True
            Else
                uiBtnOK.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboProcess_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboProcess.SelectedIndexChanged
        Try
            ' Clearing resets SelectedIndex to -1, so the check below selects the first
            ' stage whenever the process has one.
            cboStage.Items.Clear()
            ' The selected process is enumerated directly, and each item it yields is added as a
            ' stage entry.
            For Each s As Object In cboProcess.SelectedItem
                cboStage.Items.Add(s)
            Next
            If cboStage.SelectedIndex = -1 AndAlso cboStage.Items.Count > 0 Then
                cboStage.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
