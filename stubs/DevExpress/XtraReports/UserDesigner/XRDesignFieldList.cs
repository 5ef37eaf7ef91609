// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignFieldList (outside code that can't be had): the designer field list, a tree of the data source fields
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignFieldList : System.Windows.Forms.TreeView
    {
        /// <summary>Ascending or Descending sorts the fields by name; None keeps their order.</summary>
        public System.Windows.Forms.SortOrder SortOrder
        {
            get { return Sorted ? System.Windows.Forms.SortOrder.Ascending : System.Windows.Forms.SortOrder.None; }
            set { Sorted = value != System.Windows.Forms.SortOrder.None; }
        }
    }
}
