// Stands in for DevExpress.XtraPivotGrid.PivotGridFieldCollection (outside code that can't be had): the fields of a
// pivot grid; a field is found by its field name.
using System.Collections.Generic;

namespace DevExpress.XtraPivotGrid
{
    public class PivotGridFieldCollection : List<PivotGridField>
    {
        /// <summary>The field of that field name, or null.</summary>
        public PivotGridField this[string fieldName]
        {
            get { return Find(f => string.Equals(f.FieldName, fieldName, System.StringComparison.OrdinalIgnoreCase)); }
        }

        /// <summary>Adds a field for the column, last in its area.</summary>
        public PivotGridField Add(string fieldName, PivotArea area)
        {
            PivotGridField f = new PivotGridField(fieldName, area);
            f.AreaIndex = FindAll(x => x.Area == area).Count;
            Add(f);
            return f;
        }
    }
}
