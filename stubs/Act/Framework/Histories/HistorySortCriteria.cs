// Stand-in for Act.Framework.Histories.HistorySortCriteria: a history field and the direction a list of histories
// is ordered by.
namespace Act.Framework.Histories
{
    public class HistorySortCriteria : Act.Shared.Collections.SortCriteria
    {
        public HistorySortCriteria(HistoryFieldDescriptor field, System.ComponentModel.ListSortDirection direction) : base(field, direction) { }
    }
}
