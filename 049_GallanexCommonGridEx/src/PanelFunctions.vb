Imports Janus.Windows.UI.Dock

Public Class PanelFunctions

    Public Shared Sub PanelSaveLayouts(ByVal LayoutFileName As String, ByVal PanelManager As Janus.Windows.UI.Dock.UIPanelManager)
        ' Save layouts of main windows
        ' Createfile

        Try

            Using MyStream As New System.IO.FileStream(LayoutFileName, IO.FileMode.Create)
                PanelManager.SaveLayoutFile(MyStream)
                MyStream.Close()
            End Using
        Catch ex As Exception
            Utilities.LogError.Write(ex, "PanelSaveLayouts-" & LayoutFileName)
        End Try
    End Sub

    Public Shared Sub PanelLoadLayouts(ByVal LayoutName As String, ByVal PanelManager As Janus.Windows.UI.Dock.UIPanelManager)
        ' PanelLoadLayouts of main windows

        If System.IO.File.Exists(Gallanex.Common.Utilities.LogError.SafeModeFileName) Then
            ' Exit if safemode
            Exit Sub
        End If
        Dim LayoutPath As String = LayoutName

        ' Does this file exist
        If System.IO.File.Exists(LayoutPath) Then

            Dim MyStream As System.IO.FileStream = Nothing
            Try

                MyStream = New System.IO.FileStream(LayoutPath, System.IO.FileMode.Open)
                PanelManager.LoadLayoutFile(MyStream)
                MyStream.Close()
            Catch ex As Exception
                Utilities.LogError.Write(ex, "PanelLoadLayouts-" & LayoutPath)
            Finally
                If MyStream IsNot Nothing Then
                    MyStream.Close()
                End If
            End Try


        Else
            ' Try and create a new xml layout file
            Try

                PanelSaveLayouts(LayoutPath, PanelManager)
                Using MyStreamNew As New System.IO.FileStream(LayoutPath, System.IO.FileMode.Open)
                    PanelManager.LoadLayoutFile(MyStreamNew)
                End Using

                If PanelManager.CurrentLayout IsNot Nothing Then
                    PanelManager.CurrentLayout.Update()
                End If

            Catch ex As Exception
                Utilities.LogError.Write(ex, "PanelLoadLayouts New File-" & LayoutPath)
            End Try
        End If

        PanelManager.DefaultPanelSettings.CaptionDoubleClickAction = CaptionDoubleClickAction.Maximize

        PanelManager.DefaultPanelSettings.CloseButtonVisible = False
        PanelManager.DefaultPanelSettings.AutoHideTabDisplay = TabDisplayMode.TextOnly


    End Sub

End Class
