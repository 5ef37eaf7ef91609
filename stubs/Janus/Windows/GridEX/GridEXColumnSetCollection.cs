// Stands in for Janus.Windows.GridEX.GridEXColumnSetCollection: the column sets of a table.
namespace Janus.Windows.GridEX
{
    public class GridEXColumnSetCollection : System.Collections.Generic.List<GridEXColumnSet>
    {
        /// <summary>The visible set shown at that display position (its Position), or null.</summary>
        public GridEXColumnSet GetColumnSetInPosition(int position)
        {
            return Find(s => s.Position == position);
        }
    }
}
