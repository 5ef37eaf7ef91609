// Stands in for DevExpress.XtraPrinting.PdfJpegImageQuality (outside code that can't be had): the quality of the JPEG images a PDF holds.
namespace DevExpress.XtraPrinting
{
    public enum PdfJpegImageQuality
    {
        Lowest,
        Low,
        Medium,
        High,
        Highest
    }
}
