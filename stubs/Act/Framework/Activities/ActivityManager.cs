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

        public ActivityType[] GetActivityTypes(bool includeSystemTypes)
        {
            List<ActivityType> types = new List<ActivityType>();
            foreach (Record r in framework.Store.Records("ActivityType")) types.Add(new ActivityType((string)r.Row["Name"]));
            return types.ToArray();
        }

        public ActivityPriority[] GetActivityPriorities(bool includeCustom)
        {
            List<ActivityPriority> list = new List<ActivityPriority>();
            foreach (Record r in framework.Store.Records("Priority")) list.Add(new ActivityPriority((string)r.Row["Name"]));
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

        internal void OnSaved(object sender, EventArgs e)
        {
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
