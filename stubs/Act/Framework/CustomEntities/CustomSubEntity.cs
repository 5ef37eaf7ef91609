// Stands in for Act.Framework.CustomEntities.CustomSubEntity: one record of a custom sub-table. The
// project's classes derive from it; Update() writes the record and raises Updated.
namespace Act.Framework.CustomEntities
{
    public class CustomSubEntity : CustomEntity
    {
        protected CustomSubEntity(CustomSubEntityInitializationState state) : base(state.Record)
        {
            Record.Saved += (s, e) => { if (Updated != null) Updated(this, System.EventArgs.Empty); };
        }

        /// <summary>Raised after the record is written.</summary>
        public event System.EventHandler Updated;

        // The parents a record is attached to, kept as lists of IDs; Update() writes them.
        public void SetContacts(Act.Framework.Contacts.ContactList contacts) { Record.SetLinks("ContactIDs", contacts); }
        public void SetCompanies(Act.Framework.Companies.CompanyList companies) { Record.SetLinks("CompanyIDs", companies); }
        public void SetGroups(Act.Framework.Groups.GroupList groups) { Record.SetLinks("GroupIDs", groups); }
        public void SetOpportunities(Act.Framework.Opportunities.OpportunityList opportunities) { Record.SetLinks("OpportunityIDs", opportunities); }

        /// <summary>Detach the record from all its contacts, companies, groups or opportunities (Update() writes it).</summary>
        public void ClearContacts() { Record.SetLinks("ContactIDs", null); }
        public void ClearCompanies() { Record.SetLinks("CompanyIDs", null); }
        public void ClearGroups() { Record.SetLinks("GroupIDs", null); }
        public void ClearOpportunities() { Record.SetLinks("OpportunityIDs", null); }

        public Act.Framework.Contacts.ContactList GetContacts(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            return new Act.Framework.Contacts.ContactList(Record.LinkedRecords("ContactIDs", "Contact").ConvertAll(r => new Act.Framework.Contacts.Contact(r)));
        }
        public Act.Framework.Companies.CompanyList GetCompanies(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            return new Act.Framework.Companies.CompanyList(Record.LinkedRecords("CompanyIDs", "Company").ConvertAll(r => new Act.Framework.Companies.Company(r)));
        }
        public Act.Framework.Groups.GroupList GetGroups(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            return new Act.Framework.Groups.GroupList(Record.LinkedRecords("GroupIDs", "Group").ConvertAll(r => new Act.Framework.Groups.Group(r)));
        }
        public Act.Framework.Opportunities.OpportunityList GetOpportunities(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            return new Act.Framework.Opportunities.OpportunityList(Record.LinkedRecords("OpportunityIDs", "Opportunity").ConvertAll(r => new Act.Framework.Opportunities.Opportunity(r)));
        }

        // The attached records in the order they were attached (no sort criteria).
        public Act.Framework.Contacts.ContactList GetContacts() { return GetContacts(null); }
        public Act.Framework.Companies.CompanyList GetCompanies() { return GetCompanies(null); }
        public Act.Framework.Groups.GroupList GetGroups() { return GetGroups(null); }
        public Act.Framework.Opportunities.OpportunityList GetOpportunities() { return GetOpportunities(null); }

        /// <summary>The user who manages the record.</summary>
        public void SetRecordManager(Act.Framework.Users.User user) { Record.Set("RecordManagerIDs", user == null ? null : user.ID.ToString()); }

        /// <summary>The ID of the user who manages the record (Guid.Empty when none is set).</summary>
        public System.Guid RecordManagerID
        {
            get { string id = Record.Get<string>("RecordManagerIDs", ""); return string.IsNullOrEmpty(id) ? System.Guid.Empty : new System.Guid(id.Split(',')[0].Trim()); }
        }
    }
}
