// Stands in for Act.Framework.FilterClause: filters joined by And or Or, used as one filter.
namespace Act.Framework
{
    public class FilterClause : IFilterCriteria
    {
        public enum LogicalConnector { And, Or }

        private readonly IFilterCriteria[] filters;
        private readonly LogicalConnector connector;

        public FilterClause(IFilterCriteria[] filters, LogicalConnector connector) { this.filters = filters; this.connector = connector; }

        /// <summary>The filters joined by And.</summary>
        public FilterClause(IFilterCriteria[] filters) : this(filters, LogicalConnector.And) { }
        /// <summary>A clause of one filter.</summary>
        public FilterClause(IFilterCriteria filter) : this(new[] { filter }, LogicalConnector.And) { }

        public string GetClause()
        {
            var parts = new System.Collections.Generic.List<string>();
            if (filters != null) foreach (IFilterCriteria f in filters) if (f != null) parts.Add("(" + f.GetClause() + ")");
            return string.Join(connector == LogicalConnector.And ? " AND " : " OR ", parts.ToArray());
        }

        internal bool Passes(Record record)
        {
            if (filters == null || filters.Length == 0) return true;
            foreach (IFilterCriteria f in filters)
            {
                bool ok = PassesOne(f, record);
                if (connector == LogicalConnector.And && !ok) return false;
                if (connector == LogicalConnector.Or && ok) return true;
            }
            return connector == LogicalConnector.And;
        }

        /// <summary>Whether a record passes every filter of the list (clauses and field comparisons).</summary>
        internal static bool PassesAll(IFilterCriteria[] filters, Record record)
        {
            if (filters != null) foreach (IFilterCriteria f in filters) if (!PassesOne(f, record)) return false;
            return true;
        }

        private static bool PassesOne(IFilterCriteria f, Record record)
        {
            if (f == null) return true;
            FilterClause clause = f as FilterClause;
            if (clause != null) return clause.Passes(record);
            ComparisonFilterCriteria comparison = f as ComparisonFilterCriteria;
            if (comparison != null) return comparison.PassesRecord(record);
            DateFilterCriteria dates = f as DateFilterCriteria;
            if (dates != null) return dates.PassesRecord(record);
            return true;
        }
    }
}
