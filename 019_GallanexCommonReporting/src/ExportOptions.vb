' Turns one settings DataRow into configured DevExpress export-option objects for PDF, CSV, image,
' HTML, MHT, RTF, text, XLS and XLSX output, next to enums for report and output choices. Each
' builder creates a new options object, copies named columns from the row onto its properties,
' adds a few fixed values and returns it. A Nothing row gives library defaults, except in
' ImgExportOptions. Row values are Objects converted implicitly to the property types, so a
' missing column or a value that cannot convert raises an exception, which each method rethrows to
' its caller.
Imports DevExpress.XtraPrinting
Imports System.Drawing.Imaging
Imports Gallanex.Common.Utilities

Public Class ExportOptions
    Public Enum AutoAction
        Print = -1
        ToFile = 0
    End Enum
    Public Enum AutoActionOutputType
        CSV = 0
        IMG = 1
        HTML = 2
        XML = 3
        MHT = 4
        PDF = 5
        RTF = 6
        TXT = 7
        XLS = 8
        XLSX = 9
        EMAIL = 10
    End Enum
    Public Enum PrinterStatus
        PrinterOther = 1
        PrinterUnknown = 2
        PrinterIdle = 3
        PrinterPrinting = 4
        PrinterWarmingUp = 5
        PrinterStopped = 6
        PrinterOffline = 7
    End Enum
    Public Enum RememberRunCriteria
        Always = 0
        Ask = 1
        Never = 2
    End Enum
    Public Enum ReportStyle
        Basic = 0
        Colorfull = 1
    End Enum
    ''' <summary>
    ''' The values are explicit and 9 is not used, so stored numbers map to members by value, not by
    ''' position.
    ''' </summary>
    Public Enum ReportType
        Standard = 1
        Envelope = 2
        Stepped1toMany = 3
        Grouped1toMany = 4
        Compressed1toMany = 5
        Form = 6
        MultiColumn = 7
        Label = 8
        Chart = 10
    End Enum
    Public Enum RunCriteriaMode
        editable = 0
        isDefault = 1
        append = 2
    End Enum
    Public Enum EmailClient
        SMTP = 0
        OutLook = 1
    End Enum

    ''' <summary>
    ''' The values 0 to 6 match the integer cases that ImageExportOptions reads from the IMGFormat
    ''' column, which uses literals and not this enum, so the two must be kept in step by hand.
    ''' </summary>
    Public Enum ImageFormats
        BMP = 0
        EMF = 1
        GIF = 2
        JPEG = 3
        PNG = 4
        TIFF = 5
        WMF = 6
    End Enum
    ''' <summary>
    ''' If the row is Nothing, the method returns an untouched default PdfExportOptions.
    ''' </summary>
    Public Shared Function pdfExportOptions(ByVal StartupRow As DataRow) As PdfExportOptions
        Dim pdfex As New PdfExportOptions
        Try
            If Not StartupRow Is Nothing Then
                ' CBool throws on DBNull, so these two columns must hold a value.
                pdfex.Compressed = CBool(StartupRow("pdfCompressed"))
                pdfex.ConvertImagesToJpeg = CBool(StartupRow("pdfConvertImagesToJpeg"))
                ' The application name and the highest JPEG quality are fixed and ignore the row.
                pdfex.DocumentOptions.Application = "Gallanex Impact for ACT!"
                pdfex.DocumentOptions.Author = StartupRow("pdfDocumentOptions_Author")
                pdfex.DocumentOptions.Keywords = StartupRow("pdfDocumentOptions_Keywords")
                pdfex.DocumentOptions.Subject = StartupRow("pdfDocumentOptions_Subject")
                pdfex.DocumentOptions.Title = StartupRow("pdfDocumentOptions_Title")
                pdfex.ImageQuality = PdfJpegImageQuality.Highest
                pdfex.NeverEmbeddedFonts = StartupRow("pdfNeverEmbeddedFonts")

                ' The password columns hold encrypted text. Each is decrypted only when its column
                ' is non-empty, so an empty column leaves that password unset and Decrypt is never
                ' called.
                If Not (StartupRow("pdfPasswordSecurityOptions_OpenPassword").ToString = String.Empty) Then pdfex.PasswordSecurityOptions.OpenPassword = Utilities.Security.Decrypt(StartupRow("pdfPasswordSecurityOptions_OpenPassword"))
                If Not (StartupRow("pdfPasswordSecurityOptions_PermissionsPassword").ToString = String.Empty) Then pdfex.PasswordSecurityOptions.PermissionsPassword = Utilities.Security.Decrypt(StartupRow("pdfPasswordSecurityOptions_PermissionsPassword"))
                'should be set in client
                If StartupRow("pdfNeverEmbeddedFonts").ToString = String.Empty Then pdfex.NeverEmbeddedFonts = "Tahoma;Courier New"
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return pdfex
    End Function
    ''' <summary>
    ''' Copies the three permission settings from the row. A Nothing row returns default
    ''' permissions.
    ''' </summary>
    Public Shared Function PdfPermissionsOptions(ByVal StartupRow As DataRow) As DevExpress.XtraPrinting.PdfPermissionsOptions
        Dim pdfexPermission As New DevExpress.XtraPrinting.PdfPermissionsOptions
        Try
            If Not StartupRow Is Nothing Then
                pdfexPermission.ChangingPermissions = StartupRow("pdfPermissionOptions_ChangingPermissions")
                pdfexPermission.EnableCoping = StartupRow("pdfPermissionOptions_EnableCoping")
                pdfexPermission.PrintingPermissions = StartupRow("pdfPermissionOptions_PrintingPermissions")
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return pdfexPermission
    End Function
    Public Shared Function CsvExportOptions(ByVal StartupRow As DataRow) As DevExpress.XtraPrinting.CsvExportOptions
        Dim csvo As New DevExpress.XtraPrinting.CsvExportOptions
        Try
            If Not StartupRow Is Nothing Then
                ' The column stores the fully qualified name of the encoding property as text.
                ' Only these six names are recognized, and any other value leaves the encoding at
                ' the library default.
                Select Case StartupRow("CSVEncoding")
                    Case "System.Text.Encoding.ASCII"
                        csvo.Encoding = System.Text.Encoding.ASCII
                    Case "System.Text.Encoding.BigEndianUnicode"
                        csvo.Encoding = System.Text.Encoding.BigEndianUnicode
                    Case "System.Text.Encoding.Unicode"
                        csvo.Encoding = System.Text.Encoding.Unicode
                    Case "System.Text.Encoding.UTF32"
                        csvo.Encoding = System.Text.Encoding.UTF32
                    Case "System.Text.Encoding.UTF7"
                        csvo.Encoding = System.Text.Encoding.UTF7
                    Case "System.Text.Encoding.UTF8"
                        csvo.Encoding = System.Text.Encoding.UTF8
                    Case Else
                        'do nothing
                End Select
                ' The mode, separator and quoting are applied whether or not the encoding name
                ' matched.
                csvo.TextExportMode = StartupRow("CSVTextExportMode")
                csvo.Separator = StartupRow("CSVTextSeparator")
                csvo.QuoteStringsWithSeparators = StartupRow("CSVQuoteStringsWithSeparators")
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return csvo
    End Function
    Public Shared Function ImageExportOptions(ByVal StartupRow As DataRow) As ImageExportOptions
        Dim imgex As New ImageExportOptions
        Try
            If Not StartupRow Is Nothing Then
                imgex.ExportMode = StartupRow("IMGExportMode")
                imgex.Resolution = StartupRow("IMGResolution")
                ' Example: an IMGFormat of 4, or the text "4", since Convert.ToInt32 also parses
                ' strings, selects Png. Values such as 9 or -1 fall to the Else branch and give
                ' Jpeg.
                Select Case Convert.ToInt32(StartupRow("IMGFormat"))
                    Case 0
                        imgex.Format = ImageFormat.Bmp
                    Case 1
                        imgex.Format = ImageFormat.Emf
                    Case 2
                        imgex.Format = ImageFormat.Gif
                    Case 3
                        imgex.Format = ImageFormat.Jpeg
                    Case 4
                        imgex.Format = ImageFormat.Png
                    Case 5
                        imgex.Format = ImageFormat.Tiff
                    Case 6
                        imgex.Format = ImageFormat.Wmf
                    Case Else
                        imgex.Format = ImageFormat.Jpeg
                End Select
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return imgex
    End Function
    Public Shared Function HtmlExportOptions(ByVal StartupRow As DataRow) As HtmlExportOptions
        Dim htex As New HtmlExportOptions
        Try
            If Not StartupRow Is Nothing Then
                ' HTML and MHT read the same HTML* columns plus the shared PageRange column, so
                ' one settings row drives both formats identically.
                htex.CharacterSet = StartupRow("HTMLCharacterSet")
                htex.EmbedImagesInHTML = StartupRow("HTMLEmbedImagesInHTML")
                htex.ExportMode = StartupRow("HTMLExportMode")
                htex.PageRange = StartupRow("PageRange")
                htex.RemoveSecondarySymbols = StartupRow("HTMLRemoveSecondarySymbols")
                htex.Title = StartupRow("HTMLTitle")
                ' The page border is fixed at a 1-unit gray line, whatever the row holds.
                htex.PageBorderColor = System.Drawing.Color.Gray
                htex.PageBorderWidth = 1
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return htex
    End Function
    Public Shared Function MhtExportOptions(ByVal StartupRow As DataRow) As MhtExportOptions
        Dim mhtex As New MhtExportOptions
        Try
            If Not StartupRow Is Nothing Then
                ' Reads exactly the columns that HtmlExportOptions reads, so the two outputs stay
                ' the same only if both methods are edited together.
                mhtex.CharacterSet = StartupRow("HTMLCharacterSet")
                mhtex.EmbedImagesInHTML = StartupRow("HTMLEmbedImagesInHTML")
                mhtex.ExportMode = StartupRow("HTMLExportMode")
                mhtex.PageRange = StartupRow("PageRange")
                mhtex.RemoveSecondarySymbols = StartupRow("HTMLRemoveSecondarySymbols")
                mhtex.Title = StartupRow("HTMLTitle")
                mhtex.PageBorderColor = System.Drawing.Color.Gray
                mhtex.PageBorderWidth = 1
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return mhtex
    End Function
    Public Shared Function RtfExportOptions(ByVal StartupRow As DataRow) As DevExpress.XtraPrinting.RtfExportOptions
        Dim rtfex As New DevExpress.XtraPrinting.RtfExportOptions
        Try
            If Not StartupRow Is Nothing Then
                ' Only the mode, watermarks and page range come from the row, and every other RTF
                ' setting stays at the library default.
                rtfex.ExportMode = StartupRow("RTFExportMode")
                rtfex.ExportWatermarks = StartupRow("RTFExportWatermarks")
                rtfex.PageRange = StartupRow("PageRange")
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return rtfex
    End Function
    Public Shared Function TextExportOptions(ByVal StartupRow As DataRow) As DevExpress.XtraPrinting.TextExportOptions
        Dim rtfex As New DevExpress.XtraPrinting.TextExportOptions
        Try
            If Not StartupRow Is Nothing Then
                ' Recognizes the same six encoding names as CsvExportOptions but reads the TXT*
                ' columns, so CSV and text output can use different encodings.
                Select Case StartupRow("TXTEncoding")
                    Case "System.Text.Encoding.ASCII"
                        rtfex.Encoding = System.Text.Encoding.ASCII
                    Case "System.Text.Encoding.BigEndianUnicode"
                        rtfex.Encoding = System.Text.Encoding.BigEndianUnicode
                    Case "System.Text.Encoding.Unicode"
                        rtfex.Encoding = System.Text.Encoding.Unicode
                    Case "System.Text.Encoding.UTF32"
                        rtfex.Encoding = System.Text.Encoding.UTF32
                    Case "System.Text.Encoding.UTF7"
                        rtfex.Encoding = System.Text.Encoding.UTF7
                    Case "System.Text.Encoding.UTF8"
                        rtfex.Encoding = System.Text.Encoding.UTF8
                    Case Else
                        'do nothing
                End Select
                rtfex.QuoteStringsWithSeparators = StartupRow("TXTQuoteStringsWithSeparators")
                rtfex.Separator = StartupRow("TXTTextSeparator")
                rtfex.TextExportMode = StartupRow("TXTTextExportMode")
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return rtfex
    End Function
    Public Shared Function XlsExportOptions(ByVal StartupRow As DataRow) As DevExpress.XtraPrinting.XlsExportOptions
        Dim xlsex As New DevExpress.XtraPrinting.XlsExportOptions
        Try
            If Not StartupRow Is Nothing Then
                xlsex.ExportHyperlinks = StartupRow("XLSExportHyperlinks")
                xlsex.ExportMode = StartupRow("XLSExportMode")
                xlsex.PageRange = StartupRow("PageRange")
                xlsex.SheetName = StartupRow("XLSSheetName")
                xlsex.ShowGridLines = StartupRow("XLSShowGridLines")
                ' The XLS format has fixed limits of 256 columns and 65536 rows. Both flags are
                ' set to True so the library does not raise its warnings about them during export.
                xlsex.Suppress256ColumnsWarning = True
                xlsex.Suppress65536RowsWarning = True

                xlsex.TextExportMode = StartupRow("XLSTextExportMode")
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return xlsex
    End Function
    Public Shared Function XlsxExportOptions(ByVal StartupRow As DataRow) As DevExpress.XtraPrinting.XlsxExportOptions
        Dim xlsex As New DevExpress.XtraPrinting.XlsxExportOptions
        Try
            If Not StartupRow Is Nothing Then
                ' Reads the same XLS* columns as XlsExportOptions, so one row configures both
                ' workbook formats. The row and column warning flags are not set here.
                xlsex.ExportHyperlinks = StartupRow("XLSExportHyperlinks")
                xlsex.ExportMode = StartupRow("XLSExportMode")
                xlsex.PageRange = StartupRow("PageRange")
                xlsex.SheetName = StartupRow("XLSSheetName")
                xlsex.ShowGridLines = StartupRow("XLSShowGridLines")
                xlsex.TextExportMode = StartupRow("XLSTextExportMode")
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return xlsex
    End Function
    ''' <summary>
    ''' The row must not be Nothing. IMGFormat is mapped through the index mapping that
    ''' ImageExportOptions applies.
    ''' </summary>
    Public Shared Function ImgExportOptions(ByVal StartupRow As DataRow) As ImageExportOptions
        ' A full ImageExportOptions result is built only to take its Format. IMGExportMode and
        ' IMGResolution are therefore read twice, and the Jpeg fallback for unknown format numbers
        ' applies here as well. A Nothing row fails at the first column read, and that exception
        ' is rethrown.
        Dim imgex As New ImageExportOptions
        Try
            imgex.ExportMode = StartupRow("IMGExportMode")
            imgex.Format = ImageExportOptions(StartupRow).Format
            imgex.Resolution = StartupRow("IMGResolution")
        Catch ex As Exception
            Throw ex
        End Try
        Return imgex
    End Function

End Class
