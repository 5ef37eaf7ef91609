' Builds a connection string in a dialog, either for a SQL Server instance or for a .pad file
' opened through Act.Framework, and exposes it through ConnectionString. The radOther and radACT
' buttons both call RefreshUI to swap which controls are shown, and the authentication combo
' decides whether the login boxes are usable. Server names come from SqlDataSourceEnumerator and
' database names from GetSchema("Databases") on a test connection. buttonConnect_Click checks the
' choice by opening a connection or logging on, and on failure resets DialogResult to None so the
' dialog does not close.
Imports System.Windows.Forms
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views.UI
Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.DataFactoryManager
Imports Act.Framework
Public Class MSSQLConnectionForm

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        comboBoxAuthentication.SelectedIndex = 0
        ' buttonConnect_Click treats database index 0 as no InitialCatalog at all.
        comboBoxDatabase.SelectedIndex = 0
        textBoxLogin.Enabled = False
        textBoxPassword.Enabled = False
    End Sub

    Private Sub comboBoxAuthentication_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxAuthentication.SelectedIndexChanged
        ' The same index 0 rule is applied again in RefreshUI, which also keeps the boxes enabled
        ' whenever pad-file mode is on.
        If comboBoxAuthentication.SelectedIndex = 0 Then
            textBoxLogin.Enabled = False
            textBoxPassword.Enabled = False
        Else
            textBoxLogin.Enabled = True
            textBoxPassword.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the database list on every drop-down by opening a real connection with the current
    ''' server name and credentials.
    ''' </summary>
    Private Sub comboBoxDatabase_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboBoxDatabase.DropDown
        Dim sbConnStr As New SqlConnectionStringBuilder()
        sbConnStr.DataSource = cboServerName.Text
        If (comboBoxAuthentication.SelectedIndex = 0) Then
            sbConnStr.IntegratedSecurity = True
        Else
            sbConnStr.IntegratedSecurity = False
            sbConnStr.UserID = Me.textBoxLogin.Text
            sbConnStr.Password = Me.textBoxPassword.Text
        End If
        Using connection As New SqlConnection(sbConnStr.ConnectionString)
            Cursor = Cursors.WaitCursor
            ' Keeps the current choice so it can be selected again after the list is rebuilt; when
            ' the query fails, only "<default>" remains and stays selected.
            Dim x As String = comboBoxDatabase.SelectedItem.ToString
            comboBoxDatabase.Items.Clear()
            comboBoxDatabase.Items.Add("<default>")
            comboBoxDatabase.SelectedIndex = 0
            Try
                connection.Open()
                Dim schema As DataTable = connection.GetSchema("Databases")
                For Each row As DataRow In schema.Rows
                    ' Column 0 of the Databases schema table holds the database name.
                    comboBoxDatabase.Items.Add(row(0))
                Next
                comboBoxDatabase.SelectedItem = x
            Catch ex As Exception
                ' The error is shown and not rethrown, so the drop-down still opens with just
                ' "<default>".
                MessageBox.Show(ex.Message, "Connection Failure.")
            Finally
                Cursor = Cursors.Default
            End Try
        End Using
    End Sub

    Private Sub buttonConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonConnect.Click


        ' Server mode builds the same string as the database drop-down, adds InitialCatalog only
        ' for a real pick above index 0, and opens it as a test.
        If radOther.Checked Then
            Dim sbConnStr As New SqlConnectionStringBuilder()
            sbConnStr.DataSource = cboServerName.Text
            If (comboBoxAuthentication.SelectedIndex = 0) Then
                sbConnStr.IntegratedSecurity = True
            Else
                sbConnStr.IntegratedSecurity = False
                sbConnStr.UserID = Me.textBoxLogin.Text
                sbConnStr.Password = Me.textBoxPassword.Text
            End If
            If comboBoxDatabase.SelectedIndex > 0 Then
                sbConnStr.InitialCatalog = comboBoxDatabase.SelectedItem.ToString
            End If
            Using connection As New SqlConnection(sbConnStr.ConnectionString)
                Cursor = Cursors.WaitCursor
                Try
                    connection.Open()
                    ' Stored only after Open succeeds, so a failed attempt leaves the earlier
                    ' value in place.
                    Me.ConnectionString = sbConnStr.ConnectionString
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Connection Failure.")
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    'this keeps the dialog open so user can correct
                Finally
                    Cursor = Cursors.Default
                End Try
            End Using
        Else
            ' When LogonToAct succeeds, it replaces this value; when it fails, this string stays
            ' assigned while the dialog remains open.
            ConnectionString = "Provider=ACTOLEDB2.1;Data Source=" & txtPadFile.Text & ";User ID=" & textBoxLogin.Text & ";Password=" & textBoxPassword.Text & ";"
            If (LogonToAct(Me.txtPadFile.Text, Me.textBoxLogin.Text, Me.textBoxPassword.Text)) Then
                ' do nothing
            Else
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If
        End If

    End Sub

    ''' <summary>
    ''' Logs on through ActFramework to check the pad file and credentials, and rewrites
    ''' ConnectionString on success. A LogOn exception is shown and returns False. Later
    ''' OleDbExceptions are logged and shown as an authentication message, and any other exception
    ''' is only logged.
    ''' </summary>
    Private Function LogonToAct(ByVal padfile As String, ByVal user As String, ByVal password As String) As Boolean

        ' Saves the cursor so Finally restores it on every path, including the early Return False
        ' inside the inner Try.
        Dim currentCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim actFw As Act.Framework.ActFramework = New Act.Framework.ActFramework
            Try
                actFw.LogOn(padfile, user, password)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try

            ConnectionString = actFw.CurrentACTOLEDB2
            ' Keeps the upper-cased tail of CurrentACTOLEDB2 from ";USER ID=" onward and puts the
            ' chosen pad path in front. For example, "...;User ID=u;Password=p" becomes
            ' "Provider=ACTOLEDB2.1;Data Source=<padfile>;USER ID=U;PASSWORD=P". The values are
            ' upper-cased too.
            ConnectionString = "Provider=ACTOLEDB2.1;Data Source=" & padfile & actFw.CurrentACTOLEDB2.ToUpper.Substring(actFw.CurrentACTOLEDB2.ToUpper.IndexOf(";USER ID="))
            Return True
        Catch oleEx As System.Data.OleDb.OleDbException
            Gallanex.Common.Utilities.LogError.Write(oleEx, "getSQLDataTable: " & padfile)
            MessageBox.Show("Could not authenticate user. Verify the user name and password, " & _
                 "and try again." & vbCr & vbCr, "Impact Reports", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "getSQLDataTable: " & padfile)
            Return False
        Finally
            System.Windows.Forms.Cursor.Current = currentCursor
        End Try
    End Function

#Region " Connection "

    ''' <summary>
    ''' Clearing first forces a fresh search even when the list is already filled, and then the list
    ''' opens to show the results.
    ''' </summary>
    Private Sub uiBtnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSearch.Click
        cboServerName.Items.Clear()
        LoadServers()
        cboServerName.DroppedDown = True
    End Sub

    Private Sub LoadServers()

        Dim servers As DataTable = Nothing
        Dim row As DataRow = Nothing

        Try
            Cursor = Cursors.WaitCursor
            ' Enumerates the SQL Server instances visible on the network, which can be slow, hence
            ' the wait cursor.
            servers = SqlDataSourceEnumerator.Instance.GetDataSources()

            For Each row In servers.Rows
                ' each computer can have more than one SQL server instance,
                ' all have a name, some have an additional named instance
                Dim instanceName As String = row("InstanceName").ToString
                ' Server "HOST" with instance "SQLEXPRESS" gives "HOST\SQLEXPRESS", while a
                ' default instance gives just "HOST".
                If instanceName = "" Then
                    cboServerName.Items.Add(row("ServerName").ToString)
                Else
                    cboServerName.Items.Add(row("ServerName").ToString + "\" + instanceName)
                End If
            Next

            Cursor = Cursors.Default

        Catch expSQL As System.Data.SqlClient.SqlException

            MsgBox(expSQL.Message, MsgBoxStyle.Exclamation, "Error!")
        Catch exp As Exception

            MsgBox(exp.Message, MsgBoxStyle.Exclamation, "Error!")
        Finally
            ' Also resets the cursor when an exception skips the reset above.
            Cursor = Cursors.Default
            row = Nothing
            servers = Nothing
        End Try
    End Sub

    Private Sub cboServerName_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboServerName.DropDown
        ' Searches lazily, only while the list is empty; later drop-downs reuse it until
        ' uiBtnSearch clears it.
        If cboServerName.Items.Count = 0 Then LoadServers()
    End Sub

#End Region

    Private Sub uiBtnPadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnPadFile.Click
        Dim ofDlg As OpenFileDialog = New OpenFileDialog
        ofDlg.Filter = "ACT! Database (*.pad)|*.pad"
        ' Prefers the ACT data folder under My Documents when it exists, otherwise My Documents
        ' itself.
        Dim actDefDir As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\ACT\ACT Data\Databases"
        If IO.Directory.Exists(actDefDir) Then
            ofDlg.InitialDirectory = actDefDir
        Else
            ofDlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End If
        ' Puts the process's current directory back after the dialog closes.
        ofDlg.RestoreDirectory = True

        If ofDlg.ShowDialog = DialogResult.OK Then
            txtPadFile.Text = ofDlg.FileName
        End If
    End Sub

    Private Sub radOther_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radOther.CheckedChanged
        RefreshUI()
    End Sub

    Private Sub radACT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radACT.CheckedChanged
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Shows the server controls when radOther is checked and the pad-file controls otherwise.
    ''' </summary>
    Private Sub RefreshUI()
        lblAuth.Visible = radOther.Checked
        comboBoxAuthentication.Visible = radOther.Checked
        lblConnect.Visible = radOther.Checked
        comboBoxDatabase.Visible = radOther.Checked
        label1.Visible = radOther.Checked
        cboServerName.Visible = radOther.Checked
        uiBtnSearch.Visible = radOther.Checked

        lblPadFile.Visible = Not radOther.Checked
        txtPadFile.Visible = Not radOther.Checked
        uiBtnPadFile.Visible = Not radOther.Checked

        ' In pad-file mode the boxes are always enabled because LogonToAct takes a user and
        ' password; in server mode they are enabled only for a non-zero authentication index.
        textBoxLogin.Enabled = Not radOther.Checked OrElse comboBoxAuthentication.SelectedIndex <> 0
        textBoxPassword.Enabled = Not radOther.Checked OrElse comboBoxAuthentication.SelectedIndex <> 0
    End Sub

    ''' <summary>
    ''' Starts empty; only buttonConnect_Click and LogonToAct assign it.
    ''' </summary>
    Public Property ConnectionString() As String = ""

End Class
