// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemColorEdit (outside code that can't be had):
// a ColorEdit's settings (its buttons), kept as set.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemColorEdit : RepositoryItemTextEdit
    {
        private readonly DevExpress.XtraEditors.Controls.EditorButtonCollection buttons = new DevExpress.XtraEditors.Controls.EditorButtonCollection();

        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get { return buttons; } }
    }
}
