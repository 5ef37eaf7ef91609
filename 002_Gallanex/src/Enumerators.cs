/*
 * Builds DevExpress XtraPrinting export-option objects from a single settings DataRow, with one
 * factory per output format, and holds the enums the app uses for AI modes, report settings,
 * output types and date ranges. Each factory starts from a new options object and overwrites
 * fields from named columns only when the row is not null, so a null row returns library defaults.
 * Column names are shared across formats: PageRange feeds HTML, MHT, RTF, XLS and XLSX; the HTML
 * columns feed both HTML and MHT; the XLS columns feed both XLS and XLSX. ImgExportOptions relies
 * on ImageExportOptions for its format mapping.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing.Imaging;
using System.Runtime.CompilerServices;
using System.Text;
using DevExpress.Drawing;
using DevExpress.XtraPrinting;

public static class Enumerators
{
    /// <summary>
    /// The Application field is a fixed string, not read from the row. The Author, Keywords,
    /// Subject and Title values come from columns.
    /// </summary>
    public static PdfExportOptions pdfExportOptions(DataRow StartupRow)
    {
        PdfExportOptions pdfOptions = new PdfExportOptions();
        try
        {
            if (StartupRow != null)
            {
                // A missing column or a value Conversions cannot turn into the target type throws
                // here and leaves through the catch below. The caller gets no partly filled
                // object.
                pdfOptions.Compressed = Conversions.ToBoolean(StartupRow["pdfCompressed"]);
                pdfOptions.ConvertImagesToJpeg = Conversions.ToBoolean(StartupRow["pdfConvertImagesToJpeg"]);
                pdfOptions.DocumentOptions.Application = "Gallanex Impact for ACT!";
                pdfOptions.DocumentOptions.Author = Conversions.ToString(StartupRow["pdfDocumentOptions_Author"]);
                pdfOptions.DocumentOptions.Keywords = Conversions.ToString(StartupRow["pdfDocumentOptions_Keywords"]);
                pdfOptions.DocumentOptions.Subject = Conversions.ToString(StartupRow["pdfDocumentOptions_Subject"]);
                pdfOptions.DocumentOptions.Title = Conversions.ToString(StartupRow["pdfDocumentOptions_Title"]);
                pdfOptions.ImageQuality = (PdfJpegImageQuality)100;
                pdfOptions.NeverEmbeddedFonts = Conversions.ToString(StartupRow["pdfNeverEmbeddedFonts"]);
                pdfOptions.NeverEmbeddedFonts = "Tahoma;Courier New";
            }
        }
        catch (Exception ex)
        {
            // Records the exception in Visual Basic's Err state, then throws the same exception
            // object on to the caller. Every factory in this class ends with this same pattern.
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return pdfOptions;
    }

    public static PdfPermissionsOptions PdfPermissionsOptions(DataRow StartupRow)
    {
        PdfPermissionsOptions pdfPermissionsOptions = new PdfPermissionsOptions();
        try
        {
            if (StartupRow != null)
            {
                // Both columns are stored integers cast straight to the permission enums. A cast
                // to an enum does not check the range, so any number passes into the options
                // unchanged.
                pdfPermissionsOptions.ChangingPermissions = (ChangingPermissions)Conversions.ToInteger(StartupRow["pdfPermissionOptions_ChangingPermissions"]);
                pdfPermissionsOptions.PrintingPermissions = (PrintingPermissions)Conversions.ToInteger(StartupRow["pdfPermissionOptions_PrintingPermissions"]);
            }
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return pdfPermissionsOptions;
    }

    public static CsvExportOptions CsvExportOptions(DataRow StartupRow)
    {
        CsvExportOptions csvOptions = new CsvExportOptions();
        try
        {
            if (StartupRow != null)
            {
                object CSVEncoding = StartupRow["CSVEncoding"];
                // Encodings are chosen by exact, case-sensitive comparison with full type-path
                // strings, because false selects binary comparison. "System.Text.Encoding.UTF8"
                // picks UTF8, but "UTF8", "utf-8" or a null value match nothing and leave the
                // library's default encoding.
                if (Operators.ConditionalCompareObjectEqual(CSVEncoding, "System.Text.Encoding.ASCII", false))
                {
                    csvOptions.Encoding = System.Text.Encoding.ASCII;
                }
                else if (Operators.ConditionalCompareObjectEqual(CSVEncoding, "System.Text.Encoding.BigEndianUnicode", false))
                {
                    csvOptions.Encoding = System.Text.Encoding.BigEndianUnicode;
                }
                else if (Operators.ConditionalCompareObjectEqual(CSVEncoding, "System.Text.Encoding.Unicode", false))
                {
                    csvOptions.Encoding = System.Text.Encoding.Unicode;
                }
                else if (Operators.ConditionalCompareObjectEqual(CSVEncoding, "System.Text.Encoding.UTF32", false))
                {
                    csvOptions.Encoding = System.Text.Encoding.UTF32;
                }
                else if (Operators.ConditionalCompareObjectEqual(CSVEncoding, "System.Text.Encoding.UTF7", false))
                {
                    csvOptions.Encoding = System.Text.Encoding.UTF7;
                }
                else if (Operators.ConditionalCompareObjectEqual(CSVEncoding, "System.Text.Encoding.UTF8", false))
                {
                    csvOptions.Encoding = System.Text.Encoding.UTF8;
                }
                // Text mode, separator and quoting are read after the encoding check, so they are
                // applied whether or not an encoding matched.
                csvOptions.TextExportMode = (TextExportMode)Conversions.ToInteger(StartupRow["CSVTextExportMode"]);
                csvOptions.Separator = Conversions.ToString(StartupRow["CSVTextSeparator"]);
                csvOptions.QuoteStringsWithSeparators = Conversions.ToBoolean(StartupRow["CSVQuoteStringsWithSeparators"]);
            }
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return csvOptions;
    }

    public static ImageExportOptions ImageExportOptions(DataRow StartupRow)
    {
        ImageExportOptions imgOptions = new ImageExportOptions();
        try
        {
            if (StartupRow != null)
            {
                // ExportMode and Resolution come straight from integer columns. Only the image
                // format needs the mapping below.
                imgOptions.ExportMode = (ImageExportMode)Conversions.ToInteger(StartupRow["IMGExportMode"]);
                imgOptions.Resolution = Conversions.ToInteger(StartupRow["IMGResolution"]);
                // IMGFormat uses the ImageFormats numbering, 0 = BMP through 6 = WMF, and each
                // case converts the matching System.Drawing format to DXImageFormat. Any other
                // number falls to JPEG, so 4 gives PNG while 9 or -1 gives JPEG.
                switch (Convert.ToInt32(RuntimeHelpers.GetObjectValue(StartupRow["IMGFormat"])))
                {
                    case 0:
                        imgOptions.Format = (DXImageFormat)ImageFormat.Bmp;
                        break;
                    case 1:
                        imgOptions.Format = (DXImageFormat)ImageFormat.Emf;
                        break;
                    case 2:
                        imgOptions.Format = (DXImageFormat)ImageFormat.Gif;
                        break;
                    case 3:
                        imgOptions.Format = (DXImageFormat)ImageFormat.Jpeg;
                        break;
                    case 4:
                        imgOptions.Format = (DXImageFormat)ImageFormat.Png;
                        break;
                    case 5:
                        imgOptions.Format = (DXImageFormat)ImageFormat.Tiff;
                        break;
                    case 6:
                        imgOptions.Format = (DXImageFormat)ImageFormat.Wmf;
                        break;
                    default:
                        imgOptions.Format = (DXImageFormat)ImageFormat.Jpeg;
                        break;
                }
            }
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return imgOptions;
    }

    public static HtmlExportOptions HtmlExportOptions(DataRow StartupRow)
    {
        HtmlExportOptions htmlOptions = new HtmlExportOptions();
        try
        {
            if (StartupRow != null)
            {
                // The HTML options read five HTML-prefixed columns plus PageRange.
                htmlOptions.CharacterSet = Conversions.ToString(StartupRow["HTMLCharacterSet"]);
                htmlOptions.EmbedImagesInHTML = Conversions.ToBoolean(StartupRow["HTMLEmbedImagesInHTML"]);
                htmlOptions.ExportMode = (HtmlExportMode)Conversions.ToInteger(StartupRow["HTMLExportMode"]);
                htmlOptions.PageRange = Conversions.ToString(StartupRow["PageRange"]);
                htmlOptions.RemoveSecondarySymbols = Conversions.ToBoolean(StartupRow["HTMLRemoveSecondarySymbols"]);
                htmlOptions.Title = Conversions.ToString(StartupRow["HTMLTitle"]);
                // The page border is fixed at 1 pixel gray and is set only inside the non-null
                // branch, so a null row keeps the library's border.
                htmlOptions.PageBorderColor = System.Drawing.Color.Gray;
                htmlOptions.PageBorderWidth = 1;
            }
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return htmlOptions;
    }

    public static MhtExportOptions MhtExportOptions(DataRow StartupRow)
    {
        MhtExportOptions mhtOptions = new MhtExportOptions();
        try
        {
            if (StartupRow != null)
            {
                // Reads the same HTML columns as HtmlExportOptions, so one set of stored HTML
                // settings drives both HTML and MHT output.
                mhtOptions.CharacterSet = Conversions.ToString(StartupRow["HTMLCharacterSet"]);
                mhtOptions.EmbedImagesInHTML = Conversions.ToBoolean(StartupRow["HTMLEmbedImagesInHTML"]);
                mhtOptions.ExportMode = (HtmlExportMode)Conversions.ToInteger(StartupRow["HTMLExportMode"]);
                mhtOptions.PageRange = Conversions.ToString(StartupRow["PageRange"]);
                mhtOptions.RemoveSecondarySymbols = Conversions.ToBoolean(StartupRow["HTMLRemoveSecondarySymbols"]);
                mhtOptions.Title = Conversions.ToString(StartupRow["HTMLTitle"]);
                mhtOptions.PageBorderColor = System.Drawing.Color.Gray;
                mhtOptions.PageBorderWidth = 1;
            }
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return mhtOptions;
    }

    public static RtfExportOptions RtfExportOptions(DataRow StartupRow)
    {
        RtfExportOptions rtfOptions = new RtfExportOptions();
        try
        {
            if (StartupRow != null)
            {
                // RTF reads only its mode, watermark flag and the shared PageRange.
                rtfOptions.ExportMode = (RtfExportMode)Conversions.ToInteger(StartupRow["RTFExportMode"]);
                rtfOptions.ExportWatermarks = Conversions.ToBoolean(StartupRow["RTFExportWatermarks"]);
                rtfOptions.PageRange = Conversions.ToString(StartupRow["PageRange"]);
            }
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return rtfOptions;
    }

    public static TextExportOptions TextExportOptions(DataRow StartupRow)
    {
        TextExportOptions txtOptions = new TextExportOptions();
        try
        {
            if (StartupRow != null)
            {
                // Uses the same case-sensitive full-name matching as CsvExportOptions, but reads
                // TXTEncoding. An unmatched value keeps the library default.
                object TXTEncoding = StartupRow["TXTEncoding"];
                if (Operators.ConditionalCompareObjectEqual(TXTEncoding, "System.Text.Encoding.ASCII", false))
                {
                    txtOptions.Encoding = System.Text.Encoding.ASCII;
                }
                else if (Operators.ConditionalCompareObjectEqual(TXTEncoding, "System.Text.Encoding.BigEndianUnicode", false))
                {
                    txtOptions.Encoding = System.Text.Encoding.BigEndianUnicode;
                }
                else if (Operators.ConditionalCompareObjectEqual(TXTEncoding, "System.Text.Encoding.Unicode", false))
                {
                    txtOptions.Encoding = System.Text.Encoding.Unicode;
                }
                else if (Operators.ConditionalCompareObjectEqual(TXTEncoding, "System.Text.Encoding.UTF32", false))
                {
                    txtOptions.Encoding = System.Text.Encoding.UTF32;
                }
                else if (Operators.ConditionalCompareObjectEqual(TXTEncoding, "System.Text.Encoding.UTF7", false))
                {
                    txtOptions.Encoding = System.Text.Encoding.UTF7;
                }
                else if (Operators.ConditionalCompareObjectEqual(TXTEncoding, "System.Text.Encoding.UTF8", false))
                {
                    txtOptions.Encoding = System.Text.Encoding.UTF8;
                }
                // The TXT columns are separate from the CSV ones, so the two text formats can use
                // different separators and quoting.
                txtOptions.QuoteStringsWithSeparators = Conversions.ToBoolean(StartupRow["TXTQuoteStringsWithSeparators"]);
                txtOptions.Separator = Conversions.ToString(StartupRow["TXTTextSeparator"]);
                txtOptions.TextExportMode = (TextExportMode)Conversions.ToInteger(StartupRow["TXTTextExportMode"]);
            }
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return txtOptions;
    }

    public static XlsExportOptions XlsExportOptions(DataRow StartupRow)
    {
        XlsExportOptions xlsOptions = new XlsExportOptions();
        try
        {
            if (StartupRow != null)
            {
                // Reads the XLS-prefixed columns, which XlsxExportOptions also reads.
                xlsOptions.ExportHyperlinks = Conversions.ToBoolean(StartupRow["XLSExportHyperlinks"]);
                xlsOptions.ExportMode = (XlsExportMode)Conversions.ToInteger(StartupRow["XLSExportMode"]);
                xlsOptions.PageRange = Conversions.ToString(StartupRow["PageRange"]);
                xlsOptions.SheetName = Conversions.ToString(StartupRow["XLSSheetName"]);
                xlsOptions.ShowGridLines = Conversions.ToBoolean(StartupRow["XLSShowGridLines"]);
                // Both warnings are switched off whenever a row is given. 256 columns and 65536
                // rows are the sheet limits of the legacy XLS format.
                xlsOptions.Suppress256ColumnsWarning = true;
                xlsOptions.Suppress65536RowsWarning = true;
                xlsOptions.TextExportMode = (TextExportMode)Conversions.ToInteger(StartupRow["XLSTextExportMode"]);
            }
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return xlsOptions;
    }

    public static XlsxExportOptions XlsxExportOptions(DataRow StartupRow)
    {
        XlsxExportOptions xlsxOptions = new XlsxExportOptions();
        try
        {
            if (StartupRow != null)
            {
                // XLSX reuses the XLS columns. The same XLSExportMode integer is cast to
                // XlsxExportMode here and to XlsExportMode in XlsExportOptions, and there are no
                // separate XLSX columns.
                xlsxOptions.ExportHyperlinks = Conversions.ToBoolean(StartupRow["XLSExportHyperlinks"]);
                xlsxOptions.ExportMode = (XlsxExportMode)Conversions.ToInteger(StartupRow["XLSExportMode"]);
                xlsxOptions.PageRange = Conversions.ToString(StartupRow["PageRange"]);
                xlsxOptions.SheetName = Conversions.ToString(StartupRow["XLSSheetName"]);
                xlsxOptions.ShowGridLines = Conversions.ToBoolean(StartupRow["XLSShowGridLines"]);
                xlsxOptions.TextExportMode = (TextExportMode)Conversions.ToInteger(StartupRow["XLSTextExportMode"]);
            }
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return xlsxOptions;
    }

    /// <summary>
    /// Unlike ImageExportOptions, there is no null check here; IMGFormat is mapped through the
    /// format switch in ImageExportOptions.
    /// </summary>
    public static ImageExportOptions ImgExportOptions(DataRow StartupRow)
    {
        ImageExportOptions imgOptions = new ImageExportOptions();
        try
        {
            imgOptions.ExportMode = (ImageExportMode)Conversions.ToInteger(StartupRow["IMGExportMode"]);
            // The format comes from a second, fully built ImageExportOptions object, so the
            // IMGFormat switch is kept in one place. That call re-reads ExportMode and Resolution
            // too, and its other fields are discarded.
            imgOptions.Format = ImageExportOptions(StartupRow).Format;
            imgOptions.Resolution = Conversions.ToInteger(StartupRow["IMGResolution"]);
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Exception exception1 = ex;
            throw exception1;
        }
        return imgOptions;
    }


    /// <summary>
    /// Only OneWeek, OneMonth and OneYear get fixed labels here. Every other member returns its
    /// name, so TwoMonth gives "TwoMonth", not the "2 Months" in its Description.
    /// </summary>
    public static string GetDaysInPastLabel(DaysInPast value)
    {
        switch (value)
        {
            case DaysInPast.OneWeek: return "1 Week";
            case DaysInPast.OneMonth: return "1 Month";
            case DaysInPast.OneYear: return "1 Year";
        }
        return value.ToString();
    }

    public static DateTime GetStartDate(DaysInPast range)
    {
        // The member's integer is the number of days subtracted from today at midnight. OneMonth
        // goes back 30 days and TenYear goes back 3650 days, so leap days are not counted.
        return DateTime.Today.AddDays(-(int)range);
    }

    /// <summary>
    /// ButtonMode, EventMode and ToolbarMode are aliases with the same values as Button, Event and
    /// Toolbar, so comparisons treat them as equal. ToString on such a value may return either
    /// name, which affects any code that looks a member up by its name.
    /// </summary>
    public enum AiDesignMode
    {
        Button = 1,
        Event = 2,
        Toolbar = 3,
        /// <summary>A script run when a screen loads (no control on the panel).</summary>
        ScreenLoadEvent = 4,
        // The names the buttons give the same modes.
        ButtonMode = Button,
        EventMode = Event,
        ToolbarMode = Toolbar,
        /// <summary>The settings window's name for an action's button (a new value; it makes a plain button).</summary>
        ActionDesign = 5,
        /// <summary>An event of the designer overlay's bottom (timed) strip (a new value).</summary>
        Timed = 6
    }

    /// <summary>
    /// Research, Design and Report start at 1, so a default AiMode of 0 matches no member.
    /// </summary>
    public enum AiMode
    {
        Research = 1,
        Design = 2,
        Report = 3,
        // The prompt modes PromptRepository stores (by name) that no folder declared; new values.
        Analyze = 4,
        Execute = 5,
        Query = 6,
        /// <summary>The settings window's research prompts (a new value).</summary>
        Web = 7
    }

    /// <summary>
    /// The Description texts are what EnumUIHelper shows in combos. GetDaysValueFromCombo maps
    /// "Preview Report" back to 1.
    /// </summary>
    public enum AiReportMode
    {
        [Description("Ask Questions")]
        Conversation = 0,

        [Description("Preview Report")]
        Preview = 1,

        [Description("Generate Report")]
        Generate = 2
    }

    public enum AutoAction
    {
        Print = -1,
        ToFile = 0
    }

    public enum AutoActionOutputType
    {
        CSV = 0,
        IMG = 1,
        HTML = 2,
        XML = 3,
        MHT = 4,
        PDF = 5,
        RTF = 6,
        TXT = 7,
        XLS = 8,
        XLSX = 9,
        EMAIL = 10
    }

    /// <summary>
    /// Each value is a day count. GetStartDate subtracts it, and EnumUIHelper returns it as the
    /// combo value. Months are 30 days and years are 365 days, so ThreeYear is 3 × 365 = 1095.
    /// </summary>
    public enum DaysInPast
    {
        [Description("1 Week")]
        OneWeek = 7,

        [Description("2 Weeks")]
        twoWeek = 14,

        [Description("1 Month")]
        OneMonth = 30,

        [Description("2 Months")]
        TwoMonth = 60,

        [Description("3 Months")]
        ThreeMonths = 90,

        [Description("6 Months")]
        SixMonths = 180,

        [Description("1 Year")]
        OneYear = 365,

        [Description("2 Years")]
        TwoYear = 730,

        [Description("3 Years")]
        ThreeYear = 1095,

        [Description("4 Years")]
        FourYear = 1460,

        [Description("5 Years")]
        FiveYear = 1825,

        [Description("10 Years")]
        TenYear = 3650
    }

    public enum EmailClient
    {
        SMTP = 0,
        OutLook = 1
    }

    /// <summary>
    /// The order and values match the IMGFormat switch in ImageExportOptions, so the stored number
    /// 3 means JPEG in both places.
    /// </summary>
    public enum ImageFormats
    {
        BMP = 0,
        EMF = 1,
        GIF = 2,
        JPEG = 3,
        PNG = 4,
        TIFF = 5,
        WMF = 6
    }

    public enum PrinterStatus
    {
        PrinterOther = 1,
        PrinterUnknown = 2,
        PrinterIdle = 3,
        PrinterPrinting = 4,
        PrinterWarmingUp = 5,
        PrinterStopped = 6,
        PrinterOffline = 7
    }

    public enum RememberRunCriteria
    {
        Always = 0,
        Ask = 1,
        Never = 2
    }

    public enum ReportScopeMode
    {
        Current = 1,
        Lookup = 2,
        All = 3
    }

    public enum ReportScopeType
    {
        Contact = 1,
        Company = 2,
        Group = 3,
        Opportunity = 4
    }

    /// <summary>
    /// Numbering starts at 0 with Act, so a default ReportStyle is Act.
    /// </summary>
    public enum ReportStyle
    {
        Act = 0,
        Basic = 1,
        Colorfull = 2,
        Corporate = 3,
        DarkMode = 4,
        FlatClean = 5,
        HighContrast = 6,
        Modern = 7,
        Impact = 8,
        /// <summary>The AI report helper's default style (a new value).</summary>
        OneParagraphPerRecord = 9
    }

    /// <summary>
    /// No member has the value 9: Label is 8 and Chart is 10.
    /// </summary>
    public enum ReportType
    {
        Standard = 1,
        Envelope = 2,
        Stepped1toMany = 3,
        Grouped1toMany = 4,
        Compressed1toMany = 5,
        Form = 6,
        MultiColumn = 7,
        Label = 8,
        Chart = 10,
        /// <summary>The AI report helper's table report (a new value).</summary>
        Table = 11
    }

    /// <summary>
    /// None is 0, so an unassigned ResizeHandle means no handle. Each long name is an alias with
    /// the same value as a compass name, so Top == N and BottomLeft == SW, and ToString may return
    /// either name.
    /// </summary>
    public enum ResizeHandle
    {
        None,
        N,
        S,
        E,
        W,
        NE,
        NW,
        SE,
        SW,
        // The names the designer's resize controller gives the same handles.
        Top = N,
        Bottom = S,
        Right = E,
        Left = W,
        TopRight = NE,
        TopLeft = NW,
        BottomRight = SE,
        BottomLeft = SW
    }

    /// <summary>
    /// The members take the implicit values 0, 1 and 2 in declared order.
    /// </summary>
    public enum RunCriteriaMode
    {
        editable, 
         isDefault, 
         append 
    }

}
