' Writes and reads the toolbar layout of a Janus UICommandManager as a file. Saving creates the
' target folder if needed and overwrites the file. Loading does nothing when the safe-mode file
' exists or the saved layout file is missing. If the saved file loads no commands, a factory
' layout file is loaded instead. If any load fails, the error is logged and the saved file is
' deleted.
Imports Gallanex.Common.Utilities

Public Class ToolbarFunctions


    Public Shared Sub ToolbarSaveLayout(ByVal LayoutFileName As String, ByRef UiCommandManager As Janus.Windows.UI.CommandBars.UICommandManager)

        ' The folder is created first because FileMode.Create creates the file but not missing
        ' folders.
        Dim sPath As String = Computer.JustPath(LayoutFileName)

        If System.IO.Directory.Exists(sPath) = False Then
            System.IO.Directory.CreateDirectory(sPath)

        End If

        Dim oFileStream As System.IO.FileStream = Nothing
        Try
            Dim bSafeMode As Boolean = False
            ' FileMode.Create truncates an existing file, so the previous layout is replaced.
            oFileStream = New System.IO.FileStream(LayoutFileName, System.IO.FileMode.Create, _
                                                        System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)


            UiCommandManager.SaveLayoutFile(oFileStream)
            oFileStream.Close()
        Catch ex As Exception
            LogError.Write(ex, "GridExSaveLayouts-" & LayoutFileName)
            ' The stream is closed on failure so the file handle is released.
            If oFileStream IsNot Nothing Then oFileStream.Close()
        End Try
    End Sub


    Public Shared Sub ToolbarLoadLayout(ByVal LayoutFileName As String, FactoryLayoutName As String, ByRef UiCommandManager As Janus.Windows.UI.CommandBars.UICommandManager, inACT As Boolean)

        ' When the safe-mode file exists, the manager keeps whatever layout it already has.
        If System.IO.File.Exists(LogError.SafeModeFileName) = True Then
            Exit Sub
        End If

        Dim oFileStream As System.IO.FileStream = Nothing

        ' The factory fallback lies inside this branch, so a missing saved file loads no factory
        ' layout either.
        If System.IO.File.Exists(LayoutFileName) = True Then
            Try
                Dim bSafeMode As Boolean = False
                oFileStream = New System.IO.FileStream(LayoutFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                UiCommandManager.LoadLayoutFile(oFileStream)
                oFileStream.Close()
                oFileStream = Nothing
                ' A command count of zero after loading means the saved file gave no commands. The
                ' factory file is used only when its name is non-empty and the file exists.
                If UiCommandManager.Commands.Count = 0 And FactoryLayoutName <> String.Empty AndAlso System.IO.File.Exists(FactoryLayoutName) Then
                    ' The factory file is read here directly, so a failed factory load deletes
                    ' only the saved layout file, never the factory file.
                    oFileStream = New System.IO.FileStream(FactoryLayoutName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                    UiCommandManager.LoadLayoutFile(oFileStream)
                    oFileStream.Close()
                    oFileStream = Nothing
                End If
            Catch ex As Exception
                LogError.Write(ex, "ToolbarLoadLayout-" & LayoutFileName)
                If oFileStream IsNot Nothing Then oFileStream.Close()
                ' After deletion, the next call finds no saved file and loads nothing.
                IO.File.Delete(LayoutFileName)

            End Try
        End If

    End Sub



End Class
