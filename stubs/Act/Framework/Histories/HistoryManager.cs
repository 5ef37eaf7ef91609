// Stands in for Act.Framework.Histories.HistoryManager (ActFramework.Histories): the histories of the database.
// A history is a row of the History table of the data file: regarding, start and end time, details, its type and
// the contacts, groups and companies it is attached to. The table is made (and read from the data file) on first use.
using System;
using System.Collections.Generic;
using System.Data;

namespace Act.Framework.Histories
{
    public class HistoryManager
    {
        internal const string Table = "History";
        private readonly ActFramework framework;

        internal HistoryManager(ActFramework framework)
        {
            this.framework = framework;
            DataStore store = framework.Store;
            AddTypeTable(store);
            if (store.Table(Table) != null) return;
            DataTable t = store.Data.Tables.Add(Table);
            t.Columns.Add("ID", typeof(Guid));
            t.Columns.Add("Regarding");
            t.Columns.Add("StartTime", typeof(DateTime));
            t.Columns.Add("EndTime", typeof(DateTime));
            t.Columns.Add("Details");
            t.Columns.Add("HistoryTypeID", typeof(int));
            t.Columns.Add("ContactIDs");
            t.Columns.Add("GroupIDs");
            t.Columns.Add("CompanyIDs");
            t.Columns.Add("IsPrivate", typeof(bool));
            t.Columns.Add("Attachment");
            store.ReadRows(t);
        }

        internal const string TypeTable = "HistoryType";

        /// <summary>The history types (HistoryType rows of the data file: a number, a name and the activity type whose
        /// results they are); the table is made on first use.</summary>
        private static void AddTypeTable(DataStore store)
        {
            if (store.Table(TypeTable) != null) return;
            DataTable t = store.Data.Tables.Add(TypeTable);
            t.Columns.Add("ID", typeof(int));
            t.Columns.Add("Name");
            t.Columns.Add("ActivityTypeName");
            store.ReadRows(t);
        }

        /// <summary>The history types that record results of the activity type (all of them for none).</summary>
        public HistoryType[] GetHistoryTypes(Act.Framework.Activities.ActivityType activityType)
        {
            List<HistoryType> types = new List<HistoryType>();
            foreach (DataRow r in framework.Store.Table(TypeTable).Rows)
            {
                if (r.RowState == DataRowState.Deleted) continue;
                string activity = r["ActivityTypeName"] as string;
                if (activityType == null || string.Equals(activity, activityType.Name, StringComparison.OrdinalIgnoreCase))
                    types.Add(new HistoryType((int)r["ID"], r["Name"] as string, activity));
            }
            return types.ToArray();
        }

        /// <summary>All history types of the database.</summary>
        public HistoryType[] GetHistoryTypes() { return GetHistoryTypes(null); }

        /// <summary>The history type of this name (any case); null where there is none.</summary>
        public HistoryType GetHistoryType(string name)
        {
            foreach (HistoryType t in GetHistoryTypes(null))
                if (string.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase)) return t;
            return null;
        }

        /// <summary>A new history of the contact, without an attachment; its Update() writes it to the database.</summary>
        public History CreateHistory(Act.Framework.Contacts.Contact contact, Guid activityId, HistoryType historyType, bool isPrivate,
            DateTime startTime, DateTime endTime, string regarding, string details)
        {
            return Create(new[] { contact }, historyType, isPrivate, startTime, endTime, regarding, details, null);
        }

        /// <summary>A new history of the contact; its Update() writes it to the database.</summary>
        public History CreateHistory(Act.Framework.Contacts.Contact contact, Guid activityId, HistoryType historyType, bool isPrivate,
            DateTime startTime, DateTime endTime, string regarding, string details, Act.Framework.SupplementalFiles.Attachment attachment)
        {
            return Create(new[] { contact }, historyType, isPrivate, startTime, endTime, regarding, details, attachment);
        }

        /// <summary>A new history of the contacts; its Update() writes it to the database.</summary>
        public History CreateHistory(Act.Framework.Contacts.ContactList contacts, Guid activityId, HistoryType historyType, bool isPrivate,
            DateTime startTime, DateTime endTime, string regarding, string details, Act.Framework.SupplementalFiles.Attachment attachment)
        {
            return Create(contacts, historyType, isPrivate, startTime, endTime, regarding, details, attachment);
        }

        private History Create(System.Collections.IEnumerable contacts, HistoryType historyType, bool isPrivate, DateTime startTime,
            DateTime endTime, string regarding, string details, Act.Framework.SupplementalFiles.Attachment attachment)
        {
            if (historyType == null) throw new ArgumentNullException("historyType");
            List<string> ids = new List<string>();
            if (contacts != null)
                foreach (Act.Framework.MutableEntities.MutableEntity e in contacts)
                    if (e != null) ids.Add(e.ID.ToString());
            Record r = new Record(framework.Store, Table, null);
            r.Set("Regarding", regarding);
            r.Set("StartTime", startTime);
            r.Set("EndTime", endTime);
            r.Set("Details", details);
            r.Set("HistoryTypeID", historyType.ID);
            r.Set("ContactIDs", string.Join(",", ids.ToArray()));
            r.Set("IsPrivate", isPrivate);
            r.Set("Attachment", attachment == null ? null : attachment.FileName);
            return new History(r);
        }

        /// <summary>The fields of the History table.</summary>
        public HistoryFieldDescriptor[] GetFieldDescriptors()
        {
            List<HistoryFieldDescriptor> all = new List<HistoryFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, Table))
                all.Add(new HistoryFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }

        /// <summary>A new history of the contacts, groups, companies and opportunities; its Update() writes it to the database.</summary>
        public History CreateHistory(Act.Framework.Contacts.ContactList contacts, Act.Framework.Groups.GroupList groups,
            Act.Framework.Companies.CompanyList companies, Act.Framework.Opportunities.OpportunityList opportunities, HistoryType historyType,
            bool isPrivate, DateTime startTime, DateTime endTime, string regarding, string details, Act.Framework.SupplementalFiles.Attachment attachment)
        {
            History history = Create(contacts, historyType, isPrivate, startTime, endTime, regarding, details, attachment);
            history.GroupList = groups;
            history.CompanyList = companies;
            history.OpportunityList = opportunities;
            return history;
        }

        /// <summary>As the overload above, of the activity given, recorded by the first user and managed by the second
        /// (the IDs of their contact records).</summary>
        public History CreateHistory(Act.Framework.Contacts.ContactList contacts, Act.Framework.Groups.GroupList groups,
            Act.Framework.Companies.CompanyList companies, Act.Framework.Opportunities.OpportunityList opportunities, Guid activityId,
            HistoryType historyType, bool isPrivate, DateTime startTime, DateTime endTime, string regarding, string details,
            Act.Framework.SupplementalFiles.Attachment attachment, Guid createUserId, Guid manageUserId)
        {
            History history = CreateHistory(contacts, groups, companies, opportunities, historyType, isPrivate, startTime, endTime, regarding, details, attachment);
            history.Record.Set("ActivityID", activityId);
            history.Record.Set("CreateUserID", createUserId);
            history.ManageUserID = manageUserId;
            return history;
        }
    }
}
