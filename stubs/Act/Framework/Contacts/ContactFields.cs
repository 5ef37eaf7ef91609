// Stands in for the ContactFields object of an Act.Framework.Contacts.Contact: the contact's name fields set as a
// whole.
namespace Act.Framework.Contacts
{
    public class ContactFields
    {
        private readonly Record record;

        internal ContactFields(Record record) { this.record = record; }

        /// <summary>Sets the full name and its parts (first, middle, last); Update() on the contact writes them.</summary>
        public void SetNameParts(string fullName, string firstName, string middleName, string lastName)
        {
            record.Set("FullName", fullName);
            record.Set("FirstName", firstName);
            record.Set("MiddleName", middleName);
            record.Set("LastName", lastName);
        }
    }
}
