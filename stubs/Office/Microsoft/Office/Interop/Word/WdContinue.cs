// Stands in for Microsoft.Office.Interop.Word.WdContinue: the values Word gives this setting.
namespace Microsoft.Office.Interop.Word
{
    public enum WdContinue
    {
        wdContinueDisabled,
        wdResetList,
        wdContinueList
    }
}
