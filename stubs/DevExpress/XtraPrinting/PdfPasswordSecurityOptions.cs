// Stands in for DevExpress.XtraPrinting.PdfPasswordSecurityOptions (outside code that can't be had): the passwords of a PDF and its permissions, kept as set.
namespace DevExpress.XtraPrinting
{
    public class PdfPasswordSecurityOptions
    {
        public string OpenPassword { get; set; }
        public string PermissionsPassword { get; set; }
        public PdfPermissionsOptions PermissionsOptions { get; } = new PdfPermissionsOptions();
    }
}
