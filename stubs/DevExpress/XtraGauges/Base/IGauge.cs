// Stands in for DevExpress.XtraGauges.Base.IGauge (outside code that can't be had): a gauge a gauge control shows.
namespace DevExpress.XtraGauges.Base
{
    public interface IGauge
    {
        string Name { get; set; }
        System.Drawing.Rectangle Bounds { get; set; }
    }
}
