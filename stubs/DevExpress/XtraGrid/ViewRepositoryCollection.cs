// Stands in for DevExpress.XtraGrid.ViewRepositoryCollection (outside code that can't be had): the views of a grid.
namespace DevExpress.XtraGrid
{
    public class ViewRepositoryCollection : System.Collections.Generic.List<DevExpress.XtraGrid.Views.Base.BaseView>
    {
    }
}
