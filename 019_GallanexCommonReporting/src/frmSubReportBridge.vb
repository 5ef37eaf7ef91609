' Collects one field name from a report and one from a subreport. The caller fills both combo
' boxes through addReportField and addSubReportField, shows the form, and reads the chosen pair
' back through the two getters.
Imports Janus.Windows.UI
Imports Janus.Windows

Imports Janus.Windows.GridEX

Public Class frmSubReportBridge

    Function getReportField() As String
        ' A missing or empty selection compares equal to String.Empty, so "Unknown" comes back
        ' instead.
        If Me.cboReportFields.SelectedItem = String.Empty Then Return "Unknown"

        Return Me.cboReportFields.SelectedItem

    End Function

    Function getSubReportField() As String
        If Me.cboSubReportFields.SelectedItem = String.Empty Then Return "Unknown"

        Return Me.cboSubReportFields.SelectedItem

    End Function

    Sub New()

        '   This call is required by the Windows Form Designer.
        InitializeComponent()

        '       Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub MyShow() Handles MyBase.Shown
        ' Preselects the first item so the getters return a real field untouched; each list needs
        ' at least one item before showing.
        If Me.cboReportFields.SelectedIndex = -1 Then Me.cboReportFields.SelectedIndex = 0
        If Me.cboSubReportFields.SelectedIndex = -1 Then Me.cboSubReportFields.SelectedIndex = 0
    End Sub

    Public Sub addReportField(ByVal p1 As String)
        Me.cboReportFields.Items.Add(p1)
    End Sub

    Public Sub addSubReportField(ByVal p1 As String)
        Me.cboSubReportFields.Items.Add(p1)
    End Sub
End Class
