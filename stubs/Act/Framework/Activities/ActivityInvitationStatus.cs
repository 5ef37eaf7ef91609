// Stand-in for Act.Framework.Activities.ActivityInvitationStatus: where an activity's invitation stands.
namespace Act.Framework.Activities
{
    public enum ActivityInvitationStatus { None, Accepted, Acknowledged, Cancelled, Confirmed, Declined, Deleted, InCalendar, New, NotAnswered, NotResponded, Pending, PostPoned, Tentative, TentativelyAccepted, Unconfirmed, Undefined, Unknown, NotInvited, Completed, AwaitingResponse, AvailableAndAccepted }
}
