// Stand-in for Act.Framework.Groups.Group: a group record.
namespace Act.Framework.Groups
{
    public class Group : Act.Framework.MutableEntities.MutableEntity
    {
        internal Group(Record record) : base(record) { }

        public override string ToString() { return Record.Get<string>("Name", ""); }
    }
}
