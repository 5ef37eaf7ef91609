// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit (outside code that can't be had): the in-place editor settings that a bar edit item names.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemCheckedComboBoxEdit : RepositoryItem
    {
        private readonly System.Collections.Generic.List<object> items = new System.Collections.Generic.List<object>();
        private readonly DevExpress.Utils.AppearanceObject appearance = new DevExpress.Utils.AppearanceObject();

        /// <summary>The entries that can be checked.</summary>
        public System.Collections.Generic.List<object> Items { get { return items; } }

        public DevExpress.Utils.AppearanceObject Appearance { get { return appearance; } }

        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }

        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get; } = new DevExpress.XtraEditors.Controls.EditorButtonCollection();
    }
}
