// Stands in for Janus.Windows.GridEX.RowType: the kind of a grid row.
namespace Janus.Windows.GridEX
{
    public enum RowType
    {
        Record,
        GroupHeader,
        GroupFooter,
        NewRecord,
        TotalRow,
        FilterRow,
        GroupTotalRow
    }
}
