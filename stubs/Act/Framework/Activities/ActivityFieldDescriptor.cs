// Stand-in for Act.Framework.Activities.ActivityFieldDescriptor: reads an activity's field.
namespace Act.Framework.Activities
{
    public class ActivityFieldDescriptor : Act.Framework.ComponentModel.DBFieldDescriptor
    {
        public ActivityField Field { get; private set; }

        public ActivityFieldDescriptor(ActivityField field) { Field = field; StoreTable = "Activity"; StoreColumn = field.ToString(); }

        /// <summary>A column of the Activity table (ActivityManager.GetFieldDescriptors).</summary>
        internal ActivityFieldDescriptor(DataStore store, string column) : base(store, "Activity", column) { }

        public object GetValue(Activity activity) { return activity.Record.Get(StoreColumn ?? Field.ToString()); }
    }
}
