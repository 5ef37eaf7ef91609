' Saves a UICommandManager's toolbar layout to a file and restores it later. Saving overwrites the
' target file, and any failure is logged without being reported to the caller. Loading does
' nothing when the safe-mode file exists or the saved layout is missing. Otherwise it loads the
' saved layout, falls back to the factory layout when no commands result, and then applies a fixed
' visual style once, tracked through the manager's Tag. If any step of loading fails, the saved
' layout file is deleted, so the next call starts without it.
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.GridEX
Imports System.IO
Imports Gallanex.Common.Utilities

Public Class ToolbarFunctions

    Public Shared Sub ToolbarSaveLayout(ByVal LayoutFileName As String, ByRef UiCommandManager As UICommandManager)

        Dim myStream As FileStream = Nothing

        Try
            ' FileMode.Create truncates an existing file, so a failed SaveLayoutFile can leave a
            ' partial or empty layout file behind.
            myStream = New FileStream(LayoutFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            UiCommandManager.SaveLayoutFile(myStream)
            myStream.Close()
        Catch ex As Exception
            ' The exception is logged and swallowed, so the caller cannot tell whether the layout
            ' was saved.
            LogError.Write(ex, "GridExSaveLayouts-" & LayoutFileName)
            If myStream IsNot Nothing Then
                myStream.Close()
            End If
        End Try

    End Sub

    Public Shared Sub ToolbarLoadLayout(ByVal LayoutName As String, ByVal FactoryLayoutName As String, ByRef UiCommandManager As UICommandManager, ByVal inACT As Boolean)

        ' When the safe-mode file is present, no layout is read, and the command manager keeps
        ' whatever setup it already has.
        If File.Exists(LogError.SafeModeFileName) Then
        Else

            Dim LayoutFileName As String
            Dim myStream As FileStream

            LayoutFileName = LayoutName
            myStream = Nothing

            If File.Exists(LayoutFileName) Then
                Try
                    myStream = New FileStream(LayoutFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    UiCommandManager.LoadLayoutFile(myStream)
                    myStream.Close()
                    myStream = Nothing

                    'bug fix - previous versions layout messed up the commandbars. added the parts to fix this.
                    If UiCommandManager.Commands.Count = 0 And FactoryLayoutName <> String.Empty AndAlso File.Exists(FactoryLayoutName) Then
                        ' The factory file is read here directly, so a failed factory load
                        ' deletes only the saved layout file, never the factory file.
                        myStream = New FileStream(FactoryLayoutName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        ' Loads the factory layout on top of the manager after the saved file
                        ' produced zero commands.
                        UiCommandManager.LoadLayoutFile(myStream)
                        myStream.Close()
                        myStream = Nothing
                    End If

                    ' Styling is applied only while the Tag differs from this marker. Setting the
                    ' marker afterwards makes later calls on the same manager skip this block.
                    If UiCommandManager.Tag <> "ImpactV4|" Then

                        UiCommandManager.Tag = "ImpactV4|"
                        UiCommandManager.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
                        UiCommandManager.Office2007CustomColor = System.Drawing.Color.FromArgb(200, 200, 200)
                        UiCommandManager.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
                        Dim CommandBar As UICommandBar

                        For Each CommandBar In UiCommandManager.CommandBars

                            CommandBar.VisualStyle = Janus.Windows.UI.VisualStyle.Default
                            ' Outside ACT, each command bar gets a minimum height of 32 pixels.
                            ' Inside ACT, the minimum size is cleared to 0 by 0.
                            If inACT = False Then
                                CommandBar.MinimumSize = New System.Drawing.Size(0, 32)
                            Else
                                CommandBar.MinimumSize = New System.Drawing.Size(0, 0)
                            End If

                        Next
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "ToolbarLoadLayout-" & LayoutName)
                    If myStream IsNot Nothing Then
                        myStream.Close()
                    End If
                    ' This runs for any failure, including one during the factory load or styling.
                    ' If File.Delete itself throws, that exception leaves this method.
                    File.Delete(LayoutFileName)
                End Try
            End If
        End If

    End Sub

End Class
