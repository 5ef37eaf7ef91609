// Stand-in for Act.Framework.Opportunities.Opportunity: a opportunity record.
namespace Act.Framework.Opportunities
{
    public class Opportunity : Act.Framework.MutableEntities.MutableEntity
    {
        internal Opportunity(Record record) : base(record) { }

        public override string ToString() { return Record.Get<string>("Name", ""); }

        /// <summary>The contact of the opportunity (its ContactID field); no sorting.</summary>
        public Act.Framework.Contacts.ContactList GetContacts(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> found = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            System.Guid id = Record.Get("ContactID", System.Guid.Empty);
            System.Data.DataRow r = id == System.Guid.Empty ? null : Record.Store.Find("Contact", id);
            if (r != null) found.Add(new Act.Framework.Contacts.Contact(new Record(Record.Store, "Contact", r)));
            return new Act.Framework.Contacts.ContactList(found);
        }

        /// <summary>The opportunity's stage (its Stage field); Nothing when the field is empty.</summary>
        public Stage Stage
        {
            get { string name = Record.Get<string>("Stage", ""); return name.Length == 0 ? null : new Stage(name); }
            set { Record.Set("Stage", value == null ? null : value.Name); }
        }
    }
}
