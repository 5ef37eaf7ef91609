' Provides shared helpers for printing a Janus timeline with page settings kept in a preferences
' object, for saving and loading toolbar command layouts as files, and for attaching a super tip
' to a component. In the first PrintPreview overload, the caller's print document becomes the
' shared TimeLinePrintDocument1, LoadPageSettings applies stored margins, paper and orientation to
' it, the preview form is shown, and SavePageSettings then writes the document's settings back
' under keys prefixed with the timeline's name. Both page-setting methods act on
' TimeLinePrintDocument1 rather than on a parameter, so it must be assigned before they run.
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports System.IO
Imports Gallanex.Common.Utilities

Public Class TimeLineFunctions
    ''' <summary>
    ''' Shared by every caller: the page-setting methods read and write only this instance, and the
    ''' first PrintPreview overload replaces it with the document it is given.
    ''' </summary>
    Public Shared WithEvents TimeLinePrintDocument1 As Janus.Windows.TimeLine.TimeLinePrintDocument = New Janus.Windows.TimeLine.TimeLinePrintDocument

    Public Shared Sub PrintPreview(ByVal ParentForm As Form, ByVal Timeline As Janus.Windows.TimeLine.TimeLine, ByVal TimelinePrintDocument As Janus.Windows.TimeLine.TimeLinePrintDocument, ByVal oPrefClass As Object, ByVal sDocumentName As String)
        Try
            Dim orptPreview As New frmPrintPreviewTimeline
            ' This assignment must come before LoadPageSettings, which writes into
            ' TimeLinePrintDocument1; otherwise the stored settings would land on whatever
            ' document was assigned before.
            TimeLinePrintDocument1 = TimelinePrintDocument
            TimeLinePrintDocument1.TimeLine = Timeline
            ' The timeline's Name is the key prefix, so a timeline named tlPlan reads keys such as
            ' tlPlan_PrintMarginLeft.
            LoadPageSettings(oPrefClass, Timeline.Name, orptPreview)
            orptPreview.Show(Timeline, ParentForm, TimelinePrintDocument)
            ' Runs once Show returns, storing whatever the shared document's page settings are at
            ' that moment.
            SavePageSettings(oPrefClass, Timeline.Name, orptPreview)
        Catch ex As Exception
            LogError.Write(ex, "Timeline PrintPreview")
        End Try
    End Sub
    ''' <summary>
    ''' This overload neither touches the shared document nor reads or writes preferences; it only
    ''' sizes the preview to the owner form's bounds before showing it.
    ''' </summary>
    Public Shared Sub PrintPreview(ByVal cOwnerForm As Form, ByVal Timeline As Janus.Windows.TimeLine.TimeLine, ByVal TimelinePrintDocument As Janus.Windows.TimeLine.TimeLinePrintDocument)
        Try
            Dim orptPreview As New frmPrintPreviewTimeline
            orptPreview.SetBounds(cOwnerForm.Bounds.Left, cOwnerForm.Bounds.Top, cOwnerForm.Bounds.Width, cOwnerForm.Bounds.Height)
            orptPreview.Show(Timeline, cOwnerForm, TimelinePrintDocument)
        Catch ex As Exception
            LogError.Write(ex, "Schedule PrintPreview")
        End Try
    End Sub
    ''' <summary>
    ''' Each stored preference replaces its default only when it is non-empty; the calls on
    ''' oPreferences are late-bound because it is typed as Object.
    ''' </summary>
    Public Shared Sub LoadPageSettings(ByVal oPreferences As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreviewTimeline)
        ' Margins are in hundredths of an inch, so the default of 50 is half an inch on each side.
        Dim intMarginLeft As Integer = 50
        Dim intMarginRight As Integer = 50
        Dim intMarginTop As Integer = 50
        Dim intMarginBottom As Integer = 50
        Dim oMargins As System.Drawing.Printing.Margins

        Try
            ' A failed read or conversion skips the remaining margin reads but still reaches the
            ' Margins constructor: if the right margin fails, the left keeps its stored value and
            ' right, top and bottom stay at 50.
            Try
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginLeft") <> String.Empty, True, False) Then
                    intMarginLeft = oPreferences.GetValue(mGridName & "_PrintMarginLeft")
                End If

                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginRight") <> String.Empty, True, False) Then
                    intMarginRight = oPreferences.GetValue(mGridName & "_PrintMarginRight")
                End If


                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginTop") <> String.Empty, True, False) Then
                    intMarginTop = oPreferences.GetValue(mGridName & "_PrintMarginTop")
                End If

                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginBottom") <> String.Empty, True, False) Then
                    intMarginBottom = oPreferences.GetValue(mGridName & "_PrintMarginBottom")
                End If
            Catch ex As Exception

            End Try

            oMargins = New System.Drawing.Printing.Margins(intMarginLeft, intMarginRight, intMarginTop, intMarginBottom)
            TimeLinePrintDocument1.DefaultPageSettings.Margins = oMargins

        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:Margins")
        End Try

        Try
            Dim paperEtat As System.Drawing.Printing.PaperSize
            Dim sPaperName010 As String = "Letter (8.5"" x 11"")"
            ' 850 by 1100 hundredths of an inch is 8.5 by 11 inches, matching the default paper
            ' name.
            Dim iPaperWidth As Integer = 850
            Dim iPaperHeight As Integer = 1100
            Dim iPaperRawKind As Integer = 1

            Try
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperName") <> String.Empty, True, False) Then
                    sPaperName010 = oPreferences.GetValue(mGridName & "_PrintPaperName")
                End If

                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth") <> String.Empty, True, False) Then
                    iPaperWidth = oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth")
                End If

                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight") <> String.Empty, True, False) Then
                    iPaperHeight = oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight")
                End If

            Catch ex As Exception

            End Try

            paperEtat = New System.Drawing.Printing.PaperSize(sPaperName010, iPaperWidth, iPaperHeight)
            ' Starts from the same RawKind of 1 as iPaperRawKind and is overwritten only when a
            ' stored RawKind exists and converts.
            paperEtat.RawKind = 1

            Try
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperRawKind") <> String.Empty, True, False) Then
                    paperEtat.RawKind = oPreferences.GetValue(mGridName & "_PrintPaperRawKind")
                End If
            Catch ex As Exception

            End Try

            TimeLinePrintDocument1.DefaultPageSettings.PaperSize = paperEtat

        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:PaperSize " & mGridName)
        End Try

        Try
            ' Only the exact string TRUE, as written by SavePageSettings, gives landscape; any
            ' other value, including an empty one, gives portrait.
            TimeLinePrintDocument1.DefaultPageSettings.Landscape = IIf(oPreferences.GetValue(mGridName & "_PrintLandscape") = "TRUE", True, False)
        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:LandScape " & mGridName)
        End Try

    End Sub
    ''' <summary>
    ''' Writes nine keys as strings, the same names LoadPageSettings reads back; a failure in any
    ''' SetValue skips the keys after it.
    ''' </summary>
    Public Shared Sub SavePageSettings(ByVal oPrefClass As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreviewTimeline)
        Try
            oPrefClass.SetValue(mGridName & "_PrintLandscape", IIf(TimeLinePrintDocument1.DefaultPageSettings.Landscape, "TRUE", "FALSE"))
            oPrefClass.SetValue(mGridName & "_PrintMarginLeft", TimeLinePrintDocument1.DefaultPageSettings.Margins.Left.ToString)
            oPrefClass.SetValue(mGridName & "_PrintMarginRight", TimeLinePrintDocument1.DefaultPageSettings.Margins.Right.ToString)
            oPrefClass.SetValue(mGridName & "_PrintMarginTop", TimeLinePrintDocument1.DefaultPageSettings.Margins.Top.ToString)
            oPrefClass.SetValue(mGridName & "_PrintMarginBottom", TimeLinePrintDocument1.DefaultPageSettings.Margins.Bottom.ToString)
            oPrefClass.SetValue(mGridName & "_PrintPaperName", TimeLinePrintDocument1.DefaultPageSettings.PaperSize.PaperName)
            oPrefClass.SetValue(mGridName & "_PrintPaperSizeWidth", TimeLinePrintDocument1.DefaultPageSettings.PaperSize.Width.ToString)
            oPrefClass.SetValue(mGridName & "_PrintPaperSizeHeight", TimeLinePrintDocument1.DefaultPageSettings.PaperSize.Height.ToString)
            oPrefClass.SetValue(mGridName & "_PrintPaperRawKind", TimeLinePrintDocument1.DefaultPageSettings.PaperSize.RawKind.ToString)
        Catch ex As Exception
            LogError.Write(ex, "SavePageSettings: " & mGridName)
        End Try
    End Sub
End Class

Public Class ToolbarFunctions
    Public Shared Sub ToolbarSaveLayout(ByVal LayoutFileName As String, ByRef UiCommandManager As UICommandManager)
        ' The directory is created outside the Try, so a failure here is not logged by this method
        ' and reaches the caller.
        Dim sDirectory As String = Utilities.Computer.JustPath(LayoutFileName)
        If Directory.Exists(sDirectory) = False Then
            Directory.CreateDirectory(sDirectory)
        End If
        Try
            ' FileMode.Create truncates an existing layout file before the command manager writes
            ' to it.
            Using oFile As New FileStream(LayoutFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                UiCommandManager.SaveLayoutFile(oFile)
            End Using
        Catch ex As Exception
            LogError.Write(ex, "GridExSaveLayouts-" & LayoutFileName)
        End Try
    End Sub
    Public Shared Sub ToolbarLoadLayout(ByVal LayoutFileName As String, ByVal FactoryLayoutName As String, ByRef UiCommandManager As UICommandManager, ByVal inACT As Boolean)
        ' When the safe-mode file exists, no layout is loaded and the command manager is left
        ' unchanged.
        If File.Exists(LogError.SafeModeFileName) Then
            Exit Sub
        End If

        Dim oFile As FileStream = Nothing
        ' The factory fallback sits inside this check, so when no saved layout file exists,
        ' nothing is loaded at all.
        If File.Exists(LayoutFileName) Then
            Try
                oFile = New FileStream(LayoutFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                UiCommandManager.LoadLayoutFile(oFile)
                oFile.Close()
                oFile = Nothing

                ' A layout file that loads with no commands falls back to the factory layout. The
                ' factory file is read here directly, so only the saved layout file is ever deleted.
                If UiCommandManager.Commands.Count = 0 And FactoryLayoutName <> String.Empty AndAlso File.Exists(FactoryLayoutName) Then
                    oFile = New FileStream(FactoryLayoutName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    UiCommandManager.LoadLayoutFile(oFile)
                    oFile.Close()
                    oFile = Nothing
                End If

            Catch ex As Exception
                LogError.Write(ex, "ToolbarLoadLayout-" & LayoutFileName)
                If oFile IsNot Nothing Then oFile.Close()
                ' Any failure, including one while reading the factory file, deletes the saved
                ' layout, so the next call finds no file and loads nothing.
                File.Delete(LayoutFileName)
            End Try
        End If
    End Sub
End Class
Public Class ToolTip
    ''' <summary>
    ''' Attaches a super tip with fixed text and one embedded bitmap used as header, footer and body
    ''' image; a new JanusSuperTip is created on each call.
    ''' </summary>
    Public Sub AddToolip(ByVal cComponent As System.ComponentModel.Component)
        Dim jsupertip As Janus.Windows.Common.JanusSuperTip
        Dim st As New Janus.Windows.Common.SuperTipSettings
        ' The condition is constant, so these settings are applied on every call.
        If True Then
            st.Text = "Tooltip"
            st.FooterImage = Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp")
            st.FooterText = "Footer text"
            st.HeaderImage = Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp")
            st.Image = Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.bmp")
            st.ToolTipStyle = Janus.Windows.Common.ToolTipStyle.Standard
        End If

        jsupertip = New Janus.Windows.Common.JanusSuperTip
        jsupertip.SetSuperTip(cComponent, st)

    End Sub


End Class
