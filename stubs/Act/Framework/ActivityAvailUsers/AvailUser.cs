// Stands in for Act.Framework.ActivityAvailUsers.AvailUser (outside code that can't be had): a user of the database
// whose calendar activities and histories can be scheduled for or recorded by (ActivityManager.GetAvailUsers).
using System;

namespace Act.Framework.ActivityAvailUsers
{
    public class AvailUser
    {
        internal AvailUser(Act.Framework.Users.User user)
        {
            Key = user.ContactID;
            ContactId = user.ContactID;
            Name = user.Name;
        }

        /// <summary>The user's key: the ID of the user's contact record, as callers compare it with their own record's
        /// (Contacts.GetMyRecord.ID) and store it as a record's manager.</summary>
        public Guid Key { get; private set; }

        /// <summary>The ID of the user's contact record.</summary>
        public Guid ContactId { get; private set; }

        public string Name { get; private set; }

        public override string ToString() { return Name; }
    }
}
