// Stand-in for Act.Framework.Contacts.Contact: a contact record.
namespace Act.Framework.Contacts
{
    public class Contact : Act.Framework.MutableEntities.MutableEntity
    {
        internal Contact(Record record) : base(record) { }

        /// <summary>The ID of the user who manages the contact (Guid.Empty when none is set).</summary>
        public System.Guid RecordManagerID { get { return Record.Get("RecordManagerID", System.Guid.Empty); } }

        public string FullName
        {
            get { return Record.Get<string>("FullName", ""); }
            set { Record.Set("FullName", value); }
        }

        /// <summary>The first name: a FirstName field where the database has one, else the full name less its last word.</summary>
        public string FirstName
        {
            get
            {
                string first = Record.Get<string>("FirstName", null);
                if (first != null) return first;
                string full = FullName.Trim();
                int last = full.LastIndexOf(' ');
                return last < 0 ? "" : full.Substring(0, last).Trim();
            }
        }

        /// <summary>The last name: a LastName field where the database has one, else the last word of the full name.</summary>
        public string LastName
        {
            get
            {
                string lastName = Record.Get<string>("LastName", null);
                if (lastName != null) return lastName;
                string full = FullName.Trim();
                return full.Substring(full.LastIndexOf(' ') + 1);
            }
        }

        /// <summary>The contact's company name.</summary>
        public string Company
        {
            get { return Record.Get<string>("COMPANYNAME", ""); }
            set { Record.Set("COMPANYNAME", value); }
        }

        /// <summary>User when a user of the database has this contact record, else Contact.</summary>
        public ContactType ContactType
        {
            get
            {
                foreach (Record u in Record.Store.Records("User"))
                    if (u.Get<System.Guid>("ContactID", System.Guid.Empty) == ID && ID != System.Guid.Empty) return ContactType.User;
                return ContactType.Contact;
            }
        }

        public override string ToString() { return FullName; }

        /// <summary>The contact's e-mail address when it is a well-formed one, else "".</summary>
        public string ValidEmailAddress
        {
            get
            {
                string email = Record.Get<string>("BUSINESS_EMAIL", "").Trim();
                try { return email.Length > 0 && new System.Net.Mail.MailAddress(email).Address == email ? email : ""; }
                catch (System.FormatException) { return ""; }
            }
        }

        /// <summary>The contact's name fields, set as a whole.</summary>
        public ContactFields ContactFields { get { return new ContactFields(Record); } }

        /// <summary>Links the contact to the company (its Company field takes the company's name).</summary>
        public void SetCompanyLink(Act.Framework.Companies.Company company) { Company = company == null ? "" : company.Name; }

        /// <summary>The ID of the company whose name the contact's Company field holds (Guid.Empty when none has it).</summary>
        public System.Guid CompanyID
        {
            get
            {
                string name = Company;
                if (name.Length > 0)
                    foreach (Record c in Record.Store.Records("Company"))
                        if (string.Equals(c.Get<string>("Name", ""), name, System.StringComparison.OrdinalIgnoreCase)) return c.ID;
                return System.Guid.Empty;
            }
        }

        /// <summary>Links the contact to the opportunities to add and unlinks it from those to remove (their contacts).</summary>
        public void UpdateOpportunities(System.Guid[] opportunitiesToAdd, System.Guid[] opportunitiesToRemove)
        {
            Act.Framework.Opportunities.Opportunity.UpdateLinksOf(Record.Store, "ContactIDs", ID, opportunitiesToAdd, opportunitiesToRemove);
        }

        /// <summary>The opportunities of this contact, as GetOpportunities(sortCriteria, filterCriteria) without either.</summary>
        public Act.Framework.Opportunities.OpportunityList GetOpportunities() { return GetOpportunities(null, null); }

        /// <summary>The opportunities of this contact (those whose ContactID is the contact's); no sorting or filtering.</summary>
        public Act.Framework.Opportunities.OpportunityList GetOpportunities(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.IFilterCriteria[] filterCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity> found = new System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity>();
            if (ID != System.Guid.Empty)
                foreach (Record o in Record.Store.Records("Opportunity"))
                    if (o.Get("ContactID", System.Guid.Empty) == ID) found.Add(new Act.Framework.Opportunities.Opportunity(o));
            return new Act.Framework.Opportunities.OpportunityList(found);
        }
    }
}
