// Stands in for DevExpress.XtraRichEdit.Forms.Design.RepositoryItemFloatingObjectOutlineWeight (outside code that can't be had): the in-place editor settings of the rich-edit bars' floating object outline weight item.
namespace DevExpress.XtraRichEdit.Forms.Design
{
    public class RepositoryItemFloatingObjectOutlineWeight : DevExpress.XtraEditors.Repository.RepositoryItem
    {
        /// <summary>The editor's buttons, as set.</summary>
        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get; } = new DevExpress.XtraEditors.Controls.EditorButtonCollection();

        /// <summary>The rich-edit control whose document the editor reads, as set.</summary>
        public RichEditControl Control { get; set; }
    }
}
