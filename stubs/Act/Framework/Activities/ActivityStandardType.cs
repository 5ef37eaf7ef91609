// Stands in for Act.Framework.Activities.ActivityStandardType (outside code that can't be had): the built-in activity
// types by the name the opportunity list's schedule commands use, numbered as the database's types
// (GetActivityType(int) takes them).
namespace Act.Framework.Activities
{
    public enum ActivityStandardType { Call, Meeting, ToDo, Event }
}
