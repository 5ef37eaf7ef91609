// Stands in for DevExpress.XtraGauges.Win.GaugeControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraGauges.Win
{
    public class GaugeControl
    {
    }
}
