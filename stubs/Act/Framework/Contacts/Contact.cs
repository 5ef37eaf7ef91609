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

        /// <summary>The contact's company name.</summary>
        public string Company
        {
            get { return Record.Get<string>("Company", ""); }
            set { Record.Set("Company", value); }
        }

        public override string ToString() { return FullName; }
    }
}
