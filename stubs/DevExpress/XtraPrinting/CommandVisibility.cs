// Stands in for DevExpress.XtraPrinting.CommandVisibility (outside code that can't be had): where a print-preview command shows
namespace DevExpress.XtraPrinting
{
    public enum CommandVisibility
    {
        None,
        Toolbar,
        Menu,
        All
    }
}
