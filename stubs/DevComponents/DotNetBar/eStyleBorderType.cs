// Stand-in for DevComponents.DotNetBar.eStyleBorderType.
namespace DevComponents.DotNetBar
{
    public enum eStyleBorderType { None, Solid, Etched }
}
