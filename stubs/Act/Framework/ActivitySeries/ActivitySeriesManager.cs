// Stand-in for Act.Framework.ActivitySeries.ActivitySeriesManager (ActFramework.ActivitySeries): the activity series
// templates of the database. The stand-in's data file has no table of series templates, so the list it gives is empty.
using System.Collections.Generic;

namespace Act.Framework.ActivitySeries
{
    public class ActivitySeriesManager
    {
        private readonly List<ActivitySeries> templates = new List<ActivitySeries>();

        internal ActivitySeriesManager() { }

        /// <summary>The series templates, ordered by name.</summary>
        public ActivitySeries[] GetActivitySeriesTemplates()
        {
            List<ActivitySeries> list = new List<ActivitySeries>(templates);
            list.Sort((a, b) => string.Compare(a.Name, b.Name, System.StringComparison.CurrentCultureIgnoreCase));
            return list.ToArray();
        }
    }
}
