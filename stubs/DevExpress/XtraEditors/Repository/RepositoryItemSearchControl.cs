// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemSearchControl (outside code that can't be had): the
// settings of a search box: its buttons and the prompt it shows while empty, as set.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemSearchControl : System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }

        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get; } = new DevExpress.XtraEditors.Controls.EditorButtonCollection();
        public string NullValuePrompt { get; set; }
    }
}
