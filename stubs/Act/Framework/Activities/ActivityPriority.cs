// Stand-in for Act.Framework.Activities.ActivityPriority: an activity's priority.
namespace Act.Framework.Activities
{
    public class ActivityPriority
    {
        public string Name { get; private set; }

        internal ActivityPriority(string name) { Name = name; }

        /// <summary>The priority's number: its position among the database's priorities.</summary>
        public int Id { get; internal set; }

        /// <summary>The priority's place in sorted lists (its SortId column, else its position).</summary>
        public int SortId { get; internal set; }

        /// <summary>False for a priority the database keeps but no longer offers (its IsActive column).</summary>
        public bool IsActive { get; internal set; } = true;

        public override string ToString() { return Name; }
    }
}
