// Stands in for DevExpress.XtraReports.UserDesigner.DesignRepositoryItemComboBox (outside code that can't be had): the designer's combo box editor settings.
namespace DevExpress.XtraReports.UserDesigner
{
    public class DesignRepositoryItemComboBox : DevExpress.XtraEditors.Repository.RepositoryItem
    {
        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get; } = new DevExpress.XtraEditors.Controls.EditorButtonCollection();
        public bool AutoComplete { get; set; } = true;
    }
}
