#Region " Namespace Imports "

Imports System
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports TXTextControl

#End Region ' Namespace Imports

Friend Class PageSetup


    Public Sub ShowDialog( _
        ByVal tx As TextControl _
        )

        ' Width equal to height counts as portrait.
        Dim blnLandscape As Boolean = tx.PageSize.Width > tx.PageSize.Height
        Dim dlgPageSetup As New PageSetupDialog

        Try

            ' create a new page settings object for the dialog
            dlgPageSetup.PageSettings = New PageSettings()

            ' set the page size in the dialog PageSettings object
            dlgPageSetup.PageSettings.PaperSize = GetTxPaperSize( _
                tx.PageSize, _
                blnLandscape _
                )
            dlgPageSetup.PageSettings.Landscape = blnLandscape

            ' Printing.Margins takes left, right, top, bottom in that order, while the PageMargins
            ' built from the dialog further down lists left, top, right, bottom.
            dlgPageSetup.PageSettings.Margins = New System.Drawing.Printing.Margins( _
                tx.PageMargins.Left _
                , tx.PageMargins.Right _
                , tx.PageMargins.Top _
                , tx.PageMargins.Bottom _
                )

            dlgPageSetup.PageSettings.Landscape = blnLandscape

            ' Only an OK result changes the control; cancelling leaves its size and margins as
            ' they were.
            If (dlgPageSetup.ShowDialog() = DialogResult.OK) Then

                ' set the page size for the text control
                blnLandscape = dlgPageSetup.PageSettings.Landscape

                ' Paper sizes are kept in portrait order, so landscape swaps them back; 850 x 1100
                ' becomes a page of 1100 x 850.
                If blnLandscape Then
                    tx.PageSize = New System.Drawing.Size( _
                        dlgPageSetup.PageSettings.PaperSize.Height _
                        , dlgPageSetup.PageSettings.PaperSize.Width _
                        )
                Else
                    tx.PageSize = New System.Drawing.Size( _
                        dlgPageSetup.PageSettings.PaperSize.Width _
                        , dlgPageSetup.PageSettings.PaperSize.Height _
                        )
                End If


                ' set the page margins for the text control
                tx.PageMargins = New PageMargins( _
                    dlgPageSetup.PageSettings.Margins.Left, _
                    dlgPageSetup.PageSettings.Margins.Top, _
                    dlgPageSetup.PageSettings.Margins.Right, _
                    dlgPageSetup.PageSettings.Margins.Bottom)
            End If

        Catch exc As Exception

            ' Errors are shown and not rethrown, so the caller cannot tell whether anything was
            ' applied.
            MessageBox.Show( _
                "Error setting page size or margins." & _
                Constants.vbCrLf & _
                Constants.vbCrLf & _
                exc.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Looks up the default printer's paper sizes for an exact width and height match and returns
    ''' Nothing when none matches.
    ''' </summary>
    Private Function GetTxPaperSize( _
        ByVal DocSize As System.Drawing.Size, _
        ByVal Landscape As Boolean) As PaperSize

        ' create a new print document
        Dim docNet As New PrintDocument()

        ' if the size is landscape swap the dimension
        If Landscape Then
            ' Landscape sizes are turned back to portrait because the printer's paper sizes are
            ' listed that way.
            DocSize = New Size( _
                DocSize.Height, DocSize.Width)
        End If

        ' enumerate through the paper sizes
        For Each pSize As PaperSize In _
            docNet.PrinterSettings.PaperSizes

            ' check if the page size is equal to the
            ' specified width and height
            If System.Math.Abs( _
                pSize.Height - DocSize.Height) = 0 _
                AndAlso System.Math.Abs( _
                pSize.Width - DocSize.Width) = 0 Then

                ' return the paper size 
                Return pSize
            End If
        Next

        ' the paper size could not be found,
        ' return null.
        Return Nothing

    End Function


    ''' <summary>
    ''' Same steps as ShowDialog, but no dialog is shown; the values written into the settings are
    ''' read straight back into the control.
    ''' </summary>
    Public Sub SetPageSetup( _
        ByVal tx As TextControl _
        )

        Dim blnLandscape As Boolean = tx.PageSize.Width > tx.PageSize.Height
        Dim dlgPageSetup As New PageSetupDialog

        Try

            ' create a new page settings object for the dialog
            dlgPageSetup.PageSettings = New PageSettings()

            ' set the page size in the dialog PageSettings object
            dlgPageSetup.PageSettings.PaperSize = GetTxPaperSize( _
                tx.PageSize, _
                blnLandscape _
                )
            dlgPageSetup.PageSettings.Landscape = blnLandscape

            ' In metric regions the margins go into the settings unscaled, as no dialog converts
            ' them here before they are written back to the control.
            If System.Globalization.RegionInfo.CurrentRegion.IsMetric Then
                dlgPageSetup.PageSettings.Margins = New System.Drawing.Printing.Margins( _
                    CInt(tx.PageMargins.Left) _
                    , CInt(tx.PageMargins.Right) _
                    , CInt(tx.PageMargins.Top) _
                    , CInt(tx.PageMargins.Bottom) _
                    )
            Else
                dlgPageSetup.PageSettings.Margins = New System.Drawing.Printing.Margins( _
                    tx.PageMargins.Left _
                    , tx.PageMargins.Right _
                    , tx.PageMargins.Top _
                    , tx.PageMargins.Bottom _
                    )
            End If

            dlgPageSetup.PageSettings.Landscape = blnLandscape

            ' set the page size for the text control
            blnLandscape = dlgPageSetup.PageSettings.Landscape
            ' Same portrait-to-landscape swap as in ShowDialog.
            If blnLandscape Then
                tx.PageSize = New System.Drawing.Size( _
                    dlgPageSetup.PageSettings.PaperSize.Height _
                    , dlgPageSetup.PageSettings.PaperSize.Width _
                    )
            Else
                tx.PageSize = New System.Drawing.Size( _
                    dlgPageSetup.PageSettings.PaperSize.Width _
                    , dlgPageSetup.PageSettings.PaperSize.Height _
                    )
            End If


            ' set the page margins for the text control
            tx.PageMargins = New PageMargins( _
                dlgPageSetup.PageSettings.Margins.Left, _
                dlgPageSetup.PageSettings.Margins.Top, _
                dlgPageSetup.PageSettings.Margins.Right, _
                dlgPageSetup.PageSettings.Margins.Bottom)

        Catch exc As Exception

            MessageBox.Show( _
                "Error setting page size or margins." & _
                Constants.vbCrLf & _
                Constants.vbCrLf & _
                exc.ToString)
        End Try

    End Sub

End Class
