// Stands in for DevExpress.XtraReports.UI.WatermarkCollection (outside code that can't be had): a report's
// watermarks.
using System.Collections.ObjectModel;

namespace DevExpress.XtraReports.UI
{
    public class WatermarkCollection : Collection<DevExpress.XtraPrinting.Drawing.Watermark>
    {
        public void AddRange(DevExpress.XtraPrinting.Drawing.Watermark[] watermarks)
        {
            if (watermarks == null) return;
            foreach (DevExpress.XtraPrinting.Drawing.Watermark w in watermarks) Add(w);
        }
    }
}
