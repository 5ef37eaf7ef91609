// Stand-in for Act.Framework.Activities.ActivitySortCriteria: an activity field and the direction a list of
// activities is ordered by.
namespace Act.Framework.Activities
{
    public class ActivitySortCriteria : Act.Shared.Collections.SortCriteria
    {
        public ActivitySortCriteria(ActivityFieldDescriptor field, System.ComponentModel.ListSortDirection direction) : base(field, direction) { }

        /// <summary>One criterion where a list of them is taken (the task list and activity list queries).</summary>
        public static implicit operator Act.Shared.Collections.SortCriteria[](ActivitySortCriteria criteria)
        {
            return criteria == null ? null : new Act.Shared.Collections.SortCriteria[] { criteria };
        }
    }
}
