' Provides a dialog for editing an SQL string and checking it against the connection string passed
' to the constructor. TestSQL runs the text through Data.GetDataTable. The Test button shows the
' row count, while Save closes with DialogResult OK only when the query runs without an exception.
' Callers read the edited text back through SQLString.
Imports Gallanex.Common.Utilities
Imports System.Data.OleDb
Public Class frmSQLString
    Dim CurrentConnectionString As String = String.Empty
    Public ReadOnly Property SQLString() As String
        Get
            Return RichTextBox1.Text
        End Get
    End Property
    Public Sub New(ByVal CurrentConnectionString As String, ByVal SQLString As String)
        MyBase.New()
        InitializeComponent()
        Me.CurrentConnectionString = CurrentConnectionString
        RichTextBox1.Text = SQLString
    End Sub

    Private Sub uiBtnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTest.Click
        TestSQL(True)
    End Sub
    ''' <summary>
    ''' Returns True when the query runs. An OleDbException shows the OLE DB error dialog, sends an
    ''' Outlook email if the user answers Yes, and returns False. Any other exception is shown and
    ''' logged, and the function falls through to its default of False.
    ''' </summary>
    Private Function TestSQL(ByVal ShowCount As Boolean) As Boolean
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim dtACTData As New Data.DataTable
            dtACTData = Data.GetDataTable(CurrentConnectionString, RichTextBox1.Text, "ACTData")
            If ShowCount Then
                ' The "n0" format adds group separators and no decimals, so 12345 rows show as
                ' "12,345" under a comma-grouping culture.
                MessageBox.Show("Query returned " & dtACTData.Rows.Count.ToString("n0") & " records.", "Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return True
        Catch ex As OleDbException
            Using uiErrorACTOLEDB As New Global.Gallanex.Common.Utilities.frmErrorACTOLEDB(ex, RichTextBox1.Text)
                If uiErrorACTOLEDB.ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.Yes Then
                    Email.SendEmailviaOutLookSQL(ex, RichTextBox1.Text)
                End If
            End Using
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnView_Click")
        End Try
    End Function

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click

        ' Passing False keeps a successful save silent, with no count message.
        If TestSQL(False) Then
            DialogResult = DialogResult.OK
            Me.Close()
        End If


    End Sub
End Class
