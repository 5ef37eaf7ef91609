// Stands in for Act.Framework.Lookups.ContactColumn (outside code that can't be had): the criteria column of a
// contact field, as LookupManager.GetCriteriaColumn gives it for a contact field descriptor.
namespace Act.Framework.Lookups
{
    public class ContactColumn : CriteriaColumn
    {
        internal ContactColumn(string column, string table) : base(column, table) { }
    }
}
