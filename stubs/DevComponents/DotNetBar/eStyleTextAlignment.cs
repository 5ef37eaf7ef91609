// Stand-in for DevComponents.DotNetBar.eStyleTextAlignment.
namespace DevComponents.DotNetBar
{
    public enum eStyleTextAlignment { Near, Center, Far }
}
