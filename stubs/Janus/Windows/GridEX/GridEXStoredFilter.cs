// Stands in for Janus.Windows.GridEX.GridEXStoredFilter: a filter condition kept by a table under a
// key, with a tag and a description, to be applied again later.
namespace Janus.Windows.GridEX
{
    public class GridEXStoredFilter
    {
        public string Key { get; set; }

        public object Tag { get; set; }

        public string Description { get; set; }

        public GridEXFilterCondition FilterCondition { get; set; }
    }
}
