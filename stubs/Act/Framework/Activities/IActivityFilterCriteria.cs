// Stand-in for Act.Framework.Activities.IActivityFilterCriteria: a filter of activities.
namespace Act.Framework.Activities
{
    public interface IActivityFilterCriteria
    {
        bool Matches(Activity activity);
    }
}
