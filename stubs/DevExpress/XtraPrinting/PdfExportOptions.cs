// Stands in for DevExpress.XtraPrinting.PdfExportOptions (outside code that can't be had): the options of a PDF export.
namespace DevExpress.XtraPrinting
{
    public class PdfExportOptions : ExportOptionsBase
    {
        public PdfPasswordSecurityOptions PasswordSecurityOptions { get; } = new PdfPasswordSecurityOptions();
        public PdfDocumentOptions DocumentOptions { get; } = new PdfDocumentOptions();
        public string NeverEmbeddedFonts { get; set; } = "";
        public bool Compressed { get; set; }
        public bool ConvertImagesToJpeg { get; set; } = true;
        public PdfJpegImageQuality ImageQuality { get; set; } = PdfJpegImageQuality.Highest;
    }
}
