// Stand-in for DevComponents.DotNetBar.eCornerType.
namespace DevComponents.DotNetBar
{
    public enum eCornerType { Square, Rounded }
}
