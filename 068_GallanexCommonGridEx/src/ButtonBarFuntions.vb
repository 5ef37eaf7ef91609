' Saves and restores the layouts of a Janus button bar and a Janus dock panel manager to and from
' a named file through shared helpers. The save helpers first wait up to about five seconds for
' the file to stop being in use, then overwrite it. The load helpers open an existing file. Every
' helper catches all exceptions, so callers get no sign that a save or load failed.
Imports System.IO

Public Class ButtonBarFuntions
    Public Shared Sub ButtonBarSaveLayout(ByVal LayoutFileName As String,
                                       ByVal mButtonBar As Janus.Windows.ButtonBar.ButtonBar)
        Try

            Dim count As Integer = 0
            ' Polls every 100 ms. After the 51st busy check (about 5.1 s) the loop gives up and
            ' the write is attempted anyway.
            While Gallanex.Common.Utilities.Computer.FileInUse(LayoutFileName)
                System.Threading.Thread.Sleep(100)
                count += 1
                If count > 50 Then
                    Exit While
                End If
            End While


            ' FileMode.Create truncates an existing file or creates a new one. FileShare.ReadWrite
            ' lets other handles read or write the file meanwhile.
            Using fs As New FileStream(LayoutFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                mButtonBar.SaveLayoutFile(fs)
            End Using
        Catch ex As UnauthorizedAccessException
        Catch ex As IOException
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub ButtonBarLoadLayout(ByVal LayoutFileName As String,
                                          ByVal mButtonBar As Janus.Windows.ButtonBar.ButtonBar)
        Try
            ' FileMode.Open needs an existing file. A missing file throws, the exception is
            ' swallowed, and nothing is loaded.
            Using fs As New FileStream(LayoutFileName, FileMode.Open)
                mButtonBar.LoadLayoutFile(fs)
            End Using
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub UIPanelManagerLoadLayout(ByVal LayoutFileName As String,
                                          ByVal UIPanelManager As Janus.Windows.UI.Dock.UIPanelManager)
        Try
            Using fs As New FileStream(LayoutFileName, FileMode.Open)
                UIPanelManager.LoadLayoutFile(fs)
            End Using
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub UIPanelManagerSaveLayout(ByVal LayoutFileName As String,
                                           ByVal UIPanelManager As Janus.Windows.UI.Dock.UIPanelManager)
        Try
            Dim count As Integer = 0
            ' Same bounded wait as the button bar save.
            Do While Gallanex.Common.Utilities.Computer.FileInUse(LayoutFileName)
                System.Threading.Thread.Sleep(100)
                count += 1
                If count > 50 Then
                    Exit Do
                End If
            Loop
            Using fs As New FileStream(LayoutFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                UIPanelManager.SaveLayoutFile(fs)
            End Using
        Catch ex As UnauthorizedAccessException
        Catch ex As IOException
        Catch ex As Exception
        End Try
    End Sub

End Class
