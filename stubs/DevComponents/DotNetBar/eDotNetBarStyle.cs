// Stand-in for DevComponents.DotNetBar.eDotNetBarStyle.
namespace DevComponents.DotNetBar
{
    public enum eDotNetBarStyle { Office2007 }
}
