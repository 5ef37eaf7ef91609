// Stands in for DevExpress.XtraEditors.SearchControl (outside code that can't be had): a search box: a text box whose
// text the program filters by as it changes (TextChanged); its settings are a RepositoryItemSearchControl.
namespace DevExpress.XtraEditors
{
    public class SearchControl : TextEdit
    {
        private DevExpress.XtraEditors.Repository.RepositoryItemSearchControl properties;

        public new DevExpress.XtraEditors.Repository.RepositoryItemSearchControl Properties
        {
            get { return properties ?? (properties = new DevExpress.XtraEditors.Repository.RepositoryItemSearchControl()); }
        }
    }
}
