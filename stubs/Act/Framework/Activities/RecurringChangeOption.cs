// Stand-in for Act.Framework.Activities.RecurringChangeOption: whether a change applies to one
// occurrence or the whole series.
namespace Act.Framework.Activities
{
    public enum RecurringChangeOption { ChangeSingleInstance, ChangeEntireRecurrence, NotSet, OnlyThisOne }
}
