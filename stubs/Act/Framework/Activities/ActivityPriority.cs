// Stand-in for Act.Framework.Activities.ActivityPriority: an activity's priority.
namespace Act.Framework.Activities
{
    public class ActivityPriority
    {
        public string Name { get; private set; }

        internal ActivityPriority(string name) { Name = name; }

        public override string ToString() { return Name; }
    }
}
