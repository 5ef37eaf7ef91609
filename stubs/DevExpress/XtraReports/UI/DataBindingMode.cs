// Stands in for DevExpress.XtraReports.UI.DataBindingMode (outside code that can't be had): how report controls bind to data.
namespace DevExpress.XtraReports.UI
{
    public enum DataBindingMode
    {
        Bindings,
        Expressions,
        ExpressionsAdvanced
    }
}
