// Stand-in for Act.Framework.Activities.StandardActivityType: ACT!'s built-in activity types, in the order the
// database lists them (the sample data: Call, Meeting, To-do).
namespace Act.Framework.Activities
{
    public enum StandardActivityType { Call, Meeting, ToDo, Event }
}
