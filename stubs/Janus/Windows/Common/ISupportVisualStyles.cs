// Stands in for Janus.Windows.Common.ISupportVisualStyles: a control that takes its colours from a VisualStyleManager.
namespace Janus.Windows.Common
{
    public interface ISupportVisualStyles
    {
        VisualStyleManager VisualStyleManager { get; set; }
    }
}
