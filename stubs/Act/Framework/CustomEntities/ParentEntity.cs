// Stands in for Act.Framework.CustomEntities.ParentEntity (outside code that can't be had): the parents a custom
// table's records attach to, as flags (the values the descriptor's ParentEntity column and
// CustomEntityManager.CustomEntityParentAttachment hold: Contact 1, Group 2, Company 4, Opportunity 8).
namespace Act.Framework.CustomEntities
{
    [System.Flags]
    public enum ParentEntity
    {
        None = 0,
        Contact = 1,
        Group = 2,
        Company = 4,
        Opportunity = 8,
        // Parents the callers also name (a history, a sub-opportunity, a ticket), as further flags.
        History = 16,
        SubOpportunity = 32,
        Ticket = 64,
        // The plural names callers also use, for the same flags.
        Contacts = Contact,
        Groups = Group,
        Companies = Company,
        Opportunities = Opportunity
    }
}
