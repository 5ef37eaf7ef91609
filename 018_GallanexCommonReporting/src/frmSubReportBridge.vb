''' <summary>
''' Dialog for choosing how a subreport links to its report: callers fill both field lists before
''' showing it, then read back the chosen fields and whether per-detail linking is selected. The
''' radio buttons toggle which controls are enabled.
''' </summary>
Public Class frmSubReportBridge

    Public Function getReportField() As String
        ' Both no selection and an empty entry return the placeholder "Unknown" instead of an
        ' empty string.
        If cboReportFields.SelectedItem = String.Empty Then
            Return "Unknown"
        End If

        Return CStr(cboReportFields.SelectedItem)
    End Function

    Public Function getSubReportField() As String
        If cboSubReportFields.SelectedItem = String.Empty Then
            Return "Unknown"
        End If

        Return CStr(cboSubReportFields.SelectedItem)
    End Function
    Public Function AddScript() As Boolean
        ' Reads only the per-detail radio, so any other state gives False.
        Return radPerDetail.Checked
    End Function
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub MyShow() Handles MyBase.Shown
        ' Defaults each list to its first entry, so both lists need at least one item before the
        ' form is shown, since index 0 on an empty list throws.
        If cboReportFields.SelectedIndex = -1 Then
            cboReportFields.SelectedIndex = 0
        End If

        If cboSubReportFields.SelectedIndex = -1 Then
            cboSubReportFields.SelectedIndex = 0
        End If
    End Sub
    Public Sub addReportField(p1 As String)
        cboReportFields.Items.Add(p1)
    End Sub

    Public Sub addSubReportField(p1 As String)
        cboSubReportFields.Items.Add(p1)
    End Sub

    Private Sub radPageFooter_CheckedChanged(sender As Object, e As EventArgs) Handles radPageFooter.CheckedChanged
        UpdateUI()
    End Sub

    Private Sub radPerDetail_CheckedChanged(sender As Object, e As EventArgs) Handles radPerDetail.CheckedChanged
        UpdateUI()
    End Sub
    ''' <summary>
    ''' Both radio handlers call this, so enabled controls follow whichever option is checked.
    ''' </summary>
    Private Sub UpdateUI()
        Me.lblPer1.Enabled = Me.radPerDetail.Checked
        Me.lblPer2.Enabled = Me.radPerDetail.Checked
        Me.lblPer3.Enabled = Me.radPerDetail.Checked
        Me.lblPer4.Enabled = Me.radPerDetail.Checked
        cboReportFields.Enabled = Me.radPerDetail.Checked
        cboSubReportFields.Enabled = Me.radPerDetail.Checked
        Me.lblPage1.Enabled = Me.radPageFooter.Checked
    End Sub
End Class
