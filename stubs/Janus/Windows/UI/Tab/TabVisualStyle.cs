// Stands in for Janus.Windows.UI.Tab.TabVisualStyle: the drawing style of a tab control.
namespace Janus.Windows.UI.Tab
{
    public enum TabVisualStyle { Standard, VisualStudio2005, Office2003, Office2007, Office2010, Optimistic }
}
