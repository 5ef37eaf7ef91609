// Stands in for DevExpress.XtraEditors.Controls.SearchMode (outside code that can't be had): how a look-up
// editor finds entries from the typed text.
namespace DevExpress.XtraEditors.Controls
{
    public enum SearchMode
    {
        OnlyInPopup,
        AutoComplete,
        AutoFilter,
        AutoSearch
    }
}
