''' <summary>
''' Shows a login dialog for a pad file and checks the user name and password by reading the
''' ACT_DATABASE_CONFIG table over OLE DB. The pad file comes from the caller, or from the registry
''' when none is given. On OK, Logon first reads the pad file's XML to set CurrentDatabase and
''' ServerPath, then fills ACTDatabaseConfig, and closes with DialogResult.OK only if it succeeds.
''' Afterwards callers read ConnectionString, getSelectedPadFile and SupplementalFilePath.
''' SupplementalFilePath depends on the table and the two fields that Logon sets, so it is
''' meaningful only after a successful logon.
''' </summary>
Public Class frmLogin
    Private PadFile As String = String.Empty
    Public CurrentDatabase As String = String.Empty
    Public ConnectionString As String = String.Empty
    Private ServerPath As String = String.Empty
    Private ACTDatabaseConfig As New System.Data.DataTable

	Public ReadOnly Property SupplementalFilePath() As String
		Get
			Dim strActConfigValues As String = String.Empty

			' Only rows whose DisplayName is "Database File Location" count. For ConfigValue
			' "C:\Data\Sales.pad" and CurrentDatabase "Sales", the local candidate is
			' "C:\Data\Sales-database files\". The first matching row whose candidate exists
			' decides the result, and the share path on ServerPath wins when it exists too.
			For Each objRow As System.Data.DataRow In ACTDatabaseConfig.Rows
				If objRow("DisplayName") = "Database File Location" Then
					strActConfigValues = System.IO.Path.GetDirectoryName(objRow("ConfigValue").ToString) & "\" & CurrentDatabase & "-database files\"

					If System.IO.Directory.Exists(strActConfigValues) = True Then
						If System.IO.Directory.Exists("\\" & ServerPath & "\" & CurrentDatabase & "-database files\") = True Then
							Return "\\" & ServerPath & "\" & CurrentDatabase & "-database files\"
						Else
							Return strActConfigValues
						End If
					End If
				End If
			Next
			' Reached when no row matched or no matching row's local folder exists; the share path
			' on the host is tried on its own.
			strActConfigValues = "\\" & ServerPath & "\" & CurrentDatabase & "-database files\"
			If System.IO.Directory.Exists(strActConfigValues) = True Then
				Return strActConfigValues
			Else
                MessageBox.Show("Could not find the supplimental folder path. Please locate it on the next window.", "Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				' The user picks the folder by hand; cancelling returns an empty string, which
				' callers must handle.
				Using objbrowsfolder As FolderBrowserDialog = New FolderBrowserDialog()

                objbrowsfolder.Description = "Select the supplimental files folder"
                objbrowsfolder.RootFolder = Environment.SpecialFolder.MyComputer
				objbrowsfolder.ShowNewFolderButton = False

                Dim objResult As DialogResult = objbrowsfolder.ShowDialog
                If objResult = DialogResult.OK Then
                    Return objbrowsfolder.SelectedPath
                Else
                    Return String.Empty
                End If
                End Using
            End If
        End Get
    End Property

	Public ReadOnly Property getSelectedPadFile() As String
		Get
			Return PadFile
        End Get
    End Property

	Public Property UserName() As String
		Get
			Return UsernameTextBox.Text
		End Get
		Set(ByVal Value As String)
			UsernameTextBox.Text = Value
		End Set
    End Property

	Public Property Password() As String
		Get
			Return PasswordTextBox.Text
		End Get
		Set(ByVal Value As String)
			PasswordTextBox.Text = Value
		End Set
	End Property

	''' <summary>
	''' A non-empty PadFile argument is used as given, and Lastusr is then never taken from the
	''' registry; the registry is read only when PadFile is empty.
	''' </summary>
	Public Sub New(ByVal PadFile As String, ByVal Lastusr As String)
		InitializeComponent()
        Me.Text = My.Application.Info.ProductName
		Me.PadFile = PadFile
		Try
			' Registry failures are swallowed here, so PadFile and Lastusr keep whatever values
			' they already had.
			Try
				If Me.PadFile = String.Empty Then
					Me.PadFile = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastDBFileused", "")
					If Lastusr = String.Empty Then
						Lastusr = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastUser", "")
					End If
				End If
			Catch ex As Exception
			End Try

			UsernameTextBox.Text = Lastusr
			' Shows only the bare file name, so "C:\Data\Sales.pad" displays as "Sales".
			lblDatabaseName.Text = System.IO.Path.GetFileNameWithoutExtension(Me.PadFile)
		Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("frmLogin:New: " & vbCr & vbCr & ex.Message, "Exporter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A remembered user name sends focus straight to the password box.
    ''' </summary>
    Private Sub Me_Activated() Handles Me.Activated
        If UsernameTextBox.Text = String.Empty Then
            UsernameTextBox.Focus()
        Else
            PasswordTextBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' On a failed logon the dialog stays open, with the error shown in lblStatus.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        If Logon() = True Then
            DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds its own connection string from the raw arguments without quoting, and rethrows any
    ''' failure from reading the Contact table to the caller.
    ''' </summary>
    Private Function getACTContactTable(ByVal PadFile As String, ByVal UserName As String, ByVal Password As String) As System.Data.DataTable
        Try

            Dim ConnectionString As String = "Provider=ACTOLEDB2.1;Data Source=" & PadFile & ";" & _
                "User ID=" & UserName & ";Password=" & Password & ";"

            Dim dt As System.Data.DataTable = New System.Data.DataTable

            Dim oleConnection As New System.Data.OleDb.OleDbConnection(ConnectionString)
            Dim oledbadapter As New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM Contact", oleConnection)

            oledbadapter.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function Logon() As Boolean
        Dim objCursor As Cursor = Cursor.Current
        Try
            ' The status text is repainted through DoEvents before the blocking Fill, so the user
            ' sees it while the provider connects.
            Cursor.Current = Cursors.WaitCursor
            lblStatus.ForeColor = Color.Navy
            lblStatus.Text = "Logging on. Please wait..."
            Me.Invalidate()
            Application.DoEvents()

            ' Called so that CurrentDatabase and ServerPath are read from the pad file; Logon
            ' discards the string it returns.
            getConnectionString()
            ' The user name is trimmed, but the password is sent exactly as typed.
            ConnectionString = "Provider=ACTOLEDB2.1;Data Source=" & QuoteConnValue(PadFile) & ";" & _
                "User ID=" & QuoteConnValue(UsernameTextBox.Text.Trim) & ";Password=" & QuoteConnValue(PasswordTextBox.Text) & ";"

            ' A fresh table on each attempt keeps rows from an earlier try out of
            ' SupplementalFilePath.
            ACTDatabaseConfig = New System.Data.DataTable

            Dim oleConnection As New System.Data.OleDb.OleDbConnection(ConnectionString)
            Dim oledbadapter As New System.Data.OleDb.OleDbDataAdapter("SELECT ACT_DATABASE_CONFIG.* FROM ACT_DATABASE_CONFIG", oleConnection)

            oledbadapter.Fill(ACTDatabaseConfig)
        Catch ex As System.Data.OleDb.OleDbException
            lblStatus.Text = ex.Message
            System.Windows.Forms.MessageBox.Show("Could not authenticate user. Verify the user name and password, and try again.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("getSQLDataTable: " & ConnectionString & vbCr & vbCr & ex.Message, "Exporter", MessageBoxButtons.OK, MessageBoxIcon.Error)
            lblStatus.ForeColor = Color.Red
            lblStatus.Text = ex.Message
            Return False
        Finally
            ' The cursor is restored on success and on both failure paths.
            Cursor.Current = objCursor
        End Try

        Return True
    End Function

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objScreen As Rectangle = Screen.PrimaryScreen.WorkingArea
        ' Places the form above and left of centre; a 1080 by 1920 working area with a 300 by 400
        ' form gives Top 540-150-100=290 and Left 960-200-200=560.
        Me.Top = (objScreen.Height / 2) - (Me.Height / 2) - 100
        Me.Left = (objScreen.Width / 2) - (Me.Width / 2) - 200
    End Sub

    Private Function getConnectionString() As String
		' With XmlResolver cleared, the reader does not fetch external resources named in the pad
		' file.
		Dim objTextReader As New System.Xml.XmlTextReader(PadFile)
		objTextReader.XmlResolver = Nothing

        Dim strProvider As String = "Provider=ACTOLEDB2.1;"
		Dim strServer As String = String.Empty
		Dim strDB As String = String.Empty
		Dim strUser As String = "User Id=" & UsernameTextBox.Text.Trim & ";"
		Dim strPassword As String = "Password=" & PasswordTextBox.Text.Trim & ";"
		Dim strTimeout As String = "Connect Timeout=30"

        Try
            While objTextReader.Read()
                Select Case objTextReader.NodeType
                    Case System.Xml.XmlNodeType.Element

                        ' Attribute names are matched without regard to case, on any element; a
                        ' later NAME or HOST overrides an earlier one, so the last one wins.
                        While objTextReader.MoveToNextAttribute()
                            System.Console.Write(" " + objTextReader.Name + "='" + objTextReader.Value + "'")
                            Select Case objTextReader.Name.ToUpper
                                Case "NAME"
                                    strDB = "Initial Catalog=" & objTextReader.Value & ";"
                                    CurrentDatabase = objTextReader.Value
                                Case "HOST"
                                    ' Host "SRV" yields "Data Source=SRV\ACT7;", while ServerPath
                                    ' keeps just "SRV" for the share paths.
                                    strServer = "Data Source=" & objTextReader.Value & "\ACT7;"
                                    ServerPath = objTextReader.Value
                                Case "LOCATION"
                                Case "TYPE"
                                Case Else
                            End Select
                        End While
                End Select
            End While

            Return strProvider & strServer & strDB & strUser & strPassword & strTimeout
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("getConnectionString: " & ex.Message, "Exporter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            objTextReader.Close()
        End Try
        ' Reached only after a parse error; fields set before the error keep their values.
        Return String.Empty
    End Function

    Private Shared Function QuoteConnValue(ByVal value As String) As String
        ' Quotes only values containing ; = " or '. So "ab;c" becomes "\"ab;c\"", and a"b becomes
        ' "\"a\"\"b\"" with the inner quote doubled. Plain text and Nothing are returned
        ' unchanged.
        If value Is Nothing OrElse value.IndexOfAny(New Char() {";"c, "="c, """"c, "'"c}) < 0 Then
            Return value
        End If
        Return """" + value.Replace("""", """""") + """"
    End Function
End Class
