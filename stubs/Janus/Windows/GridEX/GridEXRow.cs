// Stands in for Janus.Windows.GridEX.GridEXRow (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class GridEXRow
    {
        /// <summary>The item of the data source the row shows (a DataRowView for a bound table); null for no row.</summary>
        public object DataRow { get; internal set; }

        public RowType RowType { get; internal set; }
    }
}
