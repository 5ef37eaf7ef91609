// Stands in for DevExpress.XtraRichEdit.API.Native.TabInfo (outside code that can't be had): a tab stop.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class TabInfo
    {
        public float Position { get; set; }
    }
}
