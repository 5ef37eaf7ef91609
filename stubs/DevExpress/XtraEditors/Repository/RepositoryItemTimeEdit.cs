// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit (outside code that can't be had): the
// settings of a time editor (a DateEdit's CalendarTimeProperties): its buttons and mask, kept as set.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemTimeEdit : RepositoryItemTextEdit, System.ComponentModel.ISupportInitialize
    {
        private readonly DevExpress.XtraEditors.Controls.EditorButtonCollection buttons = new DevExpress.XtraEditors.Controls.EditorButtonCollection();

        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get { return buttons; } }

        public void BeginInit() { }

        public void EndInit() { }
    }
}
