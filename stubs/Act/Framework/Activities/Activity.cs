// Stand-in for Act.Framework.Activities.Activity: a scheduled activity of the database (a row of the Activity
// table); what it holds is read and written through ActivityTemplate's members.
namespace Act.Framework.Activities
{
    public class Activity : ActivityTemplate, IActivity
    {
        internal Activity(ActFramework framework, Record record) : base(framework, record) { }

        /// <summary>How many occurrences the activity has (1 for one that does not recur).</summary>
        public int RecurCount { get { return Record.Get("RecurCount", 1); } }

        /// <summary>Answers the activity's invitation: the status is saved at once.</summary>
        public void UpdateInvitationStatus(ActivityInvitationStatus status)
        {
            InvitationStatus = status;
            Update();
        }
    }
}
