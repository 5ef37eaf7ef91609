' Lets the user choose a view name from the distinct PROVIDER_VIEWNAME values in ACT_COLUMNS and
' enter a report file name. The constructor stores the connection string and reports folder, then
' fills the list. The checkbox refills it with either every view or a filtered set. OK validates
' the name, adds ".repx" when it is missing, and asks before replacing an existing file. After the
' dialog returns OK, the caller reads TableName and getReportName.
Imports System.Data.OleDb
Imports System.Windows.Forms.Application
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Utilities
Imports System.IO

Public Class frmReportTable

#Region " Fields "

    Private CurrentConnectionString As String
    ''' <summary>
    ''' Set only in uiBtnOK_Click as the reports folder concatenated with the file name. No
    ''' separator is inserted, so the folder must already end with one.
    ''' </summary>
    Private ReportNameandPath As String = String.Empty
    Private CurrentReportsFolder As String = String.Empty

#End Region

#Region " Constructor "

    Public Sub New(ByVal CurrentConnectionString As String, ByVal CurrentReportsFolder As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.CurrentConnectionString = CurrentConnectionString
        Me.CurrentReportsFolder = CurrentReportsFolder

        'Add any initialization after the InitializeComponent() call.
        Me.PopulateParentTable("Contact")

    End Sub

#End Region

#Region " ListBox Events "

    ''' <summary>
    ''' Double-click on a selected item accepts through the empty-name check and the overwrite
    ''' prompt in uiBtnOK_Click.
    ''' </summary>
    Private Sub lstParentTable_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstParentTable.DoubleClick

        If Me.lstParentTable.SelectedItem IsNot Nothing Then
            Me.uiBtnOK_Click(sender, e)
        End If

    End Sub

    ' Populate the Parent Table.
    Private Sub PopulateParentTable(ByVal ParentTableName As String)

        ' An OleDbException shows the failing query and offers to email it. Any other exception is
        ' only logged. Either way, the list keeps whatever rows were added before the failure.
        Try

            ' Clearing first stops a refill from the checkbox handler from duplicating entries.
            Me.lstParentTable.Items.Clear()

            ' Populate the Parent Table.
            Dim ParentTable As New System.Data.DataTable("PROVIDER_VIEWNAME")
            ' The empty table created above is replaced by the one GetDataTable returns.
            ParentTable = Gallanex.Common.Reporting.Data.GetDataTable(Me.CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")
            Dim ParentTableRow As System.Data.DataRow

            For Each ParentTableRow In ParentTable.Rows

                ' When checked, every view is listed, uppercased, without filtering.
                If Me.chkSystemTables.CheckState = CheckState.Checked Then

                    Me.lstParentTable.Items.Add(ParentTableRow.Item("PROVIDER_VIEWNAME").ToString.ToUpper)

                Else

                    Dim strTable As String = ParentTableRow.Item("PROVIDER_VIEWNAME").ToString.ToUpper
                    Select Case strTable

                        ' These Case branches have no body, so a matching view is skipped.
                        ' Matching runs on the uppercased name, so "act_tables" is also hidden.
                        Case "ACCESSOR"
                        Case "ACT_COLUMNS"
                        Case "ACT_DATABASE_CONFIG"
                        Case "ACT_FOREIGN_KEYS"
                        Case "ACT_LOCALSTRING"
                        Case "ACT_PRIMARY_KEYS"
                        Case "ACT_TABLES"
                        Case "SYNC_DATABASE"
                        Case "SYNC_DBMAP_INFORMATION"
                        Case "SYNC_DBMAP_INFORMATION_HISTORY"
                        Case "SYNC_DBMAP_SESSION"
                        Case "SYNC_LOG_ADD"
                        Case "SYNC_LOG_DELETE"
                        Case "SYNC_LOG_EXCEPTION"
                        Case "SYNC_LOG_FILE"
                        Case "SYNC_LOG_UPDATE"
                        Case "SYNC_SUBSCRIPTION"
                        Case "SYNCSET"
                        Case "SYNCSET_ACCESSOR"
                        Case "ACTIVITY_TYPE"
                        Case "TOOLKITEXTENDED_ACTV"
                        Case "GALLANEX_RELATION"
                        Case "HISTORY_TYPE"
                        Case "LOGON_HISTORY"
                        Case "MY_RECORD_CONTACT"
                        Case "PICKLIST"
                        Case "PICKLIST_ITEM"
                        Case "PROCESS"
                        Case "STAGE"
                        Case "PRODUCT"
                        Case "RESOURCE"
                        Case "SECONDARY_CONTACT"
                        Case "TEAM"
                        Case "TEAM_USER"
                        Case "USER"

                        Case Else

                            ' Prefix filter. "CONTACT_EMAIL" is hidden, but "CONTACT" itself
                            ' reaches the Else branch and is listed, because the prefix includes
                            ' the underscore.
                            If strTable.StartsWith("CONTACT_") Then
                                ' Do Nothing
                            ElseIf strTable.StartsWith("COMPANY_") Then
                                ' Do Nothing
                            ElseIf strTable.StartsWith("GROUP_") Then
                                ' Do Nothing
                            ElseIf strTable.StartsWith("OPPORTUNITY_") Then
                                ' Do Nothing
                            Else
                                Dim strtemp As String = ""
                                Me.lstParentTable.Items.Add(ParentTableRow.Item("PROVIDER_VIEWNAME").ToString.ToUpper)
                            End If

                    End Select

                End If

            Next

            ' Both callers pass "Contact". Assigning Text asks the ListBox to select the item
            ' whose text matches that name.
            If ParentTableName IsNot String.Empty Then
                Me.lstParentTable.Text = ParentTableName
            Else
                Me.lstParentTable.SelectedItem = "CONTACT"
            End If

        Catch x As System.Data.OleDb.OleDbException

            ' The query text is passed along so the error dialog can show it.
            Dim oFrm As New frmErrorACTOLEDB(x, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME")

            ' The email is sent only when the user answers Yes in the error dialog.
            If oFrm.ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(x, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME")
            End If

        Catch ex As Exception

            LogError.Write(ex, "PopulateParentTable")

        End Try

    End Sub

    Private Sub lstParentTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstParentTable.SelectedIndexChanged
        ' Also fires when a refill clears or changes the selection, which keeps OK disabled while
        ' nothing is chosen.
        Me.uiBtnOK.Enabled = Me.lstParentTable.SelectedItem IsNot Nothing
    End Sub

    Private Sub chkSystemTables_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSystemTables.CheckedChanged

        ' Refilling resets the selection to the Contact entry, so any earlier choice is lost.
        Me.PopulateParentTable("Contact")

    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        ' The test runs on the untrimmed text. Only a completely empty box is rejected here.
        If Me.txtReportName.Text = String.Empty Then
            MessageBox.Show("Please enter a report name.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtReportName.Focus()
            ' Setting DialogResult to None keeps the modal dialog open after the button click.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        Else
            ' For folder "Reports\" and name " Sales ", the path is "Reports\Sales.repx".
            ' "Sales.repx" is kept as typed. EndsWith is case-sensitive, so "Sales.REPX" becomes
            ' "Sales.REPX.repx".
            ReportNameandPath = Me.CurrentReportsFolder + IIf(Me.txtReportName.Text.Trim.EndsWith(".repx"), Me.txtReportName.Text.Trim, Me.txtReportName.Text.Trim + ".repx")
            If File.Exists(ReportNameandPath) Then
                ' The second button (No) is the default, so pressing Enter does not overwrite the
                ' file.
                If MessageBox.Show(Path.GetFileName(ReportNameandPath) + " already exists.                     " + ControlChars.Cr + "Do you want to replace it?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Me.txtReportName.Focus()
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Exit Sub
                End If
            End If
        End If

        ' This is reached only when the name is non-empty and either no file exists or the user
        ' agreed to replace it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

#End Region

#Region " Public Properties "
    Public ReadOnly Property TableName As String
        Get
            ' Intended to be read after OK. With no selection, SelectedItem is Nothing and the
            ' ToString call throws.
            Return Me.lstParentTable.SelectedItem.ToString
        End Get
    End Property
    Public ReadOnly Property getReportName() As String
        Get
            ' Uses the same trim-and-extension rule as uiBtnOK_Click but without the folder. "
            ' Sales " gives "Sales.repx".
            Return IIf(Me.txtReportName.Text.Trim.EndsWith(".repx"), Me.txtReportName.Text.Trim, Me.txtReportName.Text.Trim + ".repx")
        End Get
    End Property

#End Region

End Class
