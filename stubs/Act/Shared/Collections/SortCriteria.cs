// Stands in for Act.Shared.Collections.SortCriteria (outside code that can't be had): a field and a direction
// that a list of records is ordered by.
namespace Act.Shared.Collections
{
    public class SortCriteria
    {
        public SortCriteria() { }

        public SortCriteria(Act.Framework.ComponentModel.DBFieldDescriptor field, System.ComponentModel.ListSortDirection direction)
        {
            Field = field; Direction = direction;
        }

        /// <summary>The field records are ordered by.</summary>
        public Act.Framework.ComponentModel.DBFieldDescriptor Field { get; private set; }

        public System.ComponentModel.ListSortDirection Direction { get; private set; }

        /// <summary>The field records are ordered by (as Field).</summary>
        public System.ComponentModel.PropertyDescriptor Property { get { return Field; } }

        /// <summary>The direction records are ordered in (as Direction).</summary>
        public System.ComponentModel.ListSortDirection Order { get { return Direction; } }

        /// <summary>Orders two records by the criteria in turn (the first that tells them apart decides).</summary>
        internal static int Compare(SortCriteria[] criteria, object x, object y)
        {
            if (criteria == null) return 0;
            foreach (SortCriteria c in criteria)
            {
                if (c == null || c.Field == null) continue;
                int order = System.Collections.Comparer.DefaultInvariant.Compare(c.Field.GetValue(x), c.Field.GetValue(y));
                if (order != 0) return c.Direction == System.ComponentModel.ListSortDirection.Descending ? -order : order;
            }
            return 0;
        }
    }
}
