' Backs up and restores the add-on's settings folder as a zip under the host's workgroup path, and
' defines shared events that views and tabs raise so subscribers can react to, or cancel, steps in
' a view's life. BackupImpactSettings hands the work to a BackgroundWorker. Its DoWork handler
' waits for the backup zip to be free, zips the Gallanex folder, then copies the zip into Layouts
' when the database is not a subscriber. The completion handler logs any error. The Raise
' functions fire a shared event and return the Cancel flag that handlers may set.
Imports Act.Framework

''' <summary>
''' Zips the add-on's settings folder under the workgroup path into
''' Backup\Gallanex.UI.Impact.v4.zip. On non-subscriber databases it also copies that zip into
''' the shared Layouts folder.
''' </summary>
Public Class Backup
    Public Shared Sub BackupImpactSettings(ByVal HostFramework As ActFramework)
        Try
            ' Because this constant is True, only the BackgroundWorker branch runs; the thread
            ' branch is compiled but never reached.
            Const runProcessAsync As Boolean = True
            If runProcessAsync Then
                Dim bwBack As New System.ComponentModel.BackgroundWorker
                bwBack.WorkerReportsProgress = False
                bwBack.WorkerSupportsCancellation = False
                AddHandler bwBack.DoWork, AddressOf BackupSettings
                AddHandler bwBack.RunWorkerCompleted, AddressOf BackupSettingsCompleted
                ' HostFramework travels as e.Argument and is read back in DoWork. RunWorkerAsync
                ' returns at once, so the caller carries on before the zip exists. Errors raised
                ' in the worker never reach this Try block.
                bwBack.RunWorkerAsync(HostFramework)
            Else
                Dim threadBack As New Threading.Thread(AddressOf BackupSettings)
                threadBack.IsBackground = True
                threadBack.SetApartmentState(Threading.ApartmentState.STA)
                threadBack.Start(HostFramework)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Shared Sub BackupSettingsCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' An exception thrown inside DoWork is caught by the BackgroundWorker and arrives here as
        ' e.Error instead of reaching the caller, so logging is the only trace of a failed backup.
        If e.Error IsNot Nothing Then
            Gallanex.Common.Utilities.LogError.Write(e.Error, "BackupSettings")
        End If
        CType(sender, System.ComponentModel.BackgroundWorker).Dispose()
    End Sub

    Public Shared Sub BackupSettings(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim HostFramework As ActFramework = e.Argument
            Dim ImpactZipLayouts As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v4.zip"
            Dim ImpactZipBackup As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\Gallanex.UI.Impact.v4.zip"
            Dim DeleteSuccessful As Boolean = True
            Dim Count As Integer = 0
            ' Polls once a second while the backup zip is in use. Count exceeds 1000 after the
            ' 1001st sleep, roughly 17 minutes, and the backup is then skipped entirely.
            While Gallanex.Common.Utilities.Computer.FileInUse(ImpactZipBackup)
                Threading.Thread.Sleep(1000)
                Count += 1
                If Count > 1000 Then
                    DeleteSuccessful = False
                    Exit While
                End If
            End While

            If DeleteSuccessful = True Then
                ' Zips the whole Workgroup\Gallanex\ folder into the Backup path; a False result
                ' shows the message and leaves Layouts untouched.
                If Not Gallanex.Common.Utilities.Zip.ZipUtil.ZipFiles(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\", ImpactZipBackup, String.Empty) Then
                    MessageBox.Show("The backup and sync zip files have NOT been saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    If Not HostFramework.ActDatabase.IsSubscriber Then
                        ' Overwrite is True, so any earlier Layouts copy is replaced. On
                        ' subscriber databases only the Backup copy is written.
                        IO.File.Copy(ImpactZipBackup, ImpactZipLayouts, True)
                    End If
                End If
            End If

            CType(sender, System.ComponentModel.BackgroundWorker).Dispose() ' Added 04.11.2016
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Synchronous variant that runs on the caller's thread, does not wait for the backup zip to be
    ''' free, and rethrows any exception to the caller.
    ''' </summary>
    Public Shared Sub BackupSettings(ByVal HostFramework As ActFramework)
        Try
            Dim ImpactZipLayouts As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v4.zip"
            Dim ImpactZipBackup As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\Gallanex.UI.Impact.v4.zip"
            If Not Gallanex.Common.Utilities.Zip.ZipUtil.ZipFiles(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\", ImpactZipBackup, String.Empty) Then
                MessageBox.Show("The backup and sync zip files have NOT been saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If Not HostFramework.ActDatabase.IsSubscriber Then
                    IO.File.Copy(ImpactZipBackup, ImpactZipLayouts, True)
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Extracts the given zip into the same Gallanex folder that the backup reads from.
    ''' </summary>
    Public Shared Sub RestoreImpactSettings(ByVal HostFramework As ActFramework, ByVal ZipFileToRestore As String)
        Try
            Gallanex.Common.Utilities.Zip.ZipUtil.UnZipFiles(ZipFileToRestore, HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\", "", True, False)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
Public Class Class1

End Class
''' <summary>
''' The events are Shared, so there is one handler list for the whole application, and subscribers
''' stay attached until they remove their handlers.
''' </summary>
Public Class Views
    Public Delegate Sub CustomFieldChangedEventHandler(ByVal sender As Object, ByVal e As Gallanex.Common.Classes.CustomFieldChangedEventArgs)
    Public Delegate Sub CustomViewControlEventHandler(ByVal sender As Object, ByVal e As Object)

    Public Shared Event BeforeNew As CustomViewControlEventHandler
    Public Shared Event AfterNew As CustomViewControlEventHandler
    Public Shared Event Loaded As CustomViewControlEventHandler
    Public Shared Event ViewChanged As CustomViewControlEventHandler

    Public Shared Event FieldChanged As CustomFieldChangedEventHandler ' Added 20140428

    ''' <summary>
    ''' Handlers run in subscription order on the caller's thread, and e.Cancel is read only after
    ''' all of them finish. If one handler sets True and a later one sets False, the caller sees
    ''' False. With no subscribers, the value Cancel already held is returned.
    ''' </summary>
    Public Shared Function RaiseEventFieldChanged(ByVal e As Gallanex.Common.Classes.CustomFieldChangedEventArgs) As Boolean
        RaiseEvent FieldChanged(Nothing, e)
        Return e.Cancel
    End Function

    ''' <summary>
    ''' Raised with Nothing as sender, so BeforeNew handlers must not rely on sender.
    ''' </summary>
    Public Shared Function RaiseEventBeforeNew(ByVal e As Gallanex.Common.Classes.CustomViewEventArgs) As Boolean
        RaiseEvent BeforeNew(Nothing, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventAfterNew(ByVal sender As Gallanex.Common.Views.usrViewGeneric, ByVal e As Gallanex.Common.Classes.CustomViewEventArgs) As Boolean
        RaiseEvent AfterNew(sender, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventLoaded(ByVal sender As Gallanex.Common.Views.usrViewGeneric, ByVal e As Gallanex.Common.Classes.CustomViewEventArgs) As Boolean
        RaiseEvent Loaded(sender, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventViewChanged(ByVal sender As Gallanex.Common.Views.usrViewGeneric, ByVal e As Gallanex.Common.Classes.CustomViewEventArgs) As Boolean
        RaiseEvent ViewChanged(sender, e)
        Return e.Cancel
    End Function
    ''' <summary>
    ''' Passes e through untyped, so ViewChanged handlers cannot assume they receive
    ''' CustomViewEventArgs. Nothing is returned, so handlers cannot cancel the change through this
    ''' path.
    ''' </summary>
    Public Shared Sub RaiseEventViewChangedACT(ByVal sender As Object, ByVal e As Object)
        RaiseEvent ViewChanged(sender, e)
    End Sub
End Class
''' <summary>
''' Unlike the events in Views, these use a typed delegate, so handlers receive usrViewGeneric and
''' CustomViewEventArgs directly. They are separate events from the same-named ones in Views.
''' </summary>
Public Class Tabs
    Public Delegate Sub CustomViewControlEventHandler(ByVal sender As Gallanex.Common.Views.usrViewGeneric, ByVal e As Gallanex.Common.Classes.CustomViewEventArgs)

    Public Shared Event BeforeNew As CustomViewControlEventHandler
    Public Shared Event AfterNew As CustomViewControlEventHandler
    Public Shared Event Loaded As CustomViewControlEventHandler
    ''' <summary>
    ''' Sender is Nothing here, as in Views.RaiseEventBeforeNew; the return value is whatever Cancel
    ''' holds after every handler has run.
    ''' </summary>
    Public Shared Function RaiseEventBeforeNew(ByVal e As Gallanex.Common.Classes.CustomViewEventArgs) As Boolean
        RaiseEvent BeforeNew(Nothing, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventAfterNew(ByVal sender As Gallanex.Common.Views.usrViewGeneric, ByVal e As Gallanex.Common.Classes.CustomViewEventArgs) As Boolean
        RaiseEvent AfterNew(sender, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventLoaded(ByVal sender As Gallanex.Common.Views.usrViewGeneric, ByVal e As Gallanex.Common.Classes.CustomViewEventArgs) As Boolean
        RaiseEvent Loaded(sender, e)
        Return e.Cancel
    End Function
End Class
