// Stand-in for Act.Framework.Activities.ActivityComparisonFilterCriteria: activities whose field compares
// with a value.
namespace Act.Framework.Activities
{
    public class ActivityComparisonFilterCriteria : ComparisonFilterCriteria, IActivityFilterCriteria
    {
        private readonly ActivityFieldDescriptor field;

        public ActivityComparisonFilterCriteria(ActivityFieldDescriptor field, Operation comparison, object value)
            : base(comparison, value) { this.field = field; }

        public bool Matches(Activity activity) { return Passes(field.GetValue(activity)); }
    }
}
