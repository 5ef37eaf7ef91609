// Stands in for DevExpress.XtraPrinting.ChangingPermissions (outside code that can't be had): what a PDF lets its reader change.
namespace DevExpress.XtraPrinting
{
    public enum ChangingPermissions
    {
        None,
        InsertingDeletingRotating,
        FillingSigning,
        CommentingFillingSigning,
        AnyExceptExtractingPages
    }
}
