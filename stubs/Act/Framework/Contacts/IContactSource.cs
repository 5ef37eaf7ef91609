// Stand-in for Act.Framework.Contacts.IContactSource: where a contact lookup comes from (a query of the
// lookup manager); the current contact list is set together with its source.
namespace Act.Framework.Contacts
{
    public interface IContactSource
    {
    }
}
