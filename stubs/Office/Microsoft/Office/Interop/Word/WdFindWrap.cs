// Stands in for Microsoft.Office.Interop.Word.WdFindWrap: the values Word gives this setting.
namespace Microsoft.Office.Interop.Word
{
    public enum WdFindWrap
    {
        wdFindStop = 0,
        wdFindContinue = 1,
        wdFindAsk = 2
    }
}
