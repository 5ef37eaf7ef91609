// Stands in for Janus.Windows.Ribbon.ISupportsDesignerMouse: a part of a ribbon or status bar that the
// designer highlights while the mouse is over it.
namespace Janus.Windows.Ribbon
{
    public interface ISupportsDesignerMouse
    {
        bool DesignerMouseIn { get; set; }
    }
}
