' Lets the user pick diagnostic levels and a safe-mode switch, each held as the presence of a
' marker file in one folder under the user's Personal folder. On load, the three paths are built
' and any existing file checks its matching option. On OK, all three files are deleted and only
' the ones whose options are checked are recreated with a single text line, so the files on disk
' always match the dialog after it is confirmed. Cancel closes without touching the files.
Imports System.IO

Public Class frmDiagLevel
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    Private _sLogErrorFileNameAndPath As String = String.Empty
    Friend Property sSafeModeFileNameAndPath() As String
        Get
            Return _sSafeModeFileNameAndPath
        End Get
        Set(ByVal Value As String)
            _sSafeModeFileNameAndPath = Value
        End Set
    End Property
    Friend Property sLogErrorFileNameAndPath() As String
        Get
            Return _sLogErrorFileNameAndPath
        End Get
        Set(ByVal Value As String)
            _sLogErrorFileNameAndPath = Value
        End Set
    End Property
    Private _sDisplayErrorFileNameAndPath As String = String.Empty
    Friend Property sDisplayErrorFileNameAndPath() As String
        Get
            Return _sDisplayErrorFileNameAndPath
        End Get
        Set(ByVal Value As String)
            _sDisplayErrorFileNameAndPath = Value
        End Set
    End Property
    Private _sSafeModeFileNameAndPath As String = String.Empty

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All three paths share the same folder, which uscrOK relies on when it creates the
        ' directory only once.
        sLogErrorFileNameAndPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V5\\" + "LogErrors.txt"
        sDisplayErrorFileNameAndPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V5\\" + "DisplayErrors.txt"
        sSafeModeFileNameAndPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V5\\" + "SafeMode.txt"
        rad1.Text = "Level 1 - diagnostics"
        rad2.Text = "Level 2 - Log errors into: " + sLogErrorFileNameAndPath
        rad3.Text = "Level 3 - Interupt ACT! to display all 'Unanticipated Anomalies' messages."
        If System.IO.File.Exists(sLogErrorFileNameAndPath) Then
            rad2.Checked = True
        End If
        ' This runs after the rad2 check, so if both files exist, rad3 is the last option set.
        If System.IO.File.Exists(sDisplayErrorFileNameAndPath) Then
            rad3.Checked = True
        End If
        If System.IO.File.Exists(sSafeModeFileNameAndPath) Then
            chkSafeMode.Checked = True
        End If
    End Sub

    Private Sub uibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnOK.Click
        ' The directory must exist before File.Delete and StreamWriter. File.Delete throws for a
        ' missing folder, but does nothing for a missing file.
        Directory.CreateDirectory(Path.GetDirectoryName(sLogErrorFileNameAndPath))
        ' Clearing all three first means an option that is now unchecked leaves no file behind.
        System.IO.File.Delete(sLogErrorFileNameAndPath)
        System.IO.File.Delete(sDisplayErrorFileNameAndPath)
        System.IO.File.Delete(sSafeModeFileNameAndPath)
        If rad2.Checked Then
            ' Only the file's existence matters to the load logic; the header line written here is
            ' not read back.
            Dim writer As StreamWriter = New StreamWriter(sLogErrorFileNameAndPath)
            writer.WriteLine("Gallanex COmputing Error Log File")
            writer.Close()
        End If
        If rad3.Checked Then
            Dim writer As StreamWriter = New StreamWriter(sDisplayErrorFileNameAndPath)
            writer.WriteLine("Gallanex COmputing Error Log File")
            writer.Close()
        End If
        If chkSafeMode.Checked Then
            Dim writer As StreamWriter = New StreamWriter(sSafeModeFileNameAndPath)
            writer.WriteLine("Gallanex Computing safe mode file")
            writer.Close()
        End If
        ' The form closes only after every write above has finished; an exception in any write
        ' leaves it open.
        Me.Close()
    End Sub

    Private Sub uibtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnCancel.Click
        Me.Close()
    End Sub
End Class
