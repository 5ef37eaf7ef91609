// Stands in for DevExpress.XtraReports.UI.CalculatedFieldCollection (outside code that can't be had): the calculated fields of a report.
namespace DevExpress.XtraReports.UI
{
    public class CalculatedFieldCollection : System.Collections.ObjectModel.Collection<CalculatedField>
    {
    }
}
