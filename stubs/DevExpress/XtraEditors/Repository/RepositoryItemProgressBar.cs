// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemProgressBar (outside code that can't be had): the in-place editor settings that a bar edit item names.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemProgressBar : RepositoryItem
    {
        // Name and UseParentBackground come from RepositoryItem.
    }
}
