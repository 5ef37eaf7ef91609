// Stands in for Act.Framework.ActivityResources.ActivityResource (outside code that can't be had): a resource that
// activities book (a room, a projector): a row of the Resource table of the data file.
namespace Act.Framework.ActivityResources
{
    public class ActivityResource
    {
        internal readonly Record Record;

        internal ActivityResource(Record record) { Record = record; }

        public System.Guid Key { get { return Record.ID; } }

        public string Name { get { return Record.Get<string>("Name", ""); } }

        public override string ToString() { return Name; }
    }
}
