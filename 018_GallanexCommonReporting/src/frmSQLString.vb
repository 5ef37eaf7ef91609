' Lets the user edit a SQL query and check it against the given connection. The constructor loads
' the connection string and the query text. Test runs the text and shows its row count. Save runs
' the same check without the count and closes with OK only if the query runs; callers then read
' the text back through SQLString.
Imports Janus.Windows

Public Class frmSQLString
    Private CurrentConnectionString As String = String.Empty
    Private CurrentDatabase As String
    Public ReadOnly Property SQLString As String
        Get
            Return Me.RichTextBox1.Text
        End Get
    End Property

    Public Sub New(ByVal CurrentConnectionString As String, ByVal SQLString As String, ByVal CurrentDatabase As String)
        InitializeComponent()
        Me.CurrentConnectionString = CurrentConnectionString
        Me.RichTextBox1.Text = SQLString
    End Sub

    Private Sub uiBtnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTest.Click
        TestSQL(True, Me.CurrentDatabase)
    End Sub


    ''' <summary>
    ''' Runs the query and optionally shows how many records it returned.
    ''' </summary>
    ''' <returns>True if successful, False otherwise</returns>
    Private Function TestSQL(ByVal ShowCount As Boolean, ByVal CurrentDatabase As String) As Boolean
        Try

            Cursor.Current = Cursors.WaitCursor
            Dim DT As New DataTable
            ' The editor text runs as written, and any exception falls to the Catch. So False
            ' means the query failed to run, while an empty result still counts as success.
            DT = Data.GetDataTable(Me.CurrentConnectionString, Me.RichTextBox1.Text, "ACTData")
            If ShowCount Then
                MessageBox.Show("Query returned " & DT.Rows.Count.ToString("n0") & " records.", "Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnView_Click")
        End Try
        Return False

    End Function

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' The query is checked before closing, so a query that fails never returns OK; after the
        ' error message the form stays open for editing.
        If TestSQL(False, Me.CurrentDatabase) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
