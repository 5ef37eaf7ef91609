' Saves and loads the panel layout of a Janus UIPanelManager to and from a layout file. Saving
' waits while another process has the file open. Loading recreates a missing file from the current
' panels before reading it back. In either case, errors are logged and not thrown to the caller.
Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports System.IO

Public Class PanelFunctions
    Public Shared Sub PanelSaveLayouts(ByVal LayoutFileName As String, ByVal PanelManager As Janus.Windows.UI.Dock.UIPanelManager)

        Try

            Dim fileIssue As Boolean = True

            Dim Loops As Integer = 0

            ' Checks once a second while the file is in use. After the eleventh wait it gives up
            ' and skips the save, so a caller can block for about 11 seconds.
            Do While Computer.FileInUse(LayoutFileName)
                Threading.Thread.Sleep(1000)
                Loops = Loops + 1
                If Loops > 10 Then
                    fileIssue = False
                    Exit Do
                End If
            Loop

            If fileIssue Then
                ' Create replaces any existing file, so the old layout is gone once the new one is
                ' written.
                Using mLayoutStream As New System.IO.FileStream(LayoutFileName, System.IO.FileMode.Create)
                    PanelManager.SaveLayoutFile(mLayoutStream)
                End Using

            End If

        Catch ex As Exception
            LogError.Write(ex, "PanelSaveLayouts-" & LayoutFileName)
        End Try

    End Sub

    Public Shared Sub PanelLoadLayouts(ByVal LayoutName As String, ByVal PanelManager As Janus.Windows.UI.Dock.UIPanelManager)
        ' When the safe-mode file exists, nothing is loaded, and the default panel settings below
        ' are not applied either.
        If IO.File.Exists(LogError.SafeModeFileName) Then Exit Sub

        Dim LayoutFileName As String

        LayoutFileName = LayoutName

        If System.IO.File.Exists(LayoutFileName) Then
            Dim mLayoutStream As FileStream = Nothing
            Try
                mLayoutStream = New System.IO.FileStream(LayoutFileName, System.IO.FileMode.Open)
                PanelManager.LoadLayoutFile(mLayoutStream)
            Catch ex As Exception
                LogError.Write(ex, "PanelLoadLayouts-" & LayoutFileName)
            Finally
                If mLayoutStream IsNot Nothing Then mLayoutStream.Close()
            End Try
        Else
            Try
                'If for some reason the user deletes a layout file the form disappears.  This puts the form back up.
                PanelSaveLayouts(LayoutFileName, PanelManager)
                Using mLayoutStream As New System.IO.FileStream(LayoutFileName, System.IO.FileMode.Open)
                    PanelManager.LoadLayoutFile(mLayoutStream)
                End Using
                If Not IsNothing(PanelManager.CurrentLayout) Then
                    PanelManager.CurrentLayout.Update()
                End If
            Catch ex As Exception
                LogError.Write(ex, "PanelLoadLayouts New File-" & LayoutFileName)
            End Try
        End If

        ' Applies to both the loaded and the newly created layout.
        PanelManager.DefaultPanelSettings.CaptionDoubleClickAction = Janus.Windows.UI.Dock.CaptionDoubleClickAction.DockAsTabbedDocument
        PanelManager.DefaultPanelSettings.CloseButtonVisible = False
        PanelManager.DefaultPanelSettings.AutoHideTabDisplay = Janus.Windows.UI.Dock.TabDisplayMode.ToolTipText

    End Sub
End Class
