// Stands in for Janus.Windows.GridEX.GridArea: the part of the grid under a point.

namespace Janus.Windows.GridEX
{
    public enum GridArea
    {
        Nowhere,
        Cells,
        ColumnHeader,
        FilterBar,
        NewRecordRow,
        NonClientAreaOfHeaderRow,
        InnerControl,
        GroupByBox,
        TableHeaders,
        FilterRow,
        Header,
        Cell,
        Filter,
        NewRow,
        None,
        RecordSelector,
        Records,
        TableHeader,
        TotalRow,
        NonClientArea,
        TotalColumn,
        /// <summary>A record's cells.</summary>
        Record
    }
}
