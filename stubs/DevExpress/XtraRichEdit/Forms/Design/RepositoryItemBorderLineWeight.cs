// Stands in for DevExpress.XtraRichEdit.Forms.Design.RepositoryItemBorderLineWeight (outside code that can't be had): the in-place editor settings of the rich-edit bars' table border line weight item.
namespace DevExpress.XtraRichEdit.Forms.Design
{
    public class RepositoryItemBorderLineWeight : DevExpress.XtraEditors.Repository.RepositoryItem
    {
        /// <summary>The editor's buttons, as set.</summary>
        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get; } = new DevExpress.XtraEditors.Controls.EditorButtonCollection();

        /// <summary>The rich-edit control whose document the editor reads, as set.</summary>
        public RichEditControl Control { get; set; }
    }
}
