// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemFontEdit (outside code that can't be had): the in-place editor settings that a bar edit item names.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemFontEdit : RepositoryItem
    {
        /// <summary>The editor's buttons, as set.</summary>
        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get; } = new DevExpress.XtraEditors.Controls.EditorButtonCollection();
    }
}
