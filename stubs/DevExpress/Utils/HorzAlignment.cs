// Stands in for DevExpress.Utils.HorzAlignment (outside code that can't be had): where text sits across an editor.
namespace DevExpress.Utils
{
    public enum HorzAlignment
    {
        Default,
        Near,
        Center,
        Far
    }
}
