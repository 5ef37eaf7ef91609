// Stand-in for Act.Framework.Contacts.Contact: a contact record.
namespace Act.Framework.Contacts
{
    public class Contact : Act.Framework.MutableEntities.MutableEntity
    {
        internal Contact(Record record) : base(record) { }

        public string FullName
        {
            get { return Record.Get<string>("FullName", ""); }
            set { Record.Set("FullName", value); }
        }

        public override string ToString() { return FullName; }
    }
}
