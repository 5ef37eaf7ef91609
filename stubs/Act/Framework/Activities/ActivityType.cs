// Stand-in for Act.Framework.Activities.ActivityType: a kind of activity (call, meeting, to-do ...).
namespace Act.Framework.Activities
{
    public class ActivityType
    {
        public string Name { get; private set; }

        internal ActivityType(string name) { Name = name; }

        /// <summary>The type's number: its position among the database's types (as GetActivityType(int) takes it).</summary>
        public int ActivityTypeId { get; internal set; }

        /// <summary>False for a type the database keeps but no longer offers (its IsActive column).</summary>
        public bool IsActive { get; internal set; } = true;

        public override string ToString() { return Name; }
    }
}
