// Stands in for Act.Framework.Histories.HistoryManager (ActFramework.Histories): the histories of the database.
// A history is a row of the History table of the data file: regarding, start and end time, details, its type, its
// private flag, who recorded and who manages it, and the contacts, groups and companies it is attached to. The table
// is made (and read from the data file) on first use.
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
            // who recorded and who manages it (read back from the file: a private history stays its maker's)
            t.Columns.Add("CreateUserID", typeof(Guid));
            t.Columns.Add("ManageUserID", typeof(Guid));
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

        /// <summary>A new history of the contact, without an attachment, written to the database as it is made (its Update() writes the same history again).</summary>
        public History CreateHistory(Act.Framework.Contacts.Contact contact, Guid activityId, HistoryType historyType, bool isPrivate,
            DateTime startTime, DateTime endTime, string regarding, string details)
        {
            return Written(Create(new[] { contact }, historyType, isPrivate, startTime, endTime, regarding, details, null));
        }

        /// <summary>A new history of the contact, written to the database as it is made (its Update() writes the same history again).</summary>
        public History CreateHistory(Act.Framework.Contacts.Contact contact, Guid activityId, HistoryType historyType, bool isPrivate,
            DateTime startTime, DateTime endTime, string regarding, string details, Act.Framework.SupplementalFiles.Attachment attachment)
        {
            return Written(Create(new[] { contact }, historyType, isPrivate, startTime, endTime, regarding, details, attachment));
        }

        /// <summary>A new history of the contact and the opportunity, without an attachment, written to the database as it is made (its Update() writes the same history again).</summary>
        public History CreateHistory(Act.Framework.Contacts.Contact contact, Act.Framework.Opportunities.Opportunity opportunity, Guid activityId,
            HistoryType historyType, bool isPrivate, DateTime startTime, DateTime endTime, string regarding, string details)
        {
            History history = Create(new[] { contact }, historyType, isPrivate, startTime, endTime, regarding, details, null);
            if (opportunity != null) history.OpportunityList = new Act.Framework.Opportunities.OpportunityList(new[] { opportunity });
            return Written(history);
        }

        /// <summary>A new history of the contacts, written to the database as it is made (its Update() writes the same history again).</summary>
        public History CreateHistory(Act.Framework.Contacts.ContactList contacts, Guid activityId, HistoryType historyType, bool isPrivate,
            DateTime startTime, DateTime endTime, string regarding, string details, Act.Framework.SupplementalFiles.Attachment attachment)
        {
            return Written(Create(contacts, historyType, isPrivate, startTime, endTime, regarding, details, attachment));
        }

        /// <summary>A new, empty history (now, no type, no records); the caller sets it and Update() writes it.</summary>
        /// <summary>Deletes the history's record from the database.</summary>
        public void DeleteHistory(History history)
        {
            if (history == null) throw new ArgumentNullException("history");
            if (history.Record.Row != null) history.Record.Delete();
        }

        public History CreateHistory()
        {
            Record r = new Record(framework.Store, Table, null);
            r.Set("StartTime", DateTime.Now);
            r.Set("EndTime", DateTime.Now);
            return new History(r);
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

        /// <summary>The history, written to the database (a new row the first time, the same row after).</summary>
        private static History Written(History history)
        {
            history.Update();
            return history;
        }

        /// <summary>The histories recorded when the activity was cleared (their ActivityID is its ID), newest first.</summary>
        public HistoryList GetHistories(Act.Framework.Activities.Activity activity)
        {
            List<History> found = new List<History>();
            if (activity != null)
                foreach (Record r in framework.Store.Records(Table))
                    if (r.Get("ActivityID", Guid.Empty) == activity.ActivityId) found.Add(new History(r));
            found.Sort((a, b) => b.StartTime.CompareTo(a.StartTime));
            return new HistoryList(found);
        }

        /// <summary>The fields of the History table.</summary>
        /// <summary>The histories attached to a contact, company, group or opportunity (through the history's
        /// ContactIDs, CompanyIDs, GroupIDs or OpportunityIDs), newest first.</summary>
        public HistoryList GetHistories(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.MutableEntities.MutableEntity entity)
        {
            return GetHistories(sortCriteria, entity, null, true);
        }

        /// <summary>As above, those passing every filter; without includePrivate, other users' private histories are left out.</summary>
        public HistoryList GetHistories(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.MutableEntities.MutableEntity entity,
            IFilterCriteria[] filterCriteria, bool includePrivate)
        {
            List<History> found = new List<History>();
            if (entity == null) return new HistoryList(found);
            Guid me = framework.CurrentUser == null ? Guid.Empty : framework.CurrentUser.ID;
            foreach (Record r in framework.Store.Records(Table))
            {
                if (!r.LinksTo(entity.Record.Table + "IDs", entity.ID) || !FilterClause.PassesAll(filterCriteria, r)) continue;
                if (!includePrivate && r.Get("IsPrivate", false) && r.Get("CreateUserID", Guid.Empty) != me) continue;
                found.Add(new History(r));
            }
            found.Sort((x, y) => y.Record.Get("StartTime", DateTime.MinValue).CompareTo(x.Record.Get("StartTime", DateTime.MinValue)));
            return new HistoryList(found);
        }

        /// <summary>As above, those passing every filter, private ones included (as the two-argument overload).</summary>
        public HistoryList GetHistories(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.MutableEntities.MutableEntity entity,
            IFilterCriteria[] filterCriteria)
        {
            return GetHistories(sortCriteria, entity, filterCriteria, true);
        }

        /// <summary>As the generic overload below, for a call that passes Nothing as the aggregation (AggregationType.None).</summary>
        public HistoryList GetHistories(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.MutableEntities.MutableEntity entity,
            object aggregation, IFilterCriteria[] filterCriteria, bool includePrivate)
        {
            return GetHistories(sortCriteria, entity, aggregation == null ? Act.Framework.ComponentModel.AggregationType.None
                : (Act.Framework.ComponentModel.AggregationType)aggregation, filterCriteria, includePrivate);
        }

        /// <summary>The histories of a record passing every filter (without includePrivate, other users' private ones
        /// left out); for a company or group with AggregationType.Union also those of its contacts. (Generic in the
        /// aggregation, an Act.Framework.ComponentModel.AggregationType, so that a call with Nothing there still
        /// means the overload with two filter lists.)</summary>
        public HistoryList GetHistories<TAggregation>(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.MutableEntities.MutableEntity entity,
            TAggregation aggregation, IFilterCriteria[] filterCriteria, bool includePrivate) where TAggregation : struct
        {
            if ((Act.Framework.ComponentModel.AggregationType)(object)aggregation == Act.Framework.ComponentModel.AggregationType.None || entity == null)
                return GetHistories(sortCriteria, entity, filterCriteria, includePrivate);
            List<History> found = new List<History>(GetHistories(sortCriteria, entity, filterCriteria, includePrivate).Items);
            foreach (string id in entity.Record.Get("ContactIDs", "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                DataRow row = framework.Store.Find("Contact", new Guid(id.Trim()));
                if (row == null) continue;
                foreach (History h in GetHistories(sortCriteria, new Act.Framework.Contacts.Contact(new Record(framework.Store, "Contact", row)), filterCriteria, includePrivate).Items)
                    if (!found.Exists(x => x.Record.ID == h.Record.ID)) found.Add(h);
            }
            return new HistoryList(found);
        }

        public HistoryFieldDescriptor[] GetFieldDescriptors()
        {
            List<HistoryFieldDescriptor> all = new List<HistoryFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, Table))
                all.Add(new HistoryFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }

        /// <summary>A new history of the contacts, groups, companies and opportunities, written to the database as it is made (its Update() writes the same history again).</summary>
        public History CreateHistory(Act.Framework.Contacts.ContactList contacts, Act.Framework.Groups.GroupList groups,
            Act.Framework.Companies.CompanyList companies, Act.Framework.Opportunities.OpportunityList opportunities, HistoryType historyType,
            bool isPrivate, DateTime startTime, DateTime endTime, string regarding, string details, Act.Framework.SupplementalFiles.Attachment attachment)
        {
            History history = Create(contacts, historyType, isPrivate, startTime, endTime, regarding, details, attachment);
            history.GroupList = groups;
            history.CompanyList = companies;
            history.OpportunityList = opportunities;
            return Written(history);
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
            return Written(history);
        }

        /// <summary>A new history of the groups, of the activity given, recorded and managed by the user given (the ID of
        /// their contact record).</summary>
        public History CreateHistory(Act.Framework.Groups.GroupList groups, Guid activityId, HistoryType historyType, bool isPrivate,
            DateTime startTime, DateTime endTime, string regarding, string details, Act.Framework.SupplementalFiles.Attachment attachment, Guid userId)
        {
            return CreateHistory(null, groups, null, null, activityId, historyType, isPrivate, startTime, endTime, regarding, details, attachment, userId, userId);
        }

        /// <summary>A new history of the contacts, groups and companies, of the activity given, recorded by the first user and
        /// managed by the second (the IDs of their contact records).</summary>
        public History CreateHistory(Act.Framework.Contacts.ContactList contacts, Act.Framework.Groups.GroupList groups,
            Act.Framework.Companies.CompanyList companies, Guid activityId, HistoryType historyType, bool isPrivate, DateTime startTime,
            DateTime endTime, string regarding, string details, Act.Framework.SupplementalFiles.Attachment attachment, Guid createUserId, Guid manageUserId)
        {
            return CreateHistory(contacts, groups, companies, null, activityId, historyType, isPrivate, startTime, endTime, regarding, details, attachment, createUserId, manageUserId);
        }
    }
}
