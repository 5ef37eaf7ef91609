// Stands in for Act.Framework.Histories.HistoryFieldDescriptor: a field of the History table, read on a record like the
// fields of the other tables.
namespace Act.Framework.Histories
{
    public class HistoryFieldDescriptor : Act.Framework.ComponentModel.DBFieldDescriptor
    {
        public HistoryFieldDescriptor() { }

        /// <summary>The descriptor of a history field, read from the History table's column of that name.</summary>
        public HistoryFieldDescriptor(HistoryField field) { StoreTable = "History"; StoreColumn = field.ToString(); }

        internal HistoryFieldDescriptor(DataStore store, string column) : base(store, "History", column) { }

        /// <summary>ACT!'s name of a history field: the history's property (StartDate and EndDate for its start and end
        /// time), not a table's column as a contact field's real name.</summary>
        public override string Name { get { return StoreColumn == "StartTime" ? "StartDate" : StoreColumn == "EndTime" ? "EndDate" : StoreColumn; } }
    }
}
