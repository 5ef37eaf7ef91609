// Stands in for DevExpress.XtraBars.Docking2010.Views.DockingViewStyle (outside code that can't be had): the look of a document manager view
namespace DevExpress.XtraBars.Docking2010.Views
{
    public enum DockingViewStyle
    {
        Default,
        Classic,
        Light
    }
}
