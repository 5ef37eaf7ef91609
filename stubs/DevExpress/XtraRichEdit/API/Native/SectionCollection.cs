// Stands in for DevExpress.XtraRichEdit.API.Native.SectionCollection (outside code that can't be had): a document's sections (a plain-text document has one).
namespace DevExpress.XtraRichEdit.API.Native
{
    public class SectionCollection: System.Collections.Generic.List<Section>
    {

    }
}
