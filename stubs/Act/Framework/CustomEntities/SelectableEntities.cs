// Stands in for Act.Framework.CustomEntities.SelectableEntities (outside code that can't be had): the parent
// kinds a custom table can attach to, as flags tested against a descriptor's ParentEntity (the same values
// as ParentEntity: Contact 1, Group 2, Company 4, Opportunity 8).
namespace Act.Framework.CustomEntities
{
    [System.Flags]
    public enum SelectableEntities
    {
        Contacts = 1,
        Groups = 2,
        Companies = 4,
        Opportunities = 8
    }
}
