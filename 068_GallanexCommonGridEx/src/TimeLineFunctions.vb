' Saves and restores the page setup of a Janus timeline print document through a late-bound
' preferences object, and opens a print preview of the timeline. All page-setup reads and writes
' go through the shared TimeLinePrintDocument1 field, which the five-argument PrintPreview points
' at the caller's document before loading settings. Settings are stored as strings under keys
' built from the timeline's name plus a fixed suffix, so each named timeline keeps its own
' margins, paper and orientation. The call order is: assign the document, load settings, show the
' preview, then save whatever settings the document holds afterwards.
Imports Gallanex.Common.Utilities

Public Class TimeLineFunctions


    ''' <summary>
    ''' LoadPageSettings and SavePageSettings act on whichever document this field references last,
    ''' so they must run after PrintPreview has assigned it.
    ''' </summary>
    Public Shared WithEvents TimeLinePrintDocument1 As New Janus.Windows.TimeLine.TimeLinePrintDocument ' Has to be shared so it is not passed ByVal

#Region "  Printing  "
    ''' <summary>
    ''' Settings are loaded before Show so the preview starts with the stored page setup. They are
    ''' saved once Show returns, so changes made to the document are kept for the next preview of a
    ''' timeline with the same Name.
    ''' </summary>
    Public Shared Sub PrintPreview(ByVal ParentForm As Form, ByVal Timeline As Janus.Windows.TimeLine.TimeLine, ByVal TimelinePrintDocument As Janus.Windows.TimeLine.TimeLinePrintDocument, ByVal oPrefClass As Object, ByVal sDocumentName As String)

        Try
            Dim oPreview As New frmPrintPreviewTimeline

            TimeLinePrintDocument1 = TimelinePrintDocument
            TimeLinePrintDocument1.TimeLine = Timeline
            LoadPageSettings(oPrefClass, Timeline.Name, oPreview)
            oPreview.Show(Timeline, ParentForm, TimelinePrintDocument)
            SavePageSettings(oPrefClass, Timeline.Name, oPreview)

        Catch ex As Exception
            LogError.Write(ex, "Timeline PrintPreview")
        End Try


    End Sub

    ''' <summary>
    ''' This overload only sizes the preview to the owner form's bounds. It neither loads nor saves
    ''' page settings and leaves the shared field unchanged.
    ''' </summary>
    Public Shared Sub PrintPreview(ByVal cOwnerForm As Form, ByVal Timeline As Janus.Windows.TimeLine.TimeLine, ByVal TimelinePrintDocument As Janus.Windows.TimeLine.TimeLinePrintDocument)
        Try


            Dim oPreview As New frmPrintPreviewTimeline
            oPreview.SetBounds(cOwnerForm.Bounds.Left, cOwnerForm.Bounds.Top, cOwnerForm.Bounds.Width, cOwnerForm.Bounds.Height)
            oPreview.Show(Timeline, cOwnerForm, TimelinePrintDocument)

        Catch ex As Exception
            LogError.Write(ex, "Schedule PrintPreview")
        End Try
    End Sub

    ''' <summary>
    ''' Margins, paper and orientation each sit in their own Try, so a failure in one section still
    ''' lets the later sections load. Keys are the grid name plus a suffix; for example, a grid
    ''' "Timeline1" reads "Timeline1_PrintMarginLeft".
    ''' </summary>
    Public Shared Sub LoadPageSettings(ByVal oPreferences As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreviewTimeline)
        '--- Load Margins
        Try
            ' Margins are in hundredths of an inch, so each default of 50 gives half an inch.
            Dim nMarginLeft As Integer = 50
            Dim nMarginRight As Integer = 50
            Dim nMarginTop As Integer = 50
            Dim nMarginBottom As Integer = 50

            Dim oNewMargins As System.Drawing.Printing.Margins
            With oPreview
                Try


                    ' oPreferences is Object, so GetValue is late-bound and a non-empty string is
                    ' implicitly converted to Integer. If the conversion fails, control jumps to
                    ' the empty Catch and skips the remaining lines. For example, a stored left
                    ' margin of "abc" leaves all four margins at 50, even if right, top and bottom
                    ' are stored.
                    If IIf(oPreferences.GetValue(mGridName & "_PrintMarginLeft") <> String.Empty, True, False) Then nMarginLeft = oPreferences.GetValue(mGridName & "_PrintMarginLeft")
                    If IIf(oPreferences.GetValue(mGridName & "_PrintMarginRight") <> String.Empty, True, False) Then nMarginRight = oPreferences.GetValue(mGridName & "_PrintMarginRight")
                    If IIf(oPreferences.GetValue(mGridName & "_PrintMarginTop") <> String.Empty, True, False) Then nMarginTop = oPreferences.GetValue(mGridName & "_PrintMarginTop")
                    If IIf(oPreferences.GetValue(mGridName & "_PrintMarginBottom") <> String.Empty, True, False) Then nMarginBottom = oPreferences.GetValue(mGridName & "_PrintMarginBottom")

                Catch
                End Try
                oNewMargins = New System.Drawing.Printing.Margins(nMarginLeft, nMarginRight, nMarginTop, nMarginBottom)

                TimeLinePrintDocument1.DefaultPageSettings.Margins = oNewMargins

            End With

        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:Margins")
        End Try

        '--- Load Paper
        Try
            ' The width and height defaults are in hundredths of an inch: 850 × 1100 is 8.5 × 11
            ' inches, which matches the Letter name.
            Dim sPaperSizeName As String = "Letter (8.5"" x 11"")"
            Dim nPaperSizeWidth As Integer = 850
            Dim nPaperSizeHeight As Integer = 1100

            With oPreview

                Dim nPaperSizeRawKind As Integer = 1 '--- See Letter.
                Try
                    If IIf(oPreferences.GetValue(mGridName & "_PrintPaperName") <> String.Empty, True, False) Then sPaperSizeName = oPreferences.GetValue(mGridName & "_PrintPaperName")
                    If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth") <> String.Empty, True, False) Then nPaperSizeWidth = oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth")
                    If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight") <> String.Empty, True, False) Then nPaperSizeHeight = oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight")

                Catch
                End Try
                ' The name, width and height that loaded successfully are combined here. A failure
                ' partway through the Try above keeps the defaults for the values after it.
                Dim oNewPaperSize As New System.Drawing.Printing.PaperSize(sPaperSizeName, nPaperSizeWidth, nPaperSizeHeight)
                oNewPaperSize.RawKind = nPaperSizeRawKind
                Try
                    ' RawKind is read in its own Try, so a bad stored value keeps the default of 1
                    ' without discarding the paper name and dimensions already loaded.
                    If IIf(oPreferences.GetValue(mGridName & "_PrintPaperRawKind") <> String.Empty, True, False) Then oNewPaperSize.RawKind = oPreferences.GetValue(mGridName & "_PrintPaperRawKind")

                Catch
                End Try
                TimeLinePrintDocument1.DefaultPageSettings.PaperSize = oNewPaperSize
            End With


        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:PaperSize " & mGridName)
        End Try

        '--- Load Orientation
        Try
            ' Only the exact string "TRUE", which is what SavePageSettings writes, gives
            ' landscape. An empty or any other value gives portrait.
            TimeLinePrintDocument1.DefaultPageSettings.Landscape = IIf(oPreferences.GetValue(mGridName & "_PrintLandscape") = "TRUE", True, False)

        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:LandScape " & mGridName)
        End Try

    End Sub
    ''' <summary>
    ''' Writes the same nine keys that LoadPageSettings reads, as strings, from the shared document.
    ''' All writes share one Try, so an exception stops the remaining keys from being written.
    ''' </summary>
    Public Shared Sub SavePageSettings(ByVal oPrefClass As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreviewTimeline)

        Try

            oPrefClass.SetValue(mGridName & "_PrintLandscape", IIf(TimeLinePrintDocument1.DefaultPageSettings.Landscape = True, "TRUE", "FALSE"))

            oPrefClass.SetValue(mGridName & "_PrintMarginLeft", TimeLinePrintDocument1.DefaultPageSettings.Margins.Left.ToString)

            oPrefClass.SetValue(mGridName & "_PrintMarginRight", TimeLinePrintDocument1.DefaultPageSettings.Margins.Right.ToString)

            oPrefClass.SetValue(mGridName & "_PrintMarginTop", TimeLinePrintDocument1.DefaultPageSettings.Margins.Top.ToString)

            oPrefClass.SetValue(mGridName & "_PrintMarginBottom", TimeLinePrintDocument1.DefaultPageSettings.Margins.Bottom.ToString)

            ' The paper name is stored as well, because LoadPageSettings rebuilds the PaperSize
            ' from the name, width and height together.
            oPrefClass.SetValue(mGridName & "_PrintPaperName", TimeLinePrintDocument1.DefaultPageSettings.PaperSize.PaperName)

            oPrefClass.SetValue(mGridName & "_PrintPaperSizeWidth", TimeLinePrintDocument1.DefaultPageSettings.PaperSize.Width.ToString)

            oPrefClass.SetValue(mGridName & "_PrintPaperSizeHeight", TimeLinePrintDocument1.DefaultPageSettings.PaperSize.Height.ToString)

            oPrefClass.SetValue(mGridName & "_PrintPaperRawKind", TimeLinePrintDocument1.DefaultPageSettings.PaperSize.RawKind.ToString)

        Catch ex As Exception
            LogError.Write(ex, "SavePageSettings: " & mGridName)
        End Try

    End Sub

#End Region

 
End Class
