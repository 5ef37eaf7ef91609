using System;
using System.IO;
using Act.Framework;
using Act.Framework.Contacts;
using Gallanex.AI.data;
using Xunit;

namespace AI.Tests
{
    /// <summary>ContactMergeEngine over the sample contacts: duplicates of a master are deleted once the master is saved.</summary>
    public class ContactMergeEngineTests
    {
        private static string SampleCopy()
        {
            string file = Path.Combine(Path.GetTempPath(), "act-" + Guid.NewGuid().ToString("N") + ".xml");
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), file);
            return file;
        }

        private static ActFramework LogOn(string file)
        {
            ActFramework framework = new ActFramework();
            framework.LogOn(file, "Alex Reed", "");
            return framework;
        }

        [Fact]
        public void DuplicatesAreDeletedAndTheMasterIsKept()
        {
            string file = SampleCopy();
            ActFramework framework = LogOn(file);
            Contact master = framework.Contacts.GetContactsByID(null, new[] { new Guid("00000000-0000-0000-0002-000000000004") })[0];
            Contact duplicate = framework.Contacts.CreateContact();
            duplicate.FullName = "Lee Carter";
            duplicate.Update();
            Guid duplicateID = duplicate.ID;

            // The master is in the list too; it is skipped, not merged into itself or deleted.
            ContactList duplicates = framework.Contacts.GetContactsByID(null, new[] { master.ID, duplicateID });
            ContactMergeResult result = new ContactMergeEngine(null, framework).MergeContacts(master, duplicates);

            Assert.True(result.Success, string.Join("; ", result.Errors));
            Assert.Equal(1, result.DuplicateContactsProcessed);
            Assert.Equal(1, result.DuplicateContactsDeleted);
            ContactList left = LogOn(file).Contacts.GetContactsByID(null, new[] { master.ID, duplicateID });
            Assert.Equal(1, left.Count);
            Assert.Equal(master.ID, left[0].ID);
        }

        [Fact]
        public void NoMasterIsAnErrorAndDeletesNothing()
        {
            string file = SampleCopy();
            ActFramework framework = LogOn(file);
            int before = framework.Contacts.GetContacts().Count;

            ContactMergeResult result = new ContactMergeEngine(null, framework).MergeContacts(null, framework.Contacts.GetContacts());

            Assert.False(result.Success);
            Assert.Contains("Master contact is null.", result.Errors);
            Assert.Equal(before, LogOn(file).Contacts.GetContacts().Count);
        }
    }
}
