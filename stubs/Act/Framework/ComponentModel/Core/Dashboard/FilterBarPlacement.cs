// Stands in for Act.Framework.ComponentModel.Core.Dashboard.FilterBarPlacement (outside code that can't be had):
// where a dashboard component shows its filter bar.
namespace Act.Framework.ComponentModel.Core.Dashboard
{
    public enum FilterBarPlacement
    {
        None,
        Header,
        Top,
        Bottom
    }
}
