// Stands in for DevExpress.XtraRichEdit.API.Native.SectionPage (outside code that can't be had): a section's page size (in documents, 1/300 inch), kept as set.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class SectionPage
    {
        public float Width { get; set; } = 2550f;
        public float Height { get; set; } = 3300f;
    }
}
