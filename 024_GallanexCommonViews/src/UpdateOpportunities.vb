' A dialog lets the user pick which opportunity fields to change and enter new values for them.
' Each checkbox enables its matching input through UpdateUI, and OK stays enabled only while at
' least one box is checked. On load it fills the status, process and record manager combos from
' the host framework given to the constructor, and picking a process refills the stage combo.
' After ShowDialog returns OK, callers read the Update* flags to learn which fields to apply and
' the Get* methods for the values.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Opportunities

Public Class UpdateOpportunities

#Region "Propertoes"

    ''' <summary>
    ''' Each Update* property reads and writes its checkbox directly, so changing one raises
    ''' CheckedChanged and refreshes the enabled controls through UpdateUI.
    ''' </summary>
    Public Property UpdateStatus As Boolean
        Get
            Return chkStatus.Checked
        End Get
        Set(value As Boolean)
            chkStatus.Checked = value
        End Set
    End Property

    Public Property UpdateProbability As Boolean
        Get
            Return chkProbability.Checked
        End Get
        Set(value As Boolean)
            chkProbability.Checked = value
        End Set
    End Property

    Public Property UpdateOpenDate As Boolean
        Get
            Return chkOpenDate.Checked
        End Get
        Set(value As Boolean)
            chkOpenDate.Checked = value
        End Set
    End Property

    Public Property UpdateEstCloseDate As Boolean
        Get
            Return chkEstCloseDate.Checked
        End Get
        Set(value As Boolean)
            chkEstCloseDate.Checked = value
        End Set
    End Property

    Public Property UpdateActualDate As Boolean
        Get
            Return chkActualDate.Checked
        End Get
        Set(value As Boolean)
            chkActualDate.Checked = value
        End Set
    End Property

    Public Property UpdateProcessStage As Boolean
        Get
            Return chkProcessStage.Checked
        End Get
        Set(value As Boolean)
            chkProcessStage.Checked = value
        End Set
    End Property

    Public Property UpdateRecordManager As Boolean
        Get
            Return chkRecordManager.Checked
        End Get
        Set(value As Boolean)
            chkRecordManager.Checked = value
        End Set
    End Property

#End Region

#Region "Methods"

    'Get Methods
    Public Function GetOppStatus() As OpportunityStatus
        Try
            ' SelectedItem is an Object and is converted late-bound to OpportunityStatus; the
            ' combo only holds the four values added in the Load handler.
            Return cboOppStatus.SelectedItem
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetOppProbability() As Integer
        Try
            ' If the control holds a fractional value, Convert.ToInt32 rounds to the nearest whole
            ' number and sends halves to the even neighbour, so 2.5 becomes 2.
            Return Convert.ToInt32(numProbability.Value)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetOppOpenDate() As Date
        Try
            ' This returns the picker's value whether or not chkOpenDate is checked, so callers
            ' must check UpdateOpenDate first. The same applies to the other Get* methods.
            Return dtOpenDate.Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetOppEstCloseDate() As Date
        Try
            Return dtEstCloseDate.Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetOppActualCloseDate() As Date
        Try
            Return dtActualCloseDate.Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetOppStage() As Stage
        Try
            ' The stage items come from the selected process, loaded in
            ' cboProcess_SelectedIndexChanged. This returns Nothing if no stage is selected.
            Return cboStage.SelectedItem
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetOppRecordManager() As Users.User
        Try
            Return cborecordmanager.SelectedItem
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Together with SetbtnText, this lets one dialog show different prompt and button wording for
    ''' each caller.
    ''' </summary>
    Public Sub SetLblText(ByVal sLblText As String)
        lblText.Text = sLblText
    End Sub

    Public Sub SetbtnText(ByVal sBtnText As String)
        uiBtnOK.Text = sBtnText
    End Sub

#End Region

#Region "Events"

    Private Sub uiBtnReschedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' Setting DialogResult lets the ShowDialog caller tell OK apart from Cancel, which only
        ' closes and so leaves the result as Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist. The host objects stored here are
    ''' read later by the Load handler.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, ByVal HostApplication As ActApplication)

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.HostApplication = HostApplication

    End Sub

    'Global Host Fields
    Private HostFramework As ActFramework
    Private HostApplication As ActApplication

    Private Sub frmCloseOpportunities_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'add values to opp status combo on load
        cboOppStatus.Items.Clear()
        ' The enum values 0 to 3 are added as the items themselves, and index 1 is preselected.
        cboOppStatus.Items.Add(CType(0, OpportunityStatus))
        cboOppStatus.Items.Add(CType(1, OpportunityStatus))
        cboOppStatus.Items.Add(CType(2, OpportunityStatus))
        cboOppStatus.Items.Add(CType(3, OpportunityStatus))
        cboOppStatus.SelectedIndex = 1

        'add processes to combo on load
        cboProcess.Items.Clear()
        ' Setting SelectedIndex to 0 raises SelectedIndexChanged, which fills the stage combo. If
        ' there are no processes, setting index 0 throws.
        cboProcess.Items.AddRange(HostFramework.StageManager.Processes)
        cboProcess.DisplayMember = "Name"
        cboProcess.SelectedIndex = 0

        'add users to combo on load
        cborecordmanager.Items.AddRange(HostFramework.Users.Users)
        cborecordmanager.DisplayMember = "FullName"
        cborecordmanager.SelectedIndex = 0

        'update UI
        UpdateUI()
    End Sub

    ''' <summary>
    ''' One handler serves all seven checkboxes, so any toggle recomputes the whole enabled state.
    ''' </summary>
    Private Sub chkStatus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProcessStage.CheckedChanged, chkProbability.CheckedChanged, chkStatus.CheckedChanged, chkOpenDate.CheckedChanged, chkEstCloseDate.CheckedChanged, chkActualDate.CheckedChanged, chkRecordManager.CheckedChanged
        UpdateUI()
    End Sub

    Private Sub UpdateUI()
        Try
            ' The process and stage combos both follow chkProcessStage, because a stage only has
            ' meaning within its process.
            cboOppStatus.Enabled = chkStatus.Checked
            numProbability.Enabled = chkProbability.Checked
            dtOpenDate.Enabled = chkOpenDate.Checked
            dtEstCloseDate.Enabled = chkEstCloseDate.Checked
            dtActualCloseDate.Enabled = chkActualDate.Checked
            cboProcess.Enabled = chkProcessStage.Checked
            cboStage.Enabled = chkProcessStage.Checked
            cborecordmanager.Enabled = chkRecordManager.Checked

            ' OK is enabled if any box is checked. For example, with only chkRecordManager checked
            ' the button is enabled, and with none checked it is disabled.
            If chkStatus.Checked = True Or chkProbability.Checked = True Or chkOpenDate.Checked = True Or chkEstCloseDate.Checked = True Or chkActualDate.Checked = True Or chkActualDate.Checked = True Or chkProcessStage.Checked = True Or chkRecordManager.Checked = True Then
                uiBtnOK.Enabled = True
            Else
                uiBtnOK.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProcess.SelectedIndexChanged
        Try
            'add stages to combo list after process changes
            cboStage.Items.Clear()
            ' The selected process object is itself enumerated as its collection of stages, and
            ' each element is added unchanged.
            For Each s As Object In cboProcess.SelectedItem
                cboStage.Items.Add(s)
            Next
            'select first stage
            If cboStage.SelectedIndex = -1 AndAlso cboStage.Items.Count > 0 Then
                cboStage.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
