' Lets the user edit a SQL query, run it against the connection string passed in, and accept it.
' The constructor stores the connection string and database name and fills the text box. Test runs
' the query and reports the row count. Save runs it silently and closes with OK only if it
' succeeds. The caller then reads the final text through SQLString.
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Drawing

Imports Gallanex.Common.Utilities

Public Class frmSQLString
    Private CurrentConnectionString As String = String.Empty

    ''' <summary>
    ''' Reads the text box live, so after the dialog closes it returns whatever the user left there.
    ''' </summary>
    ReadOnly Property SQLString() As String
        Get
            Return RichTextBox1.Text
        End Get
    End Property

#Region "   Constructors"

    Public Sub New(ByVal CurrentConnectionString As String, ByVal SQLString As String, ByVal CurrentDatabase As String)

        '   This call is required by the Windows Form Designer.
        InitializeComponent()

        '       Add any initialization after the InitializeComponent() call.
        Me.CurrentConnectionString = CurrentConnectionString
        Me.CurrentDatabase = CurrentDatabase
        RichTextBox1.Text = SQLString

    End Sub

#End Region

    Private Sub uiBtnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTest.Click
        TestSQL(True, CurrentDatabase)
        Return

    End Sub

    Dim CurrentDatabase As String


    ''' <summary>
    ''' Returns True only when the query runs without throwing. With ShowCount, 12345 rows is
    ''' reported as "12,345" through the n0 format.
    ''' </summary>
    Private Function TestSQL(ByVal ShowCount As Boolean, ByVal CurrentDatabase As String) As Boolean
        Try

            Cursor.Current = Cursors.WaitCursor

            Dim dt As New DataTable

            dt = Data.GetDataTable(Me.CurrentConnectionString, Me.RichTextBox1.Text, "ACTData")

            If ShowCount Then MessageBox.Show("Query returned " & dt.Rows.Count.ToString("n0") & " records.", "Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True

        Catch ex As OleDb.OleDbException
            ' An OleDb failure opens the error dialog, and answering Yes emails the exception with
            ' the query text; both paths return False.
            Using eErrorBox_ACTOLEDB As New frmErrorACTOLEDB(ex, RichTextBox1.Text, CurrentDatabase)
                If eErrorBox_ACTOLEDB.ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.Yes Then Email.SendEmailviaOutLookSQL(ex, RichTextBox1.Text)
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "uiBtnView_Click")

        End Try

        Return False

    End Function

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' A failing query has already been reported by TestSQL, so the dialog simply stays open
        ' for another edit.
        If TestSQL(False, CurrentDatabase) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
