// Stand-in for Act.Framework.Activities.Activity: a scheduled activity of the database.
using System;

namespace Act.Framework.Activities
{
    public class Activity : ActivityTemplate, IActivity
    {
        private ActivityRecurSpec recurSpec;

        internal Activity(ActFramework framework, Record record) : base(framework, record) { }

        public bool IsCleared { get { return Record.Get("IsCleared", false); } set { Record.Set("IsCleared", value); } }

        /// <summary>The id and name of the user whose calendar holds the activity.</summary>
        public Guid AccessorId { get { return Record.Get("OrganizerID", Guid.Empty); } }
        public string AccessorName { get { var o = Organizer; return o == null ? "" : o.Name; } }

        /// <summary>How many occurrences the activity has (1 for one that does not recur).</summary>
        public int RecurCount { get { return Record.Get("RecurCount", 1); } }

        public RecurringChangeOption RecurChangeOption { get; set; }

        public ActivityRecurSpec RecurSpec
        {
            get { return recurSpec ?? (recurSpec = new ActivityRecurSpec()); }
        }
    }
}
