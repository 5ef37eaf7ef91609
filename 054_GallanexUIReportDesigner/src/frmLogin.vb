''' <summary>
''' Login dialog that collects a user name and password for the database named by a pad file, then
''' checks them by reading the database's configuration table over OLE DB. The constructor fills in
''' the pad file and user name from its arguments, then preferences, then the registry. OK runs
''' Logon, which first parses the pad file XML to set CurrentDatabase and ServerPath, then builds
''' ConnectionString and fills ACTDatabaseConfig. SupplementalFilePath relies on those values, so it
''' gives a meaningful answer only after a successful Logon. The auto-logon checkbox and any folder
''' the user picks are saved to the shared preferences store as soon as they change.
''' </summary>
Public Class frmLogin

    ''' <summary>
    ''' Preferences store owned by the caller; this form reads it and also writes to it.
    ''' </summary>
    Private Preferences As Gallanex.Common.Reporting.Preferences_StandAlone
    Private PadFile As String = String.Empty
    Public CurrentDatabase As String = String.Empty
    Public ConnectionString As String = String.Empty
    Private ServerPath As String = String.Empty

    ''' <summary>
    ''' Empty until Logon fills it; before that, SupplementalFilePath skips its loop and goes
    ''' straight to the share and preference fallbacks.
    ''' </summary>
    Private ACTDatabaseConfig As New DataTable

    ''' <summary>
    ''' Resolution order: a config-based folder that exists, with the server share preferred over
    ''' it; then the server share alone; then a saved per-database preference; then a folder
    ''' browser. Every non-empty answer ends in a backslash.
    ''' </summary>
    Public ReadOnly Property SupplementalFilePath() As String

        Get
            Dim supfolder As String = String.Empty
            For Each rw As DataRow In ACTDatabaseConfig.Rows

                ' Only the first matching row whose derived folder exists returns; if that folder
                ' is missing, the loop keeps scanning.
                If rw("DisplayName") = "Database File Location" Then
                    ' With ConfigValue "D:\Db\Sales.adf" and CurrentDatabase "Sales", this gives
                    ' "D:\Db\Sales-database files\".
                    supfolder = System.IO.Path.GetDirectoryName(rw("ConfigValue").ToString) & "\" & _
                    Me.CurrentDatabase & "-database files\"

                    If System.IO.Directory.Exists(supfolder) Then
                        ' Even when the local folder exists, the UNC path on ServerPath wins if it
                        ' is reachable.
                        If System.IO.Directory.Exists("\\" & Me.ServerPath & "\" & Me.CurrentDatabase & "-database files\") Then
                            Return "\\" & Me.ServerPath & "\" & Me.CurrentDatabase & "-database files\"
                        Else
                            Return supfolder
                        End If
                    End If
                End If
            Next

            supfolder = "\\" & Me.ServerPath & "\" & Me.CurrentDatabase & "-database files\"
            If System.IO.Directory.Exists(supfolder) Then
                Return supfolder
            Else
                ' The preference key includes the database name, so each database remembers its
                ' own folder.
                If Me.Preferences.GetValue("SuppFolderPath." & CurrentDatabase) = String.Empty Then
                    MessageBox.Show("Could not find the supplimental folder path. Please locate it on the next window.", _
                                    "Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Using fbd As New System.Windows.Forms.FolderBrowserDialog()
                    fbd.Description = "Select the supplimental files folder"
                    fbd.RootFolder = Environment.SpecialFolder.MyComputer
                    fbd.ShowNewFolderButton = False

                    ' Cancelling returns an empty string and saves nothing, so the prompt appears
                    ' again next time.
                    Dim dr As DialogResult = fbd.ShowDialog()
                    If dr = Windows.Forms.DialogResult.OK Then
                        ' The folder ends in a separator, as the other answers do (the caller appends "Gallanex\ReportsX\").
                        Me.Preferences.SetValue("SuppFolderPath." & CurrentDatabase, fbd.SelectedPath & "\")
                        Return fbd.SelectedPath & "\"
                    Else
                        Return String.Empty
                    End If
                    End Using
                Else
                    Return Me.Preferences.GetValue("SuppFolderPath." & CurrentDatabase)
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returns the pad file as resolved by the constructor, which may have come from the registry.
    ''' </summary>
    Public ReadOnly Property getSelectedPadFile() As String
        Get
            Return PadFile
        End Get

    End Property

    Public Property UserName() As String
        Get
            Return Me.UsernameTextBox.Text
        End Get
        Set(ByVal strUser As String)
            Me.UsernameTextBox.Text = strUser
        End Set
    End Property

    Public Property Password() As String
        Get
            Return Me.PasswordTextBox.Text
        End Get
        Set(ByVal strPassword As String)
            Me.PasswordTextBox.Text = strPassword
        End Set
    End Property

    ''' <summary>
    ''' User name precedence is the Lastusr argument, then the stored preference, then the registry
    ''' value; the registry is only read when no pad file was passed.
    ''' </summary>
    Sub New(ByVal Preferences As Gallanex.Common.Reporting.Preferences_StandAlone, ByVal PadFile As String, ByVal Lastusr As String)
        InitializeComponent()
        Me.Text = My.Application.Info.ProductName

        Me.Preferences = Preferences
        Me.PadFile = PadFile

        Try
            If Preferences.GetValue("AutoLogon") = "TRUE" Then
                chkAutoLogon.Checked = True
            Else
                chkAutoLogon.Checked = False
            End If

            If Lastusr = String.Empty Then Lastusr = Preferences.GetValue("Lastusr")

            Dim Lastpw As String = Preferences.GetValue("Lastpw")
            If Lastusr <> String.Empty Then Lastusr = Lastusr
            If Lastpw <> String.Empty Then Lastpw = Lastpw

            ' The inner Try lets a registry failure still reach the text box and label assignments
            ' below.
            Try
                If Me.PadFile = String.Empty Then
                    Me.PadFile = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastDBFileused", ""))
                    If Lastusr = String.Empty Then Lastusr = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastUser", ""))
                End If
            Catch ex As Exception
            End Try


            Me.UsernameTextBox.Text = Lastusr
            ' Shows the file name without its extension, e.g. "Sales" for "D:\Db\Sales.pad".
            lblDatabaseName.Text = System.IO.Path.GetFileNameWithoutExtension(Me.PadFile)
        Catch ex As Exception
            ' Errors are only logged, and the form still opens.
            Gallanex.Common.Utilities.LogError.Write(ex, "frmLogin:New")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every activation and focuses the password box once a user name is present.
    ''' </summary>
    Private Sub Me_Activated() Handles MyBase.Activated
        If Me.UsernameTextBox.Text = String.Empty Then
            Me.UsernameTextBox.Focus()
        Else
            Me.PasswordTextBox.Focus()
        End If
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Dim logedin As Boolean = Logon()
        ' On failure the dialog stays open so the user can retry.
        If logedin = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Function getACTContactTable(ByVal PadFile As String, ByVal UserName As String, ByVal Password As String) As DataTable
        Try

            Dim ConnectionString As Object = "Provider=ACTOLEDB2.1;" & _
                                    "Data Source=" & PadFile & _
                                    ";User ID=" & _
                                    UserName & ";Password=" & Password & ";"

            Dim dt As DataTable = New DataTable
            Dim cn As OleDb.OleDbConnection = New OleDb.OleDbConnection(CStr(ConnectionString))
            Dim da As OleDb.OleDbDataAdapter
            da = New OleDb.OleDbDataAdapter("SELECT * FROM Contact", cn)

            da.Fill(dt)

            Return dt

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function Logon() As Boolean
        Dim cr As Cursor = Cursor.Current


        Try
            Cursor.Current = Cursors.WaitCursor
            Me.chkAutoLogon.Visible = False
            lblStatus.ForeColor = Color.Navy
            Me.lblStatus.Text = "Logging on. Please wait..."
            Me.Invalidate()
            ' DoEvents lets the status label repaint before the blocking fill below.
            Application.DoEvents()

            ' The return value is not used; the call matters because it sets CurrentDatabase and
            ' ServerPath from the pad file.
            Me.getConnectionString()

            ' Each value goes through QuoteConnValue. The user name is trimmed but the password is
            ' kept as typed. The result is stored in the public field for the caller.
            Me.ConnectionString = "Provider=ACTOLEDB2.1;Data Source=" & QuoteConnValue(PadFile) & ";User ID=" & QuoteConnValue(UsernameTextBox.Text.Trim) & _
            ";Password=" & QuoteConnValue(PasswordTextBox.Text) & ";"
            ACTDatabaseConfig = New DataTable

            Dim da As OleDb.OleDbDataAdapter
            Dim cn As OleDb.OleDbConnection = New OleDb.OleDbConnection(ConnectionString)
            da = New OleDb.OleDbDataAdapter("SELECT ACT_DATABASE_CONFIG.* FROM ACT_DATABASE_CONFIG", cn)
            ' Fill opens and closes the connection itself; whether this read succeeds is the
            ' credential check.
            da.Fill(ACTDatabaseConfig)

        Catch eq As OleDb.OleDbException
            Gallanex.Common.Utilities.LogError.Write(eq, "getSQLDataTable: " & PadFile)
            Me.lblStatus.Text = eq.Message
            MessageBox.Show("Could not authenticate user. Verify the user name and password, and try again.", _
            My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch eq As Exception
            Gallanex.Common.Utilities.LogError.Write(eq, "getSQLDataTable: " & PadFile)
            lblStatus.ForeColor = Color.Red
            Me.lblStatus.Text = eq.Message
            Return False
        Finally
            ' Restores the cursor on every path, including the early returns in the catch blocks.
            Cursor.Current = cr
        End Try
        Return True
    End Function


    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Const width As Double = 200

        Dim s As Rectangle = Screen.PrimaryScreen.WorkingArea

        ' With a 1920x1040 working area and a 400x300 form: Top = 520 - 150 - 100 = 270, and Left
        ' = 960 - 200 - 200 = 560.
        Me.Top = s.Height / 2 - Me.Height / 2 - 100
        Me.Left = s.Width / 2 - Me.Width / 2 - width
    End Sub

    ''' <summary>
    ''' Saves on every toggle, not on OK. When the constructor sets Checked to True, this handler
    ''' runs and writes the same value back.
    ''' </summary>
    Private Sub chkAutoLogon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoLogon.CheckedChanged
        If chkAutoLogon.Checked Then
            Preferences.SetValue("AutoLogon", "TRUE")
        Else
            Preferences.SetValue("AutoLogon", "FALSE")
        End If
    End Sub

    ''' <summary>
    ''' Reads every attribute of every element. NAME sets the catalog and CurrentDatabase, and HOST
    ''' sets the data source and ServerPath; a later element overwrites an earlier one. Returns an
    ''' empty string if reading fails.
    ''' </summary>
    Private Function getConnectionString() As String
        Dim settings As Xml.XmlTextReader = New Xml.XmlTextReader(Me.PadFile)
        ' With no resolver, the reader does not fetch external resources such as DTDs that the
        ' file refers to.
        settings.XmlResolver = Nothing

        Dim sConString As String()
        Dim ConnectionProvider As String = "Provider=ACTOLEDB2.1;"

        Dim tmpDataSource As String = String.Empty
        Dim strCatalog As String = String.Empty
        Dim strUserID As String = "User Id=" & Me.UsernameTextBox.Text.Trim & ";"
        Dim strPassword As String = "Password=" & Me.PasswordTextBox.Text.Trim & ";"
        Dim ConnectionTimeOut As String = "Connect Timeout=30"


        Try
            Do While settings.Read()
                Select Case settings.NodeType
                    Case Xml.XmlNodeType.Element
                        While settings.MoveToNextAttribute()
                            Console.Write(" " & settings.Name & "='" & settings.Value & "'")
                            Select Case settings.Name.ToUpper()
                                Case "NAME"
                                    strCatalog = "Initial Catalog=" & settings.Value & ";"
                                    Me.CurrentDatabase = settings.Value
                                Case "HOST"
                                    ' The data source is the host with a fixed instance name
                                    ' appended.
                                    tmpDataSource = "Data Source=" & settings.Value & "\ACT7;"
                                    Me.ServerPath = settings.Value
                                Case "LOCATION"
                                    Dim s As String = ""
                                Case "TYPE"
                                    ' Continue While skips straight to the next attribute.
                                    Continue While
                                Case Else
                                    Dim t As String = ""
                            End Select
                        End While
                End Select
            Loop

            ' The six parts are joined in this order; any attribute that is missing leaves its
            ' part empty.
            sConString = New String(5) {ConnectionProvider, tmpDataSource, strCatalog, strUserID, strPassword, ConnectionTimeOut}
            Return String.Concat(sConString)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "getConnectionString")
        Finally
            settings.Close()
        End Try

        Return String.Empty
    End Function



    ''' <summary>
    ''' Returns the value unchanged unless it contains ; = " or '. In that case it wraps the value
    ''' in double quotes and doubles any embedded ones: a;b becomes "a;b", and x"y becomes "x""y".
    ''' </summary>
    Private Shared Function QuoteConnValue(ByVal value As String) As String
        If value Is Nothing OrElse value.IndexOfAny(New Char() {";"c, "="c, """"c, "'"c}) < 0 Then
            Return value
        End If
        Return """" + value.Replace("""", """""") + """"
    End Function
End Class
