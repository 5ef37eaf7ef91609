// Stands in for Microsoft.Office.Interop.Word.WdInformation: the values Word gives this setting.
namespace Microsoft.Office.Interop.Word
{
    public enum WdInformation
    {
        wdActiveEndAdjustedPageNumber = 1,
        wdStartOfRangeColumnNumber = 16,
        wdEndOfRangeColumnNumber = 17,
        wdStartOfRangeRowNumber = 13,
        wdEndOfRangeRowNumber = 14
    }
}
