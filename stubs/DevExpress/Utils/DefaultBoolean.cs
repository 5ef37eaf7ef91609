// Stands in for DevExpress.Utils.DefaultBoolean (outside code that can't be had): a three-state switch
// (Default = the editor's own setting).
namespace DevExpress.Utils
{
    public enum DefaultBoolean
    {
        True,
        False,
        Default
    }
}
