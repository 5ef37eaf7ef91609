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
            return new ActivityList(Between(start, end, filter));
        }

        /// <summary>The activities between two dates that pass every filter.</summary>
        public ActivityList GetActivityList(Act.Shared.Collections.SortCriteria[] sort, IActivityFilterCriteria[] filter, DateTime start, DateTime end)
        {
            return new ActivityList(Between(start, end, filter));
        }

        /// <summary>The fields of the Activity table.</summary>
        public Act.Framework.ComponentModel.DBFieldDescriptor[] GetFieldDescriptors()
        {
            List<Act.Framework.ComponentModel.DBFieldDescriptor> all = new List<Act.Framework.ComponentModel.DBFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, "Activity")) all.Add(new ActivityFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }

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

        public void DeleteActivity(Activity activity, Act.Framework.ActivityAccessors.ActivityAccessor accessor, bool deleteSeries)
        {
            activity.Record.Delete();
            OnSaved(this, EventArgs.Empty);
        }

        /// <summary>What ActivityCleared runs: the activity that was cleared.</summary>
        public delegate void ActivityClearedHandler(IActivity activity);

        /// <summary>Raised after an activity is saved cleared that was not cleared before.</summary>
        public event ActivityClearedHandler ActivityCleared;

        // The activities known to be cleared, so that ActivityCleared comes once per clearing.
        private readonly HashSet<Guid> cleared = new HashSet<Guid>();

        internal void OnSaved(object sender, EventArgs e)
        {
            Record r = sender as Record;
            if (r != null && r.Table == "Activity")
            {
                if (!r.Get("IsCleared", false)) cleared.Remove(r.ID);
                else if (cleared.Add(r.ID) && ActivityCleared != null) ActivityCleared(new Activity(framework, r));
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
