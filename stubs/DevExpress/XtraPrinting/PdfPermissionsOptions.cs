// Stands in for DevExpress.XtraPrinting.PdfPermissionsOptions (outside code that can't be had): the permissions of an exported PDF.
namespace DevExpress.XtraPrinting
{
    public class PdfPermissionsOptions
    {
        public ChangingPermissions ChangingPermissions { get; set; }
        public bool EnableCoping { get; set; } = true;
        public PrintingPermissions PrintingPermissions { get; set; }
    }
}
