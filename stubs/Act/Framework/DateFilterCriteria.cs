// Stand-in for Act.Framework.DateFilterCriteria: records whose date field lies between two dates.
using System;

namespace Act.Framework
{
    public class DateFilterCriteria : IFilterCriteria
    {
        private readonly Act.Framework.ComponentModel.DBFieldDescriptor field;

        public DateFilterCriteria(Act.Framework.ComponentModel.DBFieldDescriptor field, DateTime start, DateTime end)
        {
            this.field = field; Start = start; End = end;
        }

        public DateTime Start { get; private set; }
        public DateTime End { get; private set; }

        /// <summary>Compare dates only (no times).</summary>
        public bool UseShortDateTime { get; set; }

        private string Format(DateTime d) { return d.ToString(UseShortDateTime ? "yyyy-MM-dd" : "yyyy-MM-dd HH:mm:ss"); }

        public string GetClause()
        {
            string name = field == null ? "" : field.Name;
            return name + " >= '" + Format(Start) + "' AND " + name + " <= '" + Format(End) + "'";
        }

        internal bool PassesRecord(Record record)
        {
            if (field == null) return true;
            object v = field.ValueOf(record);
            if (!(v is DateTime)) return false;
            DateTime d = (DateTime)v, start = Start, end = End;
            if (UseShortDateTime) { d = d.Date; start = start.Date; end = end.Date; }
            return d >= start && d <= end;
        }
    }
}
