// Stands in for DevExpress.XtraCharts.ValueDataMemberCollection (outside code that can't be had): the data members (columns) of a series' values.
namespace DevExpress.XtraCharts
{
    public class ValueDataMemberCollection : System.Collections.Generic.List<string>
    {
        public new void AddRange(System.Collections.Generic.IEnumerable<string> members) { base.AddRange(members); }
    }
}
