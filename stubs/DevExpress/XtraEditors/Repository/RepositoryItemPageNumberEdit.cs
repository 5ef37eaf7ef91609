// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemPageNumberEdit (outside code that can't be had): the in-place editor settings that a bar edit item names.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemPageNumberEdit : RepositoryItem
    {
        /// <summary>The input mask of the page number.</summary>
        public DevExpress.XtraEditors.Mask.MaskProperties Mask { get; } = new DevExpress.XtraEditors.Mask.MaskProperties();
    }
}
