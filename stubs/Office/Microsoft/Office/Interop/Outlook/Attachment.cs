// Stands in for Microsoft.Office.Interop.Outlook.Attachment: one attached file and its MAPI properties.
namespace Microsoft.Office.Interop.Outlook
{
    public class Attachment
    {
        public Attachment(string pathName, string displayName)
        {
            PathName = pathName;
            FileName = System.IO.Path.GetFileName(pathName);
            DisplayName = displayName;
        }

        public string PathName { get; }
        public string FileName { get; }
        public string DisplayName { get; set; }
        public PropertyAccessor PropertyAccessor { get; } = new PropertyAccessor();
    }
}
