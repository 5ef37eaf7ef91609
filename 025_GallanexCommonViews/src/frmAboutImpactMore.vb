' Shows a secondary about dialog that lists every assembly loaded in the current application
' domain, with its file version and location, in a grid, plus buttons for diagnostic tools. The
' constructor stores the host objects and preferences. When no preferences are passed, it builds
' Preferences_Impact from the user's documents folder and, if the framework is logged on, from the
' workgroup path and current database. The "IsRegistered:adxLoader.dll" preference drives the Word
' add-in button: only the exact value "FALSE" counts as unregistered, both in the constructor and
' after each click. RefreshList runs on Load and rebuilds the grid's DataSet from scratch each
' time.
Imports System.Reflection

Partial Public Class frmAboutImpactMore
    Inherits Classes.CustomControls.FormGallanex

#Region "Declarations"
    ''' <summary>
    ''' Replaced with a new DataSet on every RefreshList call, so rows never accumulate across
    ''' refreshes.
    ''' </summary>
    Private gridDataSource As DataSet
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesMemory As Gallanex.Common.Classes.Preferences_Memory
    Private Preferences As Classes.Preferences_Impact
#End Region

#Region "Forms"

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesMemory As Classes.Preferences_Memory, ByVal Preferences As Classes.Preferences_Impact)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesMemory = PreferencesMemory
        Me.Preferences = Preferences

        ' uiBtnMemory_Click passes PreferencesMemory on to the memory form, so the button is
        ' hidden when there is nothing to pass.
        If Me.PreferencesMemory Is Nothing Then
            Me.uiBtnMemory.Visible = False
        End If
        If Me.Preferences Is Nothing Then
            Dim currentDatabase As String
            Dim workgroupPath As String = String.Empty
            currentDatabase = String.Empty
            ' When not logged on, the workgroup path and database name stay empty strings for the
            ' new preferences object.
            If Me.HostFramework.IsLoggedOn = True Then
                workgroupPath = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                currentDatabase = Me.HostFramework.CurrentDatabase
            End If
            Me.Preferences = New Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", workgroupPath, currentDatabase)
            Me.Preferences.CurrentDatabaseName = currentDatabase
        End If

        ' Any value other than exactly "FALSE" shows the Unregister caption.
        If Me.Preferences.GetValue("IsRegistered:adxLoader.dll") = "FALSE" Then
            uiBtnWordAddon.Text = "      Register        Word-Addon"
        Else
            uiBtnWordAddon.Text = "      UNRegister        Word-Addon"
        End If
        ' Any failure reading OS information is swallowed, so the labels keep their designer text.
        Try
            lblOSVerions.Text = Utilities.OSInfo.OSVersionString
            If Utilities.OSInfo.GetIsOSServer = True Then
                lblServer.Text = "Server MODE"
            Else
                lblServer.Text = "Workstation MODE"
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AboutFormMore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshList()
    End Sub
    Private Sub RefreshList()
        Try
            gridDataSource = New DataSet

            Dim dtcomponents As DataTable
            dtcomponents = New DataTable("Components")
            dtcomponents.Columns.Add("Name", GetType(String))
            dtcomponents.Columns.Add("Version", GetType(String))
            dtcomponents.Columns.Add("location", GetType(String))
            gridDataSource.Tables.Add(dtcomponents)

            Dim _AssemblyName As String, _Version As String, _Location As String
            ' Each assembly gets its own Try, so one failing assembly is skipped without stopping
            ' the rest of the list.
            For Each oAssm As Assembly In AppDomain.CurrentDomain.GetAssemblies
                Try
                    _AssemblyName = oAssm.GetName.Name
                    _Version = String.Empty
                    _Location = String.Empty
                    ' An assembly loaded from memory has no file on disk. For it, the runtime
                    ' version and full display name stand in for the file version and path.
                    If IO.File.Exists(oAssm.Location) = True Then
                        _Version = System.Diagnostics.FileVersionInfo.GetVersionInfo(oAssm.Location).FileVersion
                        _Location = oAssm.Location
                    Else
                        _Version = oAssm.ImageRuntimeVersion
                        _Location = oAssm.FullName
                    End If
                    ' FileVersionInfo.FileVersion can be Nothing when the file has no version
                    ' resource, and the row gets an empty string instead.
                    If _Version = Nothing Then _Version = String.Empty
                    dtcomponents.Rows.Add(_AssemblyName, _Version, _Location)
                Catch ex As Exception
                    ' Dynamic assemblies throw this message when Location is read. They are left
                    ' out of the list without being logged; any other error is logged.
                    If ex.Message <> "The invoked member is not supported in a dynamic assembly." Then
                        Gallanex.Common.Utilities.LogError.Write(ex, "")
                    End If
                End Try
            Next

            ' Binding happens only after every row is added, so the grid shows the complete table
            ' at once.
            GridEX1.SetDataBinding(gridDataSource, "Components")

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "")
        End Try
    End Sub


#End Region

#Region "Control events"
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    Private Sub chkACTAssemblies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshList()
    End Sub

    ''' <summary>
    ''' Writes a UTF-16 little-endian .udl file. It holds the FF FE byte order mark, then the
    ''' "[oledb]" header and comment line, then the connection string. The file number 1 is fixed,
    ''' so no other file may hold that number while this runs.
    ''' </summary>
    Private Sub CreateUDL(ByVal TestUDLFile As String, ByVal ConnectionString As String)
        ' Create .udl file.
        FileOpen(1, TestUDLFile, OpenMode.Binary, OpenAccess.Write)
        Try
            ' Byte Order Mark (BOM).
            FilePut(1, CByte(&HFF), 1)
            ' The explicit positions 1 and 2 place the BOM at the start of the file. The FilePut
            ' calls without a record number then continue from the current position, right after
            ' it.
            FilePut(1, CByte(&HFE), 2)
            ' Data.
            Dim ASCIIValues As [Byte]()
            Dim UnicodeString As String = "[oledb]" & vbCrLf
            ASCIIValues = System.Text.Encoding.Unicode.GetBytes(UnicodeString)
            ' ArrayIsDynamic:=False writes only the raw bytes, with no array descriptor before
            ' them, so the file stays plain text.
            FilePut(1, ASCIIValues, ArrayIsDynamic:=False, StringIsFixedLength:=False)
            UnicodeString = "; Everything after this line is an OLE DB initstring" & vbCrLf
            ASCIIValues = System.Text.Encoding.Unicode.GetBytes(UnicodeString)
            FilePut(1, ASCIIValues, ArrayIsDynamic:=False, StringIsFixedLength:=False)
            UnicodeString = ConnectionString
            ASCIIValues = System.Text.Encoding.Unicode.GetBytes(ConnectionString)
            FilePut(1, ASCIIValues, ArrayIsDynamic:=False, StringIsFixedLength:=False)
        Finally
            ' Closing in Finally releases file number 1 even when a write fails.
            FileClose(1)
        End Try
    End Sub

    Private Sub uiBtnDataLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDataLink.Click
        Try

            Dim TestUDLFile As String = System.IO.Path.GetTempPath & "ACTOLEDB.UDL"
            ' The old file is removed first so the new one starts empty.
            If System.IO.File.Exists(TestUDLFile) = True Then System.IO.File.Delete(TestUDLFile)

            CreateUDL(TestUDLFile, Me.HostFramework.CurrentACTOLEDB2)
            ' Opens the .udl through its shell file association, so whatever program is registered
            ' for that extension shows the connection.
            System.Diagnostics.Process.Start(TestUDLFile)

        Catch ex As Exception
            ' Any failure is shown to the user and also logged.
            MessageBox.Show(ex.Message, "ACTOLEDB", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtntestOLE_Click")
        End Try
    End Sub
    Private Sub uiBtnMemory_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnMemory.Click
        Dim frm As New frmAboutImpactMemoryUsage(Me.HostApplication, Me.HostFramework, Me.PreferencesMemory)
        frm.ShowDialog()
    End Sub
    Private Sub uiBtnSysInfo_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnSysInfo.Click
        Try
            ' If the tool cannot be started, nothing is reported.
            Process.Start("MSInfo32.exe")
        Catch
        End Try
    End Sub
    Private Sub uiBtnCulture_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnCulture.Click
        Dim frm As New frmAboutImpactCulture(Me.HostApplication, Me.HostFramework, Me.Preferences)
        frm.ShowDialog()
    End Sub
    Private Sub uiBtnWordAddon_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnWordAddon.Click
        ' Same rule as the constructor: anything but "FALSE" means the add-in is currently
        ' registered, so this click unregisters it. The flag changes only when the call succeeds
        ' (both log their own errors and return False).
        If Preferences.GetValue("IsRegistered:adxLoader.dll") = "FALSE" Then
            If Utilities.Computer.RegisterDLL(Application.StartupPath & "\Plugins\adxLoader.dll", False) Then Preferences.SetValue("IsRegistered:adxLoader.dll", "TRUE")
        Else
            If Utilities.Computer.UnRegisterDLL(Application.StartupPath & "\Plugins\adxLoader.dll", False) Then Preferences.SetValue("IsRegistered:adxLoader.dll", "FALSE")
        End If
        ' The flag is read again after the attempt, so the caption matches the stored state
        ' whether or not the call succeeded.
        If Preferences.GetValue("IsRegistered:adxLoader.dll") = "FALSE" Then
            uiBtnWordAddon.Text = "      Register        Word-Addon"
        Else
            uiBtnWordAddon.Text = "      UNRegister        Word-Addon"
        End If
    End Sub
#End Region
End Class
