' Runs a login dialog that checks a user name and password against a database described by an XML
' pad file, then exposes the resulting connection details to the caller. The constructor fills the
' pad file and user name from the arguments, the stored preferences or the current user's
' registry. OK runs Logon, which first parses the pad file to set CurrentDatabase and ServerPath.
' It then opens an OLE DB connection to authenticate and loads the database configuration table.
' SupplementalFilePath depends on the state that Logon fills in, so it is only meaningful after a
' successful logon.
Imports System.ComponentModel
Imports System.Xml
Imports System.Data.OleDb
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Public Class frmLogin
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' May be Nothing; every use below checks for that before reading or writing preferences.
    ''' </summary>
    Private Preferences As Preferences_StandAlone
    Private PadFile As String = String.Empty
    ''' <summary>
    ''' Set from the pad file's NAME attribute by getConnectionString; empty until Logon runs.
    ''' </summary>
    Public CurrentDatabase As String = String.Empty
    Public ConnectionString As String = String.Empty
    ''' <summary>
    ''' Set from the pad file's HOST attribute and used to build the UNC share path.
    ''' </summary>
    Private ServerPath As String = String.Empty
    ''' <summary>
    ''' Replaced on each Logon with the rows of the database configuration table.
    ''' </summary>
    Private ACTDatabaseConfig As System.Data.DataTable = New System.Data.DataTable

#Region "Properties"
    ''' <summary>
    ''' Tries several sources in turn: the folder next to the configured database file location, the
    ''' UNC share on the host, the stored per-database preference, and finally a folder chosen by
    ''' the user. For example, with CurrentDatabase "Sales" and the config value "C:\Data\file", the
    ''' candidate is "C:\Data\Sales-database files\".
    ''' </summary>
    Public ReadOnly Property SupplementalFilePath() As String
        Get
            Dim folderPath As String = String.Empty
            For Each configRow As DataRow In ACTDatabaseConfig.Rows
                If configRow("DisplayName") = "Database File Location" Then
                    folderPath = System.IO.Path.GetDirectoryName(configRow("ConfigValue").ToString()) & "\" & CurrentDatabase & "-database files\"
                    If System.IO.Directory.Exists(folderPath) Then
                        ' The UNC share is preferred over the local folder, but this check only
                        ' runs once the local folder exists.
                        If System.IO.Directory.Exists("\\" & ServerPath & "\" & CurrentDatabase & "-database files\") Then
                            Return "\\" & ServerPath & "\" & CurrentDatabase & "-database files\"
                        End If
                        Return folderPath
                    End If
                End If
            Next
            folderPath = "\\" & ServerPath & "\" & CurrentDatabase & "-database files\"
            If System.IO.Directory.Exists(folderPath) Then
                Return folderPath
            Else
                If Preferences IsNot Nothing Then
                    ' The preference key includes the database name, so each database remembers
                    ' its own folder.
                    If Preferences.GetValue("SuppFolderPath." & CurrentDatabase) <> String.Empty Then
                        Return Preferences.GetValue("SuppFolderPath." & CurrentDatabase)
                    End If
                End If
                MessageBox.Show("Could not find the supplimental folder path. Please locate it on the next window.", "Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Using folderDialog As FolderBrowserDialog = New FolderBrowserDialog
                folderDialog.Description = "Select the supplimental files folder"
                folderDialog.RootFolder = Environment.SpecialFolder.MyComputer
                folderDialog.ShowNewFolderButton = False
                Dim result As System.Windows.Forms.DialogResult = folderDialog.ShowDialog()
                If result = System.Windows.Forms.DialogResult.OK Then
                    If Preferences IsNot Nothing Then
                        ' Saved so that later calls find it through the preference lookup without
                        ' showing the dialog again. The UNC check is still tried first.
                        Preferences.SetValue("SuppFolderPath." & CurrentDatabase, folderDialog.SelectedPath)
                    End If
                    Return folderDialog.SelectedPath
                Else
                    ' A cancelled dialog returns an empty string and stores nothing.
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
            Return txtUser.Text
        End Get
        Set(ByVal value As String)
            txtUser.Text = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return txtPassword.Text
        End Get
        Set(ByVal value As String)
            txtPassword.Text = value
        End Set
    End Property
#End Region

#Region "Create new instance of login component and initialize"
    ''' <summary>
    ''' The user name comes from the argument, then the "Lastusr" preference, then the registry. The
    ''' pad file comes from the argument, then the registry.
    ''' </summary>
    Public Sub New(ByVal Preferences As Preferences_StandAlone, ByVal PadFile As String, ByVal Lastusr As String)
        InitializeComponent()
        Me.Preferences = Preferences
        Me.PadFile = PadFile

        Try
            If Me.Preferences IsNot Nothing Then
                If Lastusr = String.Empty Then ' keep set lastusr
                    Lastusr = Me.Preferences.GetValue("Lastusr")
                End If

                Dim Lastpw As String = Me.Preferences.GetValue("Lastpw")

                If Lastusr <> String.Empty Then
                    Lastusr = Lastusr
                End If
                If Lastpw <> String.Empty Then
                    Lastpw = Lastpw
                End If
            End If
            ' Registry failures are ignored here so that the text boxes are still filled from
            ' whatever values were found.
            Try
                If Me.PadFile = String.Empty Then
                    ' CStr turns a missing registry key into an empty string.
                    Me.PadFile = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & "Software\ACT\", "LastDBFileused", ""))
                End If

                ' Get the last user name from the registry 
                If Lastusr = String.Empty Then
                    Lastusr = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & "Software\ACT\", "LastUser", ""))
                End If
            Catch ex As Exception
            End Try
            Me.txtUser.Text = Lastusr
            ' Only the bare file name is shown; the full path stays in PadFile.
            Me.txtDBName.Text = System.IO.Path.GetFileNameWithoutExtension(Me.PadFile)
        Catch ex As Exception
            ' Errors are logged rather than thrown, so the form is still constructed.
            LogError.Write(ex, "frmLogin:New")
        End Try

    End Sub
#End Region

#Region "Hide behind file dialog"
    Private Sub Me_Activated() Handles Me.Activated
        ' Puts the caret on the first empty field, so a remembered user only needs to type the
        ' password.
        If Me.txtUser.Text = String.Empty Then
            Me.txtUser.Focus()
        Else
            Me.txtPassword.Focus()
        End If
    End Sub
#End Region

#Region "Ok"
    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOK.Click
        Try
            ' The dialog closes with OK only on success. Logon shows its own message and returns
            ' False, which leaves the form open for another try.
            If Logon() = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact")
        End Try
    End Sub
#End Region

#Region "Persist Preference"
    Private Function xxxxgetACTContactTable(ByVal PadFile As String, ByVal UserName As String, ByVal Password As String) As System.Data.DataTable
        Try
            ' setup connection string
            Dim tempConnectionString As String = "Provider=ACTOLEDB2.1;Data Source=" & PadFile & _
                ";User ID=" & UserName & ";Password=" & Password & ";"
            Dim dt As System.Data.DataTable = New System.Data.DataTable

            ' obtain data table from ACT
            Dim adapt1 As OleDbDataAdapter
            Dim ACTConn As OleDbConnection = New OleDbConnection(tempConnectionString)
            adapt1 = New OleDbDataAdapter("SELECT * FROM Contact", ACTConn)
            adapt1.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Logon"
    ''' <summary>
    ''' getConnectionString is called for its side effects on CurrentDatabase and ServerPath; its
    ''' return value is not used. The connection string kept in ConnectionString is built
    ''' separately, and opening that connection is the actual credential check.
    ''' </summary>
    Private Function Logon() As Boolean
        Dim myCursor As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor
            Invalidate()
            ' Lets the wait cursor and the repaint show before the blocking Open call.
            Application.DoEvents()

            getConnectionString()
            Dim builder As OleDbConnectionStringBuilder = New OleDbConnectionStringBuilder
            builder.Provider = "ACTOLEDB2.1"
            builder.DataSource = Me.PadFile
            ' The builder quotes values as needed, so a password containing ';' or '=' stays
            ' intact.
            builder("User ID") = Me.txtUser.Text.Trim
            builder("Password") = Me.txtPassword.Text
            ConnectionString = builder.ConnectionString
            ' A fresh table keeps rows from an earlier failed or repeated attempt from piling up.
            ACTDatabaseConfig = New System.Data.DataTable
            Using connection As OleDbConnection = New OleDbConnection(ConnectionString)
                ' login
                connection.Open() ' Will throw an OleDbException if there are security issues
                Using adapter As OleDbDataAdapter = New OleDbDataAdapter("SELECT ACT_DATABASE_CONFIG.* FROM ACT_DATABASE_CONFIG", connection)
                    adapter.Fill(ACTDatabaseConfig)
                End Using
            End Using
        Catch ex1 As OleDbException
            ' An OleDbException is treated as a credential failure; any other exception shows its
            ' raw message instead.
            LogError.Write(ex1, "getSQLDataTable: " & ConnectionStringForLog())
            MessageBox.Show("Could not authenticate user. Verify the user name and password, and try again." & _
                    vbCr + vbCr, "Impact Reports", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Catch ex As Exception
            LogError.Write(ex, "getSQLDataTable: " & ConnectionStringForLog())
            MessageBox.Show(ex.Message)
            Return False
        Finally
            ' Restored in every outcome, including both failure returns.
            Cursor.Current = myCursor
        End Try
        Return True
    End Function

    ' Connection string without the password, for the error log
    Private Function ConnectionStringForLog() As String
        Try
            Dim logBuilder As OleDbConnectionStringBuilder = New OleDbConnectionStringBuilder(ConnectionString)
            logBuilder.Remove("Password")
            Return logBuilder.ConnectionString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
#End Region

#Region "Cancel"
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "On Load frmLogin - Center the form"
    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Center the form on the screen
        '
        Dim rect As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
        '
        Me.Top = CInt((rect.Height / 2) - (Me.Height / 2) - 100)
        ' The offsets move the form up and left of centre. With a 1920x1040 working area and a
        ' 400x300 form, Top = 520-150-100 = 270 and Left = 960-200-200 = 560.
        Me.Left = CInt((rect.Width / 2) - (Me.Width / 2) - 200)
    End Sub
#End Region

#Region "Get Connection String for Report Writer"
    ''' <summary>
    ''' Walks every element in the pad file and reads its attributes. Attribute names are matched
    ''' without regard to case, and a later NAME or HOST overwrites an earlier one.
    ''' </summary>
    Friend Function getConnectionString() As String
        Dim xmlTxtReader As XmlTextReader = New XmlTextReader(Me.PadFile)
        ' Setting no resolver keeps the reader from fetching external DTDs or entities referenced
        ' by the file.
        xmlTxtReader.XmlResolver = Nothing

        Dim Connstring As String = "Provider=ACTOLEDB2.1;"

        Dim DataSource As String = String.Empty
        Dim InitialCatalog As String = String.Empty
        Dim ExtendedProperties As String = String.Empty

        Dim username As String = "User Id=" & Me.txtUser.Text.Trim() & ";"
        ' The password goes through a builder so it is quoted the same way as in Logon.
        Dim pwBuilder As OleDbConnectionStringBuilder = New OleDbConnectionStringBuilder
        pwBuilder("Password") = Me.txtPassword.Text
        Dim pw As String = pwBuilder.ConnectionString & ";"
        Dim timeout As String = "Connect Timeout=30"

        Try
            While xmlTxtReader.Read
                Select Case xmlTxtReader.NodeType
                    Case XmlNodeType.Element
                        While xmlTxtReader.MoveToNextAttribute
                            Console.Write(" " & xmlTxtReader.Name & "='" & xmlTxtReader.Value & "'")
                            Select Case xmlTxtReader.Name.ToUpper
                                Case "NAME"
                                    InitialCatalog = "Initial Catalog=" & xmlTxtReader.Value & ";"
                                    Me.CurrentDatabase = xmlTxtReader.Value
                                Case "HOST"
                                    ' A fixed instance name is appended to the host, so HOST "SRV"
                                    ' gives "Data Source=SRV\ACT7;".
                                    DataSource = "Data Source=" & xmlTxtReader.Value & "\ACT7;"
                                    Me.ServerPath = xmlTxtReader.Value
                                Case "LOCATION"
                                    Dim xx As String = String.Empty
                                Case "TYPE"
                                Case Else
                                    Dim x As String = String.Empty
                            End Select
                        End While
                End Select
            End While
            ' With NAME "Sales" and HOST "SRV", the parts join in order as provider, data source,
            ' "Initial Catalog=Sales;", user, password and a 30-second timeout.
            Return Connstring & DataSource & InitialCatalog & username & pw & timeout
        Catch ex As Exception
            LogError.Write(ex, "getConnectionString")
        Finally
            ' The file is closed whether or not parsing succeeded. After a logged error the
            ' function falls through to return an empty string.
            xmlTxtReader.Close()
        End Try
        Return String.Empty
    End Function
#End Region

End Class
