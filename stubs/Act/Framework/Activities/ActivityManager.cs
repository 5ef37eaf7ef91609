// Stand-in for Act.Framework.Activities.ActivityManager: the activities of the database; queries filter
// them by date range and criteria.
using System;
using System.Collections.Generic;

namespace Act.Framework.Activities
{
    public class ActivityManager
    {
        private readonly ActFramework framework;
        private int suspended;

        /// <summary>Raised after activities change (not while notification is suspended).</summary>
        internal event EventHandler Changed;

        internal ActivityManager(ActFramework framework) { this.framework = framework; }

        internal List<Activity> GetAll()
        {
            List<Activity> all = new List<Activity>();
            foreach (Record r in framework.Store.Records("Activity"))
            {
                Activity a = new Activity(framework, r);
                if (a.IsCleared) cleared.Add(r.ID);
                known.Add(r.ID);
                a.Record.Saved += OnSaved;
                all.Add(a);
            }
            return all;
        }

        private List<Activity> Between(DateTime start, DateTime end, IActivityFilterCriteria[] filter)
        {
            List<Activity> found = new List<Activity>();
            foreach (Activity a in GetAll())
            {
                if (a.StartTime < start || a.StartTime > end) continue;
                bool ok = true;
                if (filter != null)
                    foreach (IActivityFilterCriteria f in filter)
                        if (f != null && !f.Matches(a)) ok = false;
                if (ok) found.Add(a);
            }
            found.Sort((x, y) => x.StartTime.CompareTo(y.StartTime));
            return found;
        }

        /// <summary>The activities of the task list between two dates that pass every filter.</summary>
        public ActivityList GetTaskListItems(Act.Shared.Collections.SortCriteria[] sort, IActivityFilterCriteria[] filter,
            DateTime start, DateTime end, FirstInstanceRestriction restriction, bool includePrivate)
        {
            return Sorted(Between(start, end, filter), sort);
        }

        /// <summary>The activities between two dates that pass every filter.</summary>
        public ActivityList GetActivityList(Act.Shared.Collections.SortCriteria[] sort, IActivityFilterCriteria[] filter, DateTime start, DateTime end)
        {
            return Sorted(Between(start, end, filter), sort);
        }

        /// <summary>The first and last dates the database keeps (SQL Server's smalldatetime range).</summary>
        public static readonly DateTime MIN_SMALL_DATE_TIME = new DateTime(1900, 1, 1);
        public static readonly DateTime MAX_SMALL_DATE_TIME = new DateTime(2079, 6, 6);

        /// <summary>The activities linked to a record (through the activity's ID list field) between two dates that
        /// pass every filter, in the sort's order (by start time where none is given).</summary>
        private ActivityList Linked(string idsField, Act.Framework.MutableEntities.MutableEntity entity, Act.Shared.Collections.SortCriteria sort,
            IActivityFilterCriteria[] filter, DateTime start, DateTime end)
        {
            List<Activity> found = new List<Activity>();
            if (entity != null)
                foreach (Activity a in Between(start, end, filter))
                    if (a.Record.LinksTo(idsField, entity.ID)) found.Add(a);
            ActivityFieldDescriptor field = sort == null ? null : sort.Field as ActivityFieldDescriptor;
            if (field != null)
            {
                found.Sort((x, y) => System.Collections.Comparer.DefaultInvariant.Compare(field.GetValue(x), field.GetValue(y)));
                if (sort.Direction == System.ComponentModel.ListSortDirection.Descending) found.Reverse();
            }
            return new ActivityList(found);
        }

        /// <summary>The activities scheduled with a contact.</summary>
        public ActivityList GetActivitiesForContact(Act.Framework.Contacts.Contact contact) { return GetActivitiesForContact(contact, FirstInstanceRestriction.All); }

        public ActivityList GetActivitiesForContact(Act.Framework.Contacts.Contact contact, FirstInstanceRestriction restriction)
        { return Linked("ContactIDs", contact, null, null, DateTime.MinValue, DateTime.MaxValue); }

        public ActivityList GetActivitiesForContact(Act.Shared.Collections.SortCriteria sort, IActivityFilterCriteria[] filter,
            Act.Framework.Contacts.Contact contact, FirstInstanceRestriction restriction)
        { return Linked("ContactIDs", contact, sort, filter, DateTime.MinValue, DateTime.MaxValue); }

        public ActivityList GetActivitiesForCompany(Act.Framework.Companies.Company company, FirstInstanceRestriction restriction)
        { return Linked("CompanyIDs", company, null, null, DateTime.MinValue, DateTime.MaxValue); }

        public ActivityList GetActivitiesForCompany(Act.Shared.Collections.SortCriteria sort, IActivityFilterCriteria[] filter,
            Act.Framework.Companies.Company company, DateTime start, DateTime end, FirstInstanceRestriction restriction, bool includePrivate)
        { return Linked("CompanyIDs", company, sort, filter, start, end); }

        public ActivityList GetActivitiesForGroups(Act.Framework.Groups.Group group, FirstInstanceRestriction restriction)
        { return Linked("GroupIDs", group, null, null, DateTime.MinValue, DateTime.MaxValue); }

        public ActivityList GetActivitiesForGroups(Act.Shared.Collections.SortCriteria sort, IActivityFilterCriteria[] filter,
            Act.Framework.Groups.Group group, DateTime start, DateTime end, FirstInstanceRestriction restriction, bool includePrivate)
        { return Linked("GroupIDs", group, sort, filter, start, end); }

        public ActivityList GetActivitiesForOpportunities(Act.Shared.Collections.SortCriteria sort, IActivityFilterCriteria[] filter,
            Act.Framework.Opportunities.Opportunity opportunity, DateTime start, DateTime end, FirstInstanceRestriction restriction, bool includePrivate)
        { return Linked("OpportunityIDs", opportunity, sort, filter, start, end); }

        /// <summary>The fields of the Activity table.</summary>
        public Act.Framework.ComponentModel.DBFieldDescriptor[] GetFieldDescriptors()
        {
            List<Act.Framework.ComponentModel.DBFieldDescriptor> all = new List<Act.Framework.ComponentModel.DBFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, "Activity")) all.Add(new ActivityFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }

        /// <summary>The database's activity types.</summary>
        public ActivityType[] GetActivityTypes() { return GetActivityTypes(false); }

        public ActivityType[] GetActivityTypes(bool includeSystemTypes)
        {
            List<ActivityType> types = new List<ActivityType>();
            foreach (Record r in framework.Store.Records("ActivityType"))
                types.Add(new ActivityType((string)r.Row["Name"]) { ActivityTypeId = types.Count, IsActive = r.Get<bool>("IsActive", true) });
            return types.ToArray();
        }

        /// <summary>The activity type at this position among the database's types (in the sample data
        /// 0 is Call, 1 Meeting, 2 To-do); null where there is none.</summary>
        public ActivityType GetActivityType(int index)
        {
            ActivityType[] types = GetActivityTypes(true);
            return index >= 0 && index < types.Length ? types[index] : null;
        }

        /// <summary>The activity type of this name (any case); null where there is none.</summary>
        public ActivityType GetActivityType(string name)
        {
            foreach (ActivityType t in GetActivityTypes(true))
                if (string.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase)) return t;
            return null;
        }

        /// <summary>The Regarding entries of an activity type: the regarding texts of the database's activities
        /// of that type, sorted, each once.</summary>
        public Act.Framework.PickLists.PickList GetRegardingPicklist(ActivityType type)
        {
            SortedSet<string> items = new SortedSet<string>(StringComparer.OrdinalIgnoreCase);
            foreach (Record r in framework.Store.Records("Activity"))
            {
                string regarding = r.Get<string>("Regarding", "");
                if (regarding.Length > 0 && (type == null || string.Equals(r.Get<string>("TypeName", ""), type.Name, StringComparison.OrdinalIgnoreCase)))
                    items.Add(regarding);
            }
            return new Act.Framework.PickLists.PickList("Regarding", new List<string>(items).ToArray());
        }

        /// <summary>The users of the database, whose calendars activities can be scheduled on.</summary>
        public List<Act.Framework.ActivityAvailUsers.AvailUser> GetAvailUsers()
        {
            List<Act.Framework.ActivityAvailUsers.AvailUser> users = new List<Act.Framework.ActivityAvailUsers.AvailUser>();
            foreach (Record r in framework.Store.Records("User")) users.Add(new Act.Framework.ActivityAvailUsers.AvailUser(new Act.Framework.Users.User(r)));
            return users;
        }

        public ActivityPriority[] GetActivityPriorities(bool includeCustom)
        {
            List<ActivityPriority> list = new List<ActivityPriority>();
            foreach (Record r in framework.Store.Records("Priority"))
                list.Add(new ActivityPriority((string)r.Row["Name"]) { Id = list.Count, SortId = r.Get<int>("SortId", list.Count), IsActive = r.Get<bool>("IsActive", true) });
            return list.ToArray();
        }

        /// <summary>A new activity of this type; its Update() adds it to the database.</summary>
        public ActivityTemplate CreateActivity(ActivityType type)
        {
            ActivityTemplate t = new ActivityTemplate(framework, new Record(framework.Store, "Activity", null));
            t.Record.Set("TypeName", type.Name);
            t.Record.Set("RecurCount", 1);
            t.Record.Saved += OnSaved;
            return t;
        }

        /// <summary>A new activity of this type from start to end; its Update() adds it to the database.</summary>
        public ActivityTemplate CreateActivity(ActivityType type, DateTime start, DateTime end)
        {
            ActivityTemplate t = CreateActivity(type);
            t.StartTime = start;
            t.EndTime = end;
            return t;
        }

        /// <summary>A new activity of this type from start to end on this user's calendar.</summary>
        public ActivityTemplate CreateActivity(ActivityType type, DateTime start, DateTime end, Act.Framework.CalendarDelegates.CalendarDelegateGrantor organizer)
        {
            ActivityTemplate t = CreateActivity(type, start, end);
            if (organizer != null) t.Organizer = organizer;
            return t;
        }

        /// <summary>The priority at this position among the database's priorities (its Id); null where there is none.</summary>
        public ActivityPriority GetActivityPriority(int index)
        {
            ActivityPriority[] all = GetActivityPriorities(true);
            return index >= 0 && index < all.Length ? all[index] : null;
        }

        /// <summary>The priority of this name (any case); null where there is none.</summary>
        public ActivityPriority GetActivityPriority(string name)
        {
            foreach (ActivityPriority p in GetActivityPriorities(true))
                if (string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)) return p;
            return null;
        }

        /// <summary>A built-in activity type (its place among the database's types).</summary>
        public ActivityType GetActivityType(StandardActivityType type) { return GetActivityType((int)type); }

        /// <summary>The activities scheduled with a contact between two dates that pass every filter.</summary>
        public ActivityList GetActivitiesForContact(Act.Shared.Collections.SortCriteria sort, IActivityFilterCriteria[] filter,
            Act.Framework.Contacts.Contact contact, DateTime start, DateTime end, FirstInstanceRestriction restriction)
        {
            return GetActivitiesForContact(sort, filter, contact, start, end, restriction, false);
        }

        /// <summary>The activities scheduled with a contact between two dates that pass every filter.</summary>
        public ActivityList GetActivitiesForContact(Act.Shared.Collections.SortCriteria sort, IActivityFilterCriteria[] filter,
            Act.Framework.Contacts.Contact contact, DateTime start, DateTime end, FirstInstanceRestriction restriction, bool includePrivate)
        {
            if (contact == null) return new ActivityList(new List<Activity>());
            return WithContacts(c => c.ID == contact.ID, sort, filter, start, end);
        }

        /// <summary>The contacts an activity is scheduled with, as a contact list ordered by the sort (the activity's order without one).</summary>
        public Act.Framework.Contacts.ContactList ActivityContactsAsContactList(ActivityTemplate activity, Act.Shared.Collections.SortCriteria[] sort)
        {
            if (activity == null) throw new ArgumentNullException("activity");
            List<Act.Framework.Contacts.Contact> list = new List<Act.Framework.Contacts.Contact>(activity.ActivityContacts.Contacts.Items);
            if (sort != null && sort.Length > 0)
            {
                List<Act.Framework.Contacts.Contact> before = new List<Act.Framework.Contacts.Contact>(list);
                list.Sort((x, y) => { int o = Act.Shared.Collections.SortCriteria.Compare(sort, x, y); return o != 0 ? o : before.IndexOf(x).CompareTo(before.IndexOf(y)); });
            }
            return new Act.Framework.Contacts.ContactList(list);
        }

        /// <summary>The activities with an alarm that is set, not yet dismissed, on activities not cleared.</summary>
        public ActivityList GetAlarmedActivities()
        {
            List<Activity> found = GetAll().FindAll(a => a.IsAlarmed && !a.IsAlarmCleared && !a.IsCleared);
            found.Sort((x, y) => x.AlarmDue.CompareTo(y.AlarmDue));
            return new ActivityList(found);
        }

        /// <summary>The field of this name (a column of the Activity table, with or without "TBL_ACTIVITY.", any case).</summary>
        public ActivityFieldDescriptor GetFieldDescriptor(string name)
        {
            string column = name ?? "";
            if (column.StartsWith("TBL_ACTIVITY.", StringComparison.OrdinalIgnoreCase)) column = column.Substring("TBL_ACTIVITY.".Length);
            foreach (string c in FieldSchema.Columns(framework.Store, "Activity"))
                if (string.Equals(c, column, StringComparison.OrdinalIgnoreCase)) return new ActivityFieldDescriptor(framework.Store, c);
            throw new ArgumentException("No activity field is named " + name + ".", "name");
        }

        /// <summary>The activities (their instances) of these IDs.</summary>
        public ActivityList GetActivityInstancesByActivityId(Guid[] ids)
        {
            List<Guid> wanted = new List<Guid>(ids ?? new Guid[0]);
            return new ActivityList(GetAll().FindAll(a => wanted.Contains(a.ActivityId)));
        }

        public ActivityList GetActivityInstancesByActivityId(Guid id) { return GetActivityInstancesByActivityId(new[] { id }); }

        private static ActivityList Sorted(List<Activity> found, Act.Shared.Collections.SortCriteria sort)
        {
            return Sorted(found, sort == null ? null : new[] { sort });
        }

        /// <summary>The activities ordered by the criteria in turn (activity fields only); equal ones keep their time order.</summary>
        private static ActivityList Sorted(List<Activity> found, Act.Shared.Collections.SortCriteria[] sort)
        {
            if (sort != null && sort.Length > 0)
            {
                List<Activity> copy = new List<Activity>(found);
                found.Sort((x, y) =>
                {
                    foreach (Act.Shared.Collections.SortCriteria c in sort)
                    {
                        ActivityFieldDescriptor field = c == null ? null : c.Field as ActivityFieldDescriptor;
                        if (field == null) continue;
                        int o = System.Collections.Comparer.DefaultInvariant.Compare(field.GetValue(x), field.GetValue(y));
                        if (o != 0) return c.Direction == System.ComponentModel.ListSortDirection.Descending ? -o : o;
                    }
                    return copy.IndexOf(x).CompareTo(copy.IndexOf(y));
                });
            }
            return new ActivityList(found);
        }

        /// <summary>The activities between two dates that pass every filter and are scheduled with a contact the test takes.</summary>
        private ActivityList WithContacts(Predicate<Act.Framework.Contacts.Contact> contactTest, Act.Shared.Collections.SortCriteria sort,
            IActivityFilterCriteria[] filter, DateTime start, DateTime end)
        {
            List<Activity> found = new List<Activity>();
            foreach (Activity a in Between(start, end, filter))
                foreach (Act.Framework.Contacts.Contact c in a.ActivityContacts.Contacts)
                    if (contactTest(c)) { found.Add(a); break; }
            return Sorted(found, sort);
        }

        /// <summary>The activities with the contacts of a company (contacts whose CompanyID is the company's).</summary>
        public ActivityList GetActivitiesForCompanyContacts(Act.Shared.Collections.SortCriteria sort, IActivityFilterCriteria[] filter,
            Act.Framework.Companies.Company company, DateTime start, DateTime end, FirstInstanceRestriction restriction, bool includePrivate)
        {
            if (company == null) return new ActivityList(new List<Activity>());
            return WithContacts(c => c.CompanyID == company.ID, sort, filter, start, end);
        }

        /// <summary>The activities with the contacts of a group (the group's ContactIDs).</summary>
        public ActivityList GetActivitiesForAllGroupContacts(Act.Shared.Collections.SortCriteria sort, IActivityFilterCriteria[] filter,
            Act.Framework.Groups.Group group, DateTime start, DateTime end, FirstInstanceRestriction restriction, bool includePrivate)
        {
            if (group == null) return new ActivityList(new List<Activity>());
            return WithContacts(c => group.Record.LinksTo("ContactIDs", c.ID), sort, filter, start, end);
        }

        public void DeleteActivity(Activity activity, Act.Framework.ActivityAccessors.ActivityAccessor accessor, bool deleteSeries)
        {
            Guid id = activity.Record.ID;
            DateTime start = activity.StartTime, end = activity.EndTime;
            bool recurring = activity.RecurCount > 1;
            activity.Record.Delete();
            known.Remove(id);
            cleared.Remove(id);
            OnSaved(this, EventArgs.Empty);
            if (DeleteActivityComplete != null) DeleteActivityComplete(id, start, end, recurring);
        }

        /// <summary>What ActivityCleared and ActivityUncleared run: the activity that was cleared (or un-cleared).</summary>
        public delegate void ClearActivityDelegate(IActivity activity);

        /// <summary>Raised after an activity is saved cleared that was not cleared before.</summary>
        public event ClearActivityDelegate ActivityCleared;

        /// <summary>Raised after a cleared activity is saved not cleared.</summary>
        public event ClearActivityDelegate ActivityUncleared;

        /// <summary>What CreateActivityComplete and UpdateActivityComplete run: the activity saved.</summary>
        public delegate void ActivityChangeDelegate(IActivity activity);

        /// <summary>Raised after a new activity is saved for the first time.</summary>
        public event ActivityChangeDelegate CreateActivityComplete;

        /// <summary>Raised after an existing activity is saved.</summary>
        public event ActivityChangeDelegate UpdateActivityComplete;

        /// <summary>What DeleteActivityComplete runs: the deleted activity's ID, times and whether it recurred.</summary>
        public delegate void ActivityDeleteDelegate(Guid activityKey, DateTime startTime, DateTime endTime, bool isRecurring);

        /// <summary>Raised after an activity is deleted.</summary>
        public event ActivityDeleteDelegate DeleteActivityComplete;

        /// <summary>What BatchActivityInsertComplete runs: the activities added together.</summary>
        public delegate void BatchActivityInsertDelegate(IActivity[] activities);

        // ACT! raises these after its batch operations (a series scheduled, several activities deleted or
        // rescheduled at once); the stand-in saves and deletes activities one at a time (the single events above),
        // so these are never raised.
        public event BatchActivityInsertDelegate BatchActivityInsertComplete;
        public event BatchActivityDeleteDelegate BatchActivityDeleteComplete;
        public event BatchActivityRescheduleDelegate BatchRescheduleComplete;

        /// <summary>What BatchActivityDeleteComplete and BatchRescheduleComplete run (the keys of the instances).</summary>
        public delegate void BatchActivityDeleteDelegate(Guid[] instanceKeys);
        public delegate void BatchActivityRescheduleDelegate(Guid[] instanceKeys);

        public delegate void CustomActivityTypeAddedDelegate(ActivityType activityType);
        public delegate void CustomActivityTypeChangedDelegate(ActivityType activityType, string origName);
        public delegate void CustomActivityTypeRemovedDelegate(ActivityType activityType);
        public delegate void ActivityPriorityUpdateDelegate();

        // The stand-in's activity types and priorities are those of the data file; nothing adds, renames
        // or removes them while it runs, so these are never raised.
        public event CustomActivityTypeAddedDelegate CustomActivityAdded;
        public event CustomActivityTypeChangedDelegate CustomActivityChanged;
        public event CustomActivityTypeRemovedDelegate CustomActivityRemoved;
        public event ActivityPriorityUpdateDelegate ActivityPriorityUpdated;

        // The activities saved before (read from the data file or saved since), so that a first save is a creation.
        private readonly HashSet<Guid> known = new HashSet<Guid>();

        // The activities known to be cleared, so that ActivityCleared comes once per clearing.
        private readonly HashSet<Guid> cleared = new HashSet<Guid>();

        internal void OnSaved(object sender, EventArgs e)
        {
            Record r = sender as Record;
            if (r != null && r.Table == "Activity")
            {
                bool created = known.Add(r.ID);
                if (!r.Get("IsCleared", false))
                {
                    if (cleared.Remove(r.ID) && ActivityUncleared != null) ActivityUncleared(new Activity(framework, r));
                }
                else if (cleared.Add(r.ID) && ActivityCleared != null) ActivityCleared(new Activity(framework, r));
                if (created) { if (CreateActivityComplete != null) CreateActivityComplete(new Activity(framework, r)); }
                else if (UpdateActivityComplete != null) UpdateActivityComplete(new Activity(framework, r));
            }
            if (suspended == 0 && Changed != null) Changed(this, EventArgs.Empty);
        }

        public void SuspendNotification() { suspended++; }

        public void ResumeNotification()
        {
            if (suspended > 0) suspended--;
            OnSaved(this, EventArgs.Empty);
        }
    }
}
