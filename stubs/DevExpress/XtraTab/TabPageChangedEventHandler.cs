// Stands in for DevExpress.XtraTab.TabPageChangedEventHandler (outside code that can't be had): the handler of SelectedPageChanged.
namespace DevExpress.XtraTab
{
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);
}
