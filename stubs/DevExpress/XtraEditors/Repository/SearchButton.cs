// Stands in for DevExpress.XtraEditors.Repository.SearchButton (outside code that can't be had): a search box's search button.
namespace DevExpress.XtraEditors.Repository
{
    public class SearchButton : DevExpress.XtraEditors.Controls.EditorButton
    {
    }
}
