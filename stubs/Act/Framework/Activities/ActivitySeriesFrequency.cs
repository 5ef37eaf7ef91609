// Stand-in for Act.Framework.Activities.ActivitySeriesFrequency: how often a series of activities recurs
// (compared with an activity's RecurFreq: None is 0, an activity that does not recur).
namespace Act.Framework.Activities
{
    public enum ActivitySeriesFrequency { None }
}
