// Stand-in for Act.UI.ExitType: how a host dialog is left (OK only); SmartNotes passes it as a menu item's position.
namespace Act.UI
{
    public enum ExitType
    {
        OkOnly = 0
    }
}
