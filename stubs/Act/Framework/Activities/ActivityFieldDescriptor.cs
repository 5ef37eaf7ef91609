// Stand-in for Act.Framework.Activities.ActivityFieldDescriptor: reads an activity's field.
namespace Act.Framework.Activities
{
    public class ActivityFieldDescriptor
    {
        public ActivityField Field { get; private set; }

        public ActivityFieldDescriptor(ActivityField field) { Field = field; }

        public object GetValue(Activity activity) { return activity.Record.Get(Field.ToString()); }
    }
}
