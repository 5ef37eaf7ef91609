// Stands in for Act.Framework.Contacts.ContactFieldDescriptor: a field of the Contact table.
namespace Act.Framework.Contacts
{
    public class ContactFieldDescriptor : Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    {
        /// <summary>The column of the Contact table the field is stored in.</summary>
        internal string Column;

        public ContactFieldDescriptor() { }

        internal ContactFieldDescriptor(DataStore store, string column) : base(store, "Contact", column) { Column = column; }
    }
}
