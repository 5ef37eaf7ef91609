// Stands in for Janus.Windows.TimeLine.VisualStyle: the drawing style of a time line.
namespace Janus.Windows.TimeLine
{
    public enum VisualStyle { Standard, Office2003, Office2007 }
}
