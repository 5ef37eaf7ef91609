// Stands in for DevExpress.XtraPrinting.PdfPermissionsOptions (outside code that can't be had): the permissions of an exported PDF.
namespace DevExpress.XtraPrinting
{
    public class PdfPermissionsOptions
    {
    }
}
