// Stand-in for Act.Framework.ActivitySeries.ActivitySeries: a named activity series template (its items).
using System.Collections.Generic;

namespace Act.Framework.ActivitySeries
{
    public class ActivitySeries
    {
        public string Name { get; set; } = "";
        public string Description { get; set; } = "";
        public List<ActivitySeriesItem> Items { get; } = new List<ActivitySeriesItem>();

        public override string ToString() { return Name; }
    }
}
