// Stands in for DevExpress.Utils.VertAlignment (outside code that can't be had): where text sits down an editor.
namespace DevExpress.Utils
{
    public enum VertAlignment
    {
        Default,
        Top,
        Center,
        Bottom
    }
}
