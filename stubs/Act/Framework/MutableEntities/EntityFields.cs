// Part of the ACT! stand-in (no ACT! type of this name): what a record's Fields property returns, so
// that the project's code can read and set a field by name, entity.Fields(name, isRealName).
namespace Act.Framework.MutableEntities
{
    public class EntityFields
    {
        private readonly Record record;

        internal EntityFields(Record record) { this.record = record; }

        public object this[string name, bool isRealName]
        {
            get { return record.Get(name); }
            set { record.Set(name, value); }
        }
    }
}
