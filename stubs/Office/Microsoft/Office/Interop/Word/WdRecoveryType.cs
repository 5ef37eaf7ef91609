// Stands in for Microsoft.Office.Interop.Word.WdRecoveryType: the values Word gives this setting.
namespace Microsoft.Office.Interop.Word
{
    public enum WdRecoveryType
    {
        wdPasteDefault = 0,
        wdFormatOriginalFormatting = 16,
        wdFormatPlainText = 22
    }
}
