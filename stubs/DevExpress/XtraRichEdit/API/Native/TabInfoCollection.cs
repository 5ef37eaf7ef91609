// Stands in for DevExpress.XtraRichEdit.API.Native.TabInfoCollection (outside code that can't be had): a paragraph's tab stops.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class TabInfoCollection: System.Collections.Generic.List<TabInfo>
    {

    }
}
