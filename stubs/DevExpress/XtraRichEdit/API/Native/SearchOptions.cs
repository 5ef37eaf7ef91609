// Stands in for DevExpress.XtraRichEdit.API.Native.SearchOptions (outside code that can't be had): how text is searched.
namespace DevExpress.XtraRichEdit.API.Native
{
    public enum SearchOptions
    {
        None = 0,
        CaseSensitive = 1,
        WholeWord = 2
    }
}
