// Stands in for Act.Framework.Histories.HistoryType (outside code that can't be had): a kind of history, the
// result of an activity type (rows of the HistoryType table of the data file).
namespace Act.Framework.Histories
{
    public class HistoryType
    {
        public HistoryType() { }

        /// <summary>The history type of a kind the program records itself (not a result of an activity type): its number
        /// is the negative of the kind's, so that it never meets a type of the HistoryType table.</summary>
        public HistoryType(SystemHistoryType systemType)
        {
            ID = -(int)systemType; Name = systemType.ToString(); SystemType = systemType;
        }

        /// <summary>The kind the program records, for a type made from one (None for a type of the table).</summary>
        public SystemHistoryType SystemType { get; private set; }

        internal HistoryType(int id, string name, string activityTypeName)
        {
            ID = id; Name = name; ActivityTypeName = activityTypeName;
        }

        public int ID { get; private set; }
        public string Name { get; private set; }

        /// <summary>The activity type whose results this type records (Call, Meeting, To-do ...).</summary>
        public string ActivityTypeName { get; private set; }

        public override string ToString() { return Name; }

        /// <summary>Two instances of one type of the database are equal (lists hold fresh instances).</summary>
        public override bool Equals(object obj)
        {
            HistoryType other = obj as HistoryType;
            return other != null && other.ID == ID && other.Name == Name;
        }

        public override int GetHashCode() { return ID; }

        /// <summary>How the activity was cleared: the type's name less its activity type ("Completed" of "Call
        /// Completed"); the whole name for a type of no activity.</summary>
        public string ClearType
        {
            get
            {
                string name = Name ?? "";
                if (!string.IsNullOrEmpty(ActivityTypeName) && name.StartsWith(ActivityTypeName + " ", System.StringComparison.OrdinalIgnoreCase))
                    return name.Substring(ActivityTypeName.Length + 1);
                return name;
            }
        }

        /// <summary>The type's description: its name.</summary>
        public string Description { get { return Name; } }

        /// <summary>The type's number (ID).</summary>
        public int HistoryTypeId { get { return ID; } }
    }
}
