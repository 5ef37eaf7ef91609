// Stands in for DevExpress.XtraReports.UI.GroupFieldCollection (outside code that can't be had): the fields a band groups or sorts by, in order.
namespace DevExpress.XtraReports.UI
{
    public class GroupFieldCollection : System.Collections.ObjectModel.Collection<GroupField>
    {
        public void AddRange(GroupField[] fields) { foreach (var f in fields) Add(f); }
    }
}
