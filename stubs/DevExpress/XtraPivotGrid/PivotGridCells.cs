// Stands in for DevExpress.XtraPivotGrid.PivotGridCells (outside code that can't be had): the data cells of a pivot
// grid; a column for each distinct combination of the column fields' values.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridCells
    {
        private readonly PivotGridControl pivot;

        public PivotGridCells(PivotGridControl pivot) { this.pivot = pivot; }

        /// <summary>The number of distinct combinations of the column-area fields' values in the data (1 with none).</summary>
        public int ColumnCount
        {
            get
            {
                var columns = pivot.GetFieldsByArea(PivotArea.ColumnArea);
                System.Data.DataTable table = pivot.DataTable();
                if (columns.Count == 0 || table == null) return 1;
                var seen = new System.Collections.Generic.HashSet<string>();
                foreach (System.Data.DataRow r in table.Rows)
                    seen.Add(string.Join("\u0001", columns.ConvertAll(f => table.Columns.Contains(f.FieldName ?? "") ? System.Convert.ToString(r[f.FieldName]) : "")));
                return System.Math.Max(seen.Count, 1);
            }
        }
    }
}
