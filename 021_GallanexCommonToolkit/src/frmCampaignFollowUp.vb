' A dialog that edits follow-up activity settings held in a DataRow supplied by the caller. The
' constructor stores the host objects and the row, then runs LoadValuesAutomation. The two
' checkboxes enable or disable their panels. OK copies the control values into the row inside one
' edit, and the dialog closes with DialogResult.OK only when that copy succeeds.
Option Explicit On
Option Strict On
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.DataAccess
Imports Gallanex.Common.Data.DBA
Public Class frmCampaignFollowUp

    Private HostFramework As ActFramework

    Private HostApplication As ActApplication

    ''' <summary>
    ''' DataRow is a reference type, so the writes in SaveChanges change the caller's row directly
    ''' rather than a copy.
    ''' </summary>
    Private _DataRow As DataRow
    Private Property Datarow() As DataRow
        Get
            Return Me._DataRow
        End Get
        Set(ByVal value As DataRow)
            Me._DataRow = value
        End Set
    End Property

    Public Sub New(HostApplication As ActApplication, HostFramework As ActFramework, dataRow As DataRow)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' All three fields are set before LoadValuesAutomation runs.
        Me.Datarow = dataRow

        LoadValuesAutomation()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateActivity.CheckedChanged
        ' This only disables the panel. SaveChanges still writes every Activity column from these
        ' controls whether or not the box is checked.
        pnlActivity.Enabled = chkCreateActivity.Checked
    End Sub

    Private Sub chkExtend_CheckedChanged(sender As Object, e As EventArgs) Handles chkExtend.CheckedChanged
        pnlExtend.Enabled = chkExtend.Checked
    End Sub

    Private Sub uiBtnOK_Click(sender As Object, e As EventArgs) Handles uiBtnOK.Click
        ' On a failed save the dialog stays open after showing the error message.
        If (SaveChanges) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Any exception in a column write returns False. Columns written before the failing one are
    ''' restored to their previous values in the row.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            Me.Datarow.BeginEdit()

            ' With the box unchecked this stores "", while the Activity columns below are still
            ' overwritten.
            Me.Datarow("IncomingEmail_Action") = IIf(Me.chkCreateActivity.Checked, "ACTIVITY", "")

            Me.Datarow("Activity_ScheduledFor") = Me.cboScheduledFor.SelectedValue
            Me.Datarow("Activity_Type") = Me.cboActivityType.SelectedValue
            Me.Datarow("Activity_Priority") = Me.cboActivityPriority.SelectedValue
            Me.Datarow("Activity_AnchorField") = Me.cboAnchorField.SelectedValue
            ' NumericUpDown.Value is a Decimal, so a column whose type cannot take it throws and
            ' sends control to the catch.
            Me.Datarow("Activity_AnchorOffset") = Me.numDayOffset.Value
            Me.Datarow("Activity_AnchorOffsetType") = Me.cboOffsetType.SelectedValue
            Me.Datarow("Activity_AnchorTime") = Me.cboTime.Text
            Me.Datarow("Activity_AnchorMinutes") = Me.numMinutes.Value
            Me.Datarow("Activity_Regarding") = Me.cboRegarding.Text
            Me.Datarow("Activity_Extended") = Me.chkExtend.Checked
            ' Column constraints can make EndEdit throw, and that failure is also handled by the
            ' catch.
            Me.Datarow.EndEdit()

        Catch ex As Exception
            Me.Datarow.CancelEdit()
            Windows.Forms.MessageBox.Show(Me, ex.Message, Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function

End Class
