// Stand-in for Act.UI.ActApplicationState: the current records of the main window and the current
// contact lookup.
namespace Act.UI
{
    public class ActApplicationState
    {
        public Act.Framework.Contacts.Contact CurrentContact { get; internal set; }
        public Act.Framework.Companies.Company CurrentCompany { get; internal set; }
        public Act.Framework.Groups.Group CurrentGroup { get; internal set; }
        public Act.Framework.Opportunities.Opportunity CurrentOpportunity { get; internal set; }

        /// <summary>The contacts of the current lookup.</summary>
        public Act.Framework.Contacts.ContactList CurrentContactList { get; internal set; }

        /// <summary>The current lookup: a UILookupManager.SimpleContactQuery or a ContactLookup.</summary>
        public object CurrentContactQuery { get; internal set; }

        internal ActApplicationState() { }
    }
}
