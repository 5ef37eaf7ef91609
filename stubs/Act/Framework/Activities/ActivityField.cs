// Stand-in for Act.Framework.Activities.ActivityField: the fields of an activity (callers name the cleared flag
// by its number, 27; DateExecute is the start time).
namespace Act.Framework.Activities
{
    public enum ActivityField
    {
        IsCleared = 27, DateExecute,
        // the names the Classes code filters and sorts by (ActivityFieldDescriptor maps each to the Activity row's column)
        ActivityId, Guid, ID, Status, Completed, CreateDate, StartDate, StartAt, ActivityDate, Category, LabelId, OwnerId,
        Private, Timeless, Cleared, IsTaskActivity, ActivitySeriesId, InvitationStatus, TypeId, PriorityId, UserId, Type,
        IsPrivate, IsTimeless, OrganizeUserId, EditDate, ParentActivityID, Priority, Owner,
        // the names the Views code reads (Location and StartTime are columns of their own)
        Location, StartTime, StartDateTime, EndDateTime,
        // the activity-type filter of the document merge (013 MergeDocuments.3.vb)
        ActivityType
    }
}
