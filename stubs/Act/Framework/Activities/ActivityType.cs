// Stand-in for Act.Framework.Activities.ActivityType: a kind of activity (call, meeting, to-do ...).
namespace Act.Framework.Activities
{
    public class ActivityType
    {
        public string Name { get; private set; }

        internal ActivityType(string name) { Name = name; }

        public override string ToString() { return Name; }
    }
}
