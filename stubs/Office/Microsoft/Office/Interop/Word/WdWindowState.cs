// Stands in for Microsoft.Office.Interop.Word.WdWindowState: the values Word gives a window's state.
namespace Microsoft.Office.Interop.Word
{
    public enum WdWindowState
    {
        wdWindowStateNormal = 0,
        wdWindowStateMaximize = 1,
        wdWindowStateMinimize = 2
    }
}
