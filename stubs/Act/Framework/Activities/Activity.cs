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

        /// <summary>The activity's key in the data file.</summary>
        public Guid ActivityId { get { return Record.ID; } }

        /// <summary>When this occurrence starts (the activity's start time).</summary>
        public DateTime OccurTime { get { return StartTime; } }

        /// <summary>When this occurrence ends (its start plus the activity's length).</summary>
        public DateTime OccurEndTime { get { return OccurTime.AddTicks(DurationValue); } }

        /// <summary>The activity's length in ticks (end time less start time, never below zero).</summary>
        public long DurationValue { get { long t = (EndTime - StartTime).Ticks; return t < 0 ? 0 : t; } }

        public RecurringChangeOption RecurChangeOption { get; set; }

        public ActivityRecurSpec RecurSpec
        {
            get { return recurSpec ?? (recurSpec = new ActivityRecurSpec()); }
        }

        // The companies, groups and opportunities the activity is linked to: ID lists of the activity's row
        // (CompanyIDs, GroupIDs, OpportunityIDs), as ContactIDs for its contacts.
        public Act.Framework.Companies.CompanyList GetCompanies() { return Framework.Companies.GetCompaniesByID(null, LinkedIDs("CompanyIDs")); }
        public Act.Framework.Groups.GroupList GetGroups() { return Framework.Groups.GetGroupsByID(null, LinkedIDs("GroupIDs")); }
        public Act.Framework.Opportunities.OpportunityList GetOpportunities() { return Framework.Opportunities.GetOpportunitiesByID(null, LinkedIDs("OpportunityIDs")); }

        private Guid[] LinkedIDs(string field)
        {
            System.Collections.Generic.List<Guid> ids = new System.Collections.Generic.List<Guid>();
            foreach (string id in Record.Get(field, "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries)) ids.Add(new Guid(id));
            return ids.ToArray();
        }
    }
}
