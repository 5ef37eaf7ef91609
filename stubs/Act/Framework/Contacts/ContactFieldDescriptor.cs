// Stands in for Act.Framework.Contacts.ContactFieldDescriptor (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Contacts
{
    public class ContactFieldDescriptor
    {
        /// <summary>The column of the Contact table the field is stored in.</summary>
        internal string Column;
    }
}
