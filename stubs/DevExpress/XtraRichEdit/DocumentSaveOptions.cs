// Stands in for DevExpress.XtraRichEdit.DocumentSaveOptions (outside code that can't be had): the format a document is saved in, kept as set.
namespace DevExpress.XtraRichEdit
{
    public class DocumentSaveOptions
    {
        public DocumentFormat CurrentFormat { get; set; }
        public DocumentFormat DefaultFormat { get; set; }
        public string CurrentFileName { get; set; }
    }
}
