// Stand-in for Act.Framework.Groups.Group: a group record.
namespace Act.Framework.Groups
{
    public class Group : Act.Framework.MutableEntities.MutableEntity
    {
        internal Group(Record record) : base(record) { }

        /// <summary>The contacts of the group (its ContactIDs).</summary>
        public Act.Framework.Contacts.ContactList GetContacts(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> found = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            foreach (Record r in Record.Store.Records("Contact"))
                if (Record.LinksTo("ContactIDs", r.ID)) found.Add(new Act.Framework.Contacts.Contact(r));
            return new Act.Framework.Contacts.ContactList(found);
        }

        public override string ToString() { return Record.Get<string>("Name", ""); }

        /// <summary>The contacts added to the group by hand (its ContactIDs; the stand-in's groups have no query members).</summary>
        public Act.Framework.Contacts.ContactList GetStaticContacts(Act.Shared.Collections.SortCriteria[] sortCriteria) { return GetContacts(sortCriteria); }

        // The linked records (no sort criteria).
        public Act.Framework.Contacts.ContactList GetContacts() { return GetContacts(null); }
        public Act.Framework.Opportunities.OpportunityList GetOpportunities() { return GetOpportunities(null, null); }

        /// <summary>The opportunities linked to the group (their GroupIDs hold it).</summary>
        public Act.Framework.Opportunities.OpportunityList GetOpportunities(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            return GetOpportunities(sortCriteria, null);
        }

        /// <summary>The opportunities linked to the group that pass every filter.</summary>
        public Act.Framework.Opportunities.OpportunityList GetOpportunities(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.IFilterCriteria[] filterCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity> found = new System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity>();
            foreach (Record r in Record.Store.Records("Opportunity"))
                if (r.LinksTo("GroupIDs", ID) && Act.Framework.FilterClause.PassesAll(filterCriteria, r)) found.Add(new Act.Framework.Opportunities.Opportunity(r));
            return new Act.Framework.Opportunities.OpportunityList(found);
        }

        public string Name { get { return Record.Get<string>("Name", ""); } set { Record.Set("Name", value); } }

        /// <summary>Adds the contacts to the group by hand (its ContactIDs) and writes it.</summary>
        public void AppendStaticContacts(Act.Framework.Contacts.ContactList contacts)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> linked = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            foreach (Act.Framework.Contacts.Contact c in GetStaticContacts(null)) linked.Add(c);
            if (contacts != null) foreach (Act.Framework.Contacts.Contact c in contacts) if (c != null && !Record.LinksTo("ContactIDs", c.ID)) linked.Add(c);
            Record.SetLinks("ContactIDs", linked);
            Update();
        }

        /// <summary>Links the group to the opportunities to add and unlinks it from those to remove (their GroupIDs).</summary>
        public void UpdateOpportunities(System.Guid[] opportunitiesToAdd, System.Guid[] opportunitiesToRemove)
        {
            Act.Framework.Opportunities.Opportunity.UpdateLinksOf(Record.Store, "GroupIDs", ID, opportunitiesToAdd, opportunitiesToRemove);
        }

        /// <summary>The group this one is a subgroup of (its ParentID), Guid.Empty for a top-level group.</summary>
        public System.Guid ParentID { get { return Record.Get<System.Guid>("ParentID", System.Guid.Empty); } }
    }
}
