' Shows the serial numbers tied to one account in a grid, limited to the registration's plugin
' mode, and lets the user pick one. The constructor stores the registration, a ready dataset and
' the credentials, then calls RefreshGUI to bind and sort the grid. The NFR checkbox and refresh
' button fetch fresh data with RefreshData and then rebind with RefreshGUI, so that order must
' hold. OK closes the form with DialogResult.OK only when the chosen row's email is blank or
' "UNUSED"; otherwise it offers a reissue web page and keeps the form open.
#Region " Imports "

Imports System
Imports Gallanex.Common.Utilities
Imports System.Data

#End Region

Public Class frmAccountLookup

    Private Registration As Registration
    Private SubscriptionDataSet As DataSet
    Private email As String
    Private password As String

    Public ReadOnly Property SerialNumber() As String

        Get
            ' Reads the first selected grid item; with no selection, indexing SelectedItems(0)
            ' throws.
            Return (GridEX_SerialNumbers.SelectedItems(0).GetRow.DataRow.Item("SerialNumber"))
        End Get

    End Property

#Region " Public "

    Public Sub New(ByVal Registration As Registration, ByVal SubscriptionDataSet As DataSet, ByVal email As String, ByVal password As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Registration = Registration
        Me.SubscriptionDataSet = SubscriptionDataSet
        Me.email = email
        Me.password = password
        RefreshGUI()

    End Sub

#End Region

#Region " Private "

    Private Sub RefreshData()

        Try

            Cursor.Current = Cursors.WaitCursor
            ' In VB a Nothing string also equals String.Empty, so missing credentials take this
            ' branch, and SubscriptionDataSet keeps its previous value.
            If email = String.Empty Or password = String.Empty Then
                MessageBox.Show("Email and/or password connot be blank", "Impact")

            Else
                ' The NFR checkbox picks which account query replaces SubscriptionDataSet, which
                ' RefreshGUI binds next.
                If chkNFRs.Checked = True Then
                    SubscriptionDataSet = Registration.AccountNotForResellsv8(email.ToString, password.ToString)
                Else
                    SubscriptionDataSet = Registration.AccountSubscriptionsv8(email.ToString, password.ToString)
                End If
            End If


        Catch ex As Exception
            ' Errors are logged and swallowed, so the old dataset stays and the following
            ' RefreshGUI redraws it.
            LogError.Write(ex, "RefreshData")
        End Try

    End Sub

    Private Sub RefreshGUI()

        Try

            Cursor.Current = Cursors.WaitCursor
            Me.Text = "Serial numbers for " & Me.Registration.PluginMode.ToString & " V8"

            ' The account type is queried on every refresh; a value other than these two cases
            ' leaves the checkbox visibility as it was.
            Select Case Registration.AccountType(email, password)

                Case AccountTypes.Registered

                    chkNFRs.Visible = True
                Case AccountTypes.Normal

                    chkNFRs.Visible = False
            End Select

            ' Clearing first stops repeated refreshes from stacking duplicate keys; Dim
            ' SortKeys(1) gives two slots, so rows sort newest invdate first, ties by SerialNumber
            ' ascending.
            Me.GridEX_SerialNumbers.RootTable.SortKeys.Clear()
            Dim SortKeys(1) As Janus.Windows.GridEX.GridEXSortKey
            SortKeys(0) = New Janus.Windows.GridEX.GridEXSortKey(GridEX_SerialNumbers.RootTable.Columns("invdate"), Janus.Windows.GridEX.SortOrder.Descending)
            SortKeys(1) = New Janus.Windows.GridEX.GridEXSortKey(GridEX_SerialNumbers.RootTable.Columns("SerialNumber"), Janus.Windows.GridEX.SortOrder.Ascending)
            Me.GridEX_SerialNumbers.RootTable.SortKeys.AddRange(SortKeys)
            Me.GridEX_SerialNumbers.FirstRow = 0

            ' The header colour marks whether the NFR list or the normal subscription list is
            ' shown.
            If chkNFRs.Checked = True Then
                GridEX_SerialNumbers.HeaderFormatStyle.BackColor = Color.DarkGreen
            Else
                GridEX_SerialNumbers.HeaderFormatStyle.BackColor = Color.FromArgb(80, 124, 209)

            End If

            ' A dataset with zero tables changes neither the binding nor the label, so the
            ' previous grid contents and count remain.
            If SubscriptionDataSet IsNot Nothing Then

                If SubscriptionDataSet.Tables.Count > 0 Then
                    GridEX_SerialNumbers.SetDataBinding(SubscriptionDataSet.Tables(0), "")

                    ' set a filter so that only plugin mode serial numbers show up
                    Dim gridExFilterCondition As New Janus.Windows.GridEX.GridEXFilterCondition()
                    gridExFilterCondition.Column = GridEX_SerialNumbers.RootTable.Columns("PluginMode")
                    ' Contains passes any PluginMode that includes the mode name as a substring;
                    ' btnOK_Click still demands an exact trimmed match, so a listed row can be
                    ' rejected there.
                    gridExFilterCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains
                    gridExFilterCondition.Value1 = Registration.PluginMode.ToString
                    Me.GridEX_SerialNumbers.RootTable.FilterCondition = gridExFilterCondition

                    ' RowCount is read after the filter is set on the freshly bound table.
                    lblCount.Text = GridEX_SerialNumbers.RowCount.ToString & " " & Registration.PluginMode.ToString.ToUpper & " found under " & email
                End If
            Else
                lblCount.Text = "No serial  number found for " & Registration.PluginMode.ToString.ToUpper
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshGUI")
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        Try
            ' With nothing selected this throws and is caught below; DialogResult None keeps the
            ' dialog open on every path that does not reach Close.
            If Me.GridEX_SerialNumbers.SelectedItems(0).RowType = Janus.Windows.GridEX.RowType.Record Then
                DialogResult = DialogResult.None

                'Make sure the serial number is the same as the plugin mode
                If Registration.PluginMode.ToString.Trim <> Me.GridEX_SerialNumbers.GetRow.DataRow("PluginMode").ToString.Trim Then
                    MessageBox.Show(String.Concat("You cannot use a serial number from a different module." & _
                                                  Chr(13) & Chr(13) & _
                                                  "Please select a different serial number."), "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If


                ' A trimmed, upper-cased email of "UNUSED" or empty marks a free serial; for
                ' example " unused " becomes "UNUSED" and the dialog closes with OK.
                If Me.GridEX_SerialNumbers.GetRow.DataRow.Item("email").ToString.Trim.ToUpper = "UNUSED" Or Me.GridEX_SerialNumbers.GetRow.DataRow.Item("email").ToString.Trim.ToUpper = "" Then
                    DialogResult = DialogResult.OK
                    Close()
                    Return
                Else
                    ' Button2 makes No the default; choosing Yes opens the reissue page with the
                    ' escaped email and serial, and the form stays open afterwards.
                    If MessageBox.Show(String.Concat(SerialNumber, " is currently registered to : " & Me.GridEX_SerialNumbers.GetRow.DataRow.Item("email").ToString.Trim.ToLower & Chr(13) & _
                    "To reissue you need access to this email.") & Chr(13) & Chr(13) & "Reissue the serial number via email?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Process.Start("http://vendor.example/ReissueSerailNumber.aspx?e=" & Uri.EscapeDataString(Me.GridEX_SerialNumbers.GetRow.DataRow.Item("email").ToString.Trim) & "&s=" & Uri.EscapeDataString(SerialNumber))
                    Else
                        Return
                    End If

                End If


            End If

        Catch ex As Exception
            LogError.Write(ex, "btnOK_Click")
        End Try

    End Sub

    ''' <summary>
    ''' OK is enabled only when the selected item is a record and the current row index is zero or
    ''' more; any other row type disables it.
    ''' </summary>
    Private Sub GridEX_resellers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_SerialNumbers.Click

        Try
            If GridEX_SerialNumbers.SelectedItems(0).RowType = Janus.Windows.GridEX.RowType.Record Then
                If GridEX_SerialNumbers.Row > -1 Then
                    btnOK.Enabled = True
                Else
                    btnOK.Enabled = False
                End If
            Else
                btnOK.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_resellers_Click")
        End Try

    End Sub

    Private Sub GridEX_resellers_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_SerialNumbers.DoubleClick

        Try
            If GridEX_SerialNumbers.SelectedItems(0).RowType = Janus.Windows.GridEX.RowType.Record Then
                ' Reuses the OK logic; the handler ignores its sender and event arguments, so
                ' passing Nothing is fine.
                btnOK_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_resellers_DoubleClick")
        End Try

    End Sub

    Private Sub chkNFRs_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkNFRs.CheckedChanged

        Try
            ' RefreshData must run first so RefreshGUI binds the newly fetched dataset for the
            ' current checkbox state.
            RefreshData()
            RefreshGUI()
        Catch ex As Exception
            LogError.Write(ex, "chkNFRs_CheckedChanged")
        End Try

    End Sub


    Private Sub uiBtnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRefresh.Click

        Try
            ' Same fetch-then-rebind order as the checkbox handler, using the stored credentials.
            RefreshData()
            RefreshGUI()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRefresh_Click")

        End Try

    End Sub

#End Region

End Class
