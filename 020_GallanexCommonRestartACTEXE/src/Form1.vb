' Restarts the ACT! desktop program after its processes have exited, doing all the work while the
' invisible form is being constructed. The constructor polls IsRunning for ACTSage and then ACT!
' once a second. It then resets add-on state through DeleteDependentDLLFile and prunes superseded
' Gallanex add-on DLLs through CleanUpOldDLLFiles. Finally it either launches the first ACT
' executable it can locate or, if a wait timed out, asks the user to restart by hand. Form1_Load
' closes the form as soon as it loads, so the program exits once that work is done.
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Public Class Form1

    ''' <summary>
    ''' All work runs here, before the form is shown; with Opacity 0 and Form1_Load closing it, no
    ''' window appears apart from message boxes.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Opacity = 0

        ' Stays True unless a wait below gives up; it decides between relaunching ACT! and asking
        ' the user to do it.
        Dim blnCloseFormFirst As Boolean = True
        Dim i As Integer = 0
        While IsRunning("ACTSage")
            Thread.Sleep(1000)
            i = i + 1
            ' The check follows the increment, so each loop gives up after 1001 one-second sleeps,
            ' roughly 17 minutes, for each process name in turn.
            If i > 1000 Then
                blnCloseFormFirst = False
                Exit While
            End If
        End While
        Dim j As Integer = 0
        While IsRunning("ACT!")
            Thread.Sleep(1000)
            j = j + 1
            If j > 1000 Then
                blnCloseFormFirst = False
                Exit While
            End If
        End While

        ' Both cleanups run even when a wait timed out and ACT! may still be running.
        Me.DeleteDependentDLLFile()
        Me.CleanUpOldDLLFiles()

        If blnCloseFormFirst Then
            Dim strACTEXEPath As String = String.Empty
            Dim objPath As RegistryKey

            ' strACTEXEPath starts empty, so the first File.Exists test fails and the registry
            ' value is always tried first; each later step runs only while no existing file has
            ' been found.
            objPath = Registry.LocalMachine.OpenSubKey("SOFTWARE\ACT\Install", False)

            'Try to get install path from the registry
            If File.Exists(strACTEXEPath) = False Then
                'Try the ACT 2K5 Key
                If objPath IsNot Nothing Then strACTEXEPath = objPath.GetValue("InstallPath", String.Empty) + "ACT!.exe"
            End If

            'Try to get install path from the registry
            If File.Exists(strACTEXEPath) = False Then
                objPath = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\ACT\Install", False)
                'Try the ACT 2K5 Key
                If objPath IsNot Nothing Then strACTEXEPath = objPath.GetValue("InstallPath", String.Empty) + "ACT!.exe"
            End If

            If File.Exists(strACTEXEPath) = False Then
                strACTEXEPath = "C:\Program Files (x86)\ACT\Act for Windows\ACT!.exe"
            End If

            'Try the ACT 2K7 Path
            If File.Exists(strACTEXEPath) = False Then
                strACTEXEPath = "C:\Program Files\ACT\Act for Windows\ACT!.exe"
            End If

            If File.Exists(strACTEXEPath) = False Then
                strACTEXEPath = "C:\Program Files (x86)\ACT\Act for Web\ACT!.exe"
            End If

            If File.Exists(strACTEXEPath) = False Then
                strACTEXEPath = "C:\Program Files\ACT\Act for Web\ACT!.exe"
            End If

            ' ACTSage.exe is tried only when no ACT!.exe was found anywhere, first under the
            ' InstallPath of objPath as last assigned, then in the fixed folders.
            If File.Exists(strACTEXEPath) = False Then
                If objPath IsNot Nothing Then
                    strACTEXEPath = objPath.GetValue("InstallPath", String.Empty) + "ACTSage.exe"
                End If

                If File.Exists(strACTEXEPath) = False Then
                    objPath = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\ACT\Install", False)
                    If objPath IsNot Nothing Then
                        strACTEXEPath = objPath.GetValue("InstallPath", String.Empty) + "ACTSage.exe"
                    End If
                End If

                If File.Exists(strACTEXEPath) = False Then
                    strACTEXEPath = "C:\Program Files (x86)\ACT\Act for Windows\ACTSage.exe"
                End If

                'Try the ACT 2K7 Path
                If File.Exists(strACTEXEPath) = False Then
                    strACTEXEPath = "C:\Program Files\ACT\Act for Windows\ACTSage.exe"
                End If
            End If

            ' If nothing exists at any location, nothing is launched and no message is shown.
            If File.Exists(strACTEXEPath) Then
                Process.Start(strACTEXEPath)
            End If
        Else
            MessageBox.Show("Please restart ACT! manually.", "Restart ACT!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Close()
    End Sub
    ''' <summary>
    ''' Compares against Process.ProcessName, which carries no .exe extension, so callers pass names
    ''' like ACT! rather than ACT!.exe; case is ignored by upper-casing both sides. Exceptions from
    ''' enumerating processes propagate to the caller.
    ''' </summary>
    Public Shared Function IsRunning(ByVal sProcess As String) As Boolean
        Try
            Dim MyProcesses As Process() = Process.GetProcesses()
            Dim i As Integer = 0
            While i < MyProcesses.Length
                Dim MyProcess As Process = MyProcesses(i)
                If MyProcess.ProcessName.ToUpper = sProcess.ToUpper Then
                    Return True
                End If
                i = i + 1
            End While
            Return False
        Catch ex As System.Exception
            Throw (ex)
        End Try
    End Function

    Private Sub DeleteDependentDLLFile()
        Try
            Const actFileDescriptionEXE As String = "act!.exe"
            ' Removing every Plugins substring from the startup path reaches the ACT folder above
            ' it, e.g. C:\ACT\Act for Windows\Plugins becomes C:\ACT\Act for Windows\ before
            ' act!.exe is appended. If that file is absent, no prompt is shown and deletion goes
            ' ahead.
            If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath.Replace("Plugins", "") + actFileDescriptionEXE) Then
                ' Major version 17 always prompts. Other versions prompt when major is above
                ' 16, or is 16 with minor at least 1, e.g. 16.1, 18.0 or 18.2. Version 16.0 deletes
                ' without asking. No is the default button.
                If System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.StartupPath.Replace("Plugins", "") + actFileDescriptionEXE).FileMajorPart = 17 Then
                    ' Answering No, or accepting the default button, leaves every file untouched
                    ' and skips MachineConfigUpdater.
                    If MessageBox.Show("Reset all add-ons in act! add-on manager?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.DefaultDesktopOnly) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                Else
                    If System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.StartupPath.Replace("Plugins", "") + actFileDescriptionEXE).FileMajorPart > 16 OrElse (System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.StartupPath.Replace("Plugins", "") + actFileDescriptionEXE).FileMajorPart = 16 AndAlso System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.StartupPath.Replace("Plugins", "") + actFileDescriptionEXE).FileMinorPart >= 1) Then
                        'for act 15.1 and exe version 16.1
                        If MessageBox.Show("Reset all add-ons in act! add-on manager?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.DefaultDesktopOnly) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' The major version of the calling assembly, here this program's own, names the
            ' per-version AppData folder, e.g. 20 gives ACT\ACT for Windows 20\DependentDlls.xml.
            Dim actFileVersion As Integer = Reflection.Assembly.GetCallingAssembly.GetName.Version.Major
            Dim actFileDescription As String = actFileVersion.ToString()
            Dim destPathAPPDATA As String = String.Empty
            destPathAPPDATA = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\ACT\" + "ACT for Windows " + actFileDescription + "\DependentDlls.xml"
            If System.IO.File.Exists(destPathAPPDATA) Then
                System.IO.File.Delete(destPathAPPDATA)
            End If
            destPathAPPDATA = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\ACT\" + "ACT for Web\DependentDlls.xml"
            If System.IO.File.Exists(destPathAPPDATA) Then
                System.IO.File.Delete(destPathAPPDATA)
            End If

            destPathAPPDATA = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\ACT\" + "ACT Data\DependentDlls.xml"
            If System.IO.File.Exists(destPathAPPDATA) Then
                System.IO.File.Delete(destPathAPPDATA)
            End If

            ' Both install locations are checked independently, so the updater may be started
            ' twice; Process.Start does not wait for it to finish.
            If System.IO.File.Exists("C:\Program Files\ACT\Act for Windows\MachineConfigUpdater.exe") Then
                Process.Start("C:\Program Files\ACT\Act for Windows\MachineConfigUpdater.exe")
            End If

            If System.IO.File.Exists("C:\Program Files (x86)\ACT\Act for Windows\MachineConfigUpdater.exe") Then
                Process.Start("C:\Program Files (x86)\ACT\Act for Windows\MachineConfigUpdater.exe")
            End If

        Catch ex As Exception
            ' Any failure ends the method at that step, leaving later files and the updater
            ' untouched, and is only reported.
            MessageBox.Show(ex.Message, "Starter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The add-ons carry their version in the file name (Gallanex.Common.Views.v10.dll). A DLL is old
    ''' once the same name with a higher version (Gallanex.Common.Views.v12.dll) sits beside it in the
    ''' Plugins folder, where this program runs; old ones are deleted. A file that can't be deleted stays.
    ''' </summary>
    Private Sub CleanUpOldDLLFiles()
        Try
            ' Group 1 is the base name and group 2 the version digits; the greedy name part
            ' backtracks to the last .v<digits> before .dll, so Gallanex.Common.Views.v10.dll
            ' gives Gallanex.Common.Views and 10.
            Dim versioned As New System.Text.RegularExpressions.Regex("^(Gallanex\..+)\.v(\d+)\.dll$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim newest As New Dictionary(Of String, Integer)
            ' Only the top level of the startup folder is searched, and the same list feeds both
            ' passes.
            Dim files As String() = Directory.GetFiles(System.Windows.Forms.Application.StartupPath, "*.dll")
            For Each sFile As String In files
                Dim m = versioned.Match(Path.GetFileName(sFile))
                If m.Success Then
                    ' Upper-casing makes names that differ only in case share one entry.
                    Dim sName As String = m.Groups(1).Value.ToUpper
                    ' A digit run too large for Integer makes CInt throw, which the outer Catch
                    ' reports; in this pass that skips all deletions.
                    Dim iVersion As Integer = CInt(m.Groups(2).Value)
                    ' The first pass keeps the highest version per name, e.g. v10 then v12 leaves
                    ' 12.
                    If Not newest.ContainsKey(sName) OrElse newest(sName) < iVersion Then newest(sName) = iVersion
                End If
            Next
            For Each sFile As String In files
                Dim m = versioned.Match(Path.GetFileName(sFile))
                ' The key is always present, since the first pass recorded every matching name; a
                ' file equal to the highest version is kept, so only strictly lower versions are
                ' deleted.
                If m.Success AndAlso CInt(m.Groups(2).Value) < newest(m.Groups(1).Value.ToUpper) Then
                    Try
                        ' A failed delete is ignored so the remaining files are still processed.
                        File.Delete(sFile)
                    Catch ex As Exception
                    End Try
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Starter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
