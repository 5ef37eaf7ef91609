// Stands in for Act.Framework.Contacts.ContactType (outside code that can't be had): the kind of a contact record,
// a plain contact or the contact record of a database user.
namespace Act.Framework.Contacts
{
    public enum ContactType
    {
        Contact = 0,
        User = 1
    }
}
