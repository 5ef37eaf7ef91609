// Stands in for Janus.Windows.GridEX.GridEXGroupHeaderTotal: a total in a group header of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXGroupHeaderTotal
    {
        public GridEXGroupHeaderTotal() { }

        /// <summary>A total of a column by an aggregate function, shown under that column.</summary>
        public GridEXGroupHeaderTotal(GridEXColumn column, AggregateFunction aggregateFunction) { Column = column; ColumnAlign = column; AggregateFunction = aggregateFunction; }

        public GridEXColumn Column { get; set; }
        public AggregateFunction AggregateFunction { get; set; }

        public GridEXTable Table { get; set; }

        public string Key { get; set; }

        /// <summary>The column under which the total shows.</summary>
        public GridEXColumn ColumnAlign { get; set; }

        public FormatMode TotalFormatMode { get; set; }
        public string TotalFormatString { get; set; }
        public string TotalPrefix { get; set; }
        public string TotalSuffix { get; set; }

        private readonly GridEXFormatStyle formatStyle = new GridEXFormatStyle();
        public GridEXFormatStyle FormatStyle { get { return formatStyle; } }
    }
}
