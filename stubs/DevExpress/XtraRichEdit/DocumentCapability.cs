// Stands in for DevExpress.XtraRichEdit.DocumentCapability (outside code that can't be had): whether a rich-edit feature is allowed.
namespace DevExpress.XtraRichEdit
{
    public enum DocumentCapability
    {
        Default,
        Disabled,
        Enabled,
        Hidden
    }
}
