// Stands in for Microsoft.Office.Interop.Word.WdFieldType: the values Word gives this setting.
namespace Microsoft.Office.Interop.Word
{
    public enum WdFieldType
    {
        wdFieldEmpty = -1,
        wdFieldMergeField = 59,
        wdFieldDocVariable = 64,
        wdFieldHyperlink = 88
    }
}
