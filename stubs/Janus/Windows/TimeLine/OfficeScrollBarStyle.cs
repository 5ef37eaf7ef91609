// Stands in for Janus.Windows.TimeLine.OfficeScrollBarStyle: the style of the scroll bars in the Office visual style.
namespace Janus.Windows.TimeLine
{
    public enum OfficeScrollBarStyle { Default, Microsoft, Office }
}
