// Stand-in for Act.Framework.Activities.FirstInstanceRestriction: which occurrences of recurring
// activities a task list holds.
namespace Act.Framework.Activities
{
    public enum FirstInstanceRestriction { Include, All, AllCompaniesAndContacts, Any, First, FirstInstance, GetLastFuture, No, NoRepeating, None, NotSpecified, Yes, AllActivities, CurrentInstancesOnly, FirstInstanceOnly, EventInstance, CorrectToMatchFilter, Current, Recurring, FurthestOccuranceOnly, IncomplateActivitiesOnly, NoRestriction }
}
