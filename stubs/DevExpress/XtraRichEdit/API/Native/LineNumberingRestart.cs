// Stands in for DevExpress.XtraRichEdit.API.Native.LineNumberingRestart (outside code that can't be had): when line numbers start again.
namespace DevExpress.XtraRichEdit.API.Native
{
    public enum LineNumberingRestart
    {
        NewPage,
        NewSection,
        Continuous
    }
}
