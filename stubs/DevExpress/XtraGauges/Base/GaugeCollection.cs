// Stands in for DevExpress.XtraGauges.Base.GaugeCollection (outside code that can't be had): the gauges of a gauge control.
namespace DevExpress.XtraGauges.Base
{
    public class GaugeCollection : System.Collections.ObjectModel.Collection<IGauge>
    {
        public void AddRange(IGauge[] gauges) { foreach (var g in gauges) Add(g); }
    }
}
