// Stand-in for Act.Framework.Activities.ActivityRecordSource: where an activity record comes from.
// The stand-in keeps ACT's own activities only (no Outlook or other synchronised sources), so every
// record's source is ACT's; the older names the callers use mean the same source.
namespace Act.Framework.Activities
{
    public enum ActivityRecordSource
    {
        Act = 0,
        Act4 = Act,
        ActivityRecord = Act
    }
}
