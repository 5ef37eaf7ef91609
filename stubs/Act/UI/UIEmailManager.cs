// Stands in for Act.UI.UIEmailManager (outside code that can't be had): the host's e-mail of records.
namespace Act.UI
{
    public class UIEmailManager
    {
        /// <summary>Whether ACT! can send e-mail itself (the stand-in host has no e-mail system: ActEnvironment.CanEmail).</summary>
        public bool CanEmail { get { return ActEnvironment.CanEmail(); } }

        /// <summary>Sends an activity as an e-mail through the host's e-mail system. The stand-in host has
        /// none (ActEnvironment.CanEmail is false), so this refuses.</summary>
        public void SendActivityAsEmail(Act.Framework.Activities.Activity activity, bool includeDetails, bool showDialog)
        {
            throw new System.InvalidOperationException("No e-mail system is set up for ACT!.");
        }

        /// <summary>Opens a new e-mail to the contacts in the host's e-mail system; the stand-in host has none, so this refuses.</summary>
        public void CreateEmailForContactList(Act.Framework.Contacts.ContactList contacts)
        {
            throw new System.InvalidOperationException("No e-mail system is set up for ACT!.");
        }

        /// <summary>Opens a draft e-mail to a contact in the host's e-mail system; the stand-in host has none, so this refuses.</summary>
        public void CreateEmailDraft(Act.Framework.Contacts.Contact contact, string emailAddressField, string body, string subject,
            bool recordHistory, bool returnReceipt, System.Collections.ICollection attachments)
        {
            throw new System.InvalidOperationException("No e-mail system is set up for ACT!.");
        }

        /// <summary>Opens a draft e-mail with the body to a contact; the stand-in host has no e-mail system, so this refuses.</summary>
        public void CreateEmailDraft(Act.Framework.Contacts.Contact contact, string body)
        {
            throw new System.InvalidOperationException("No e-mail system is set up for ACT!.");
        }

        /// <summary>Opens a draft e-mail to a contact, recording a history as the history setting says; the stand-in host
        /// has no e-mail system, so this refuses.</summary>
        public void CreateEmailDraft(Act.Framework.Contacts.Contact contact, string body, bool isHtml,
            Act.Framework.Preferences.Enums.EmailCreateHistoryType historyType, bool returnReceipt, bool isPrivate, System.Collections.ICollection attachments)
        {
            throw new System.InvalidOperationException("No e-mail system is set up for ACT!.");
        }

        /// <summary>Sends an e-mail to a contact's default address through the host's e-mail system (as below).</summary>
        public void SendEmailToContact(Act.Framework.Contacts.Contact contact, string body, string subject, object historyType,
            bool returnReceipt, bool isPrivate, System.Collections.ICollection attachments)
        {
            SendEmailToContact(contact, body, subject, historyType, returnReceipt, isPrivate, attachments, null);
        }

        /// <summary>Sends an e-mail to a contact through the host's e-mail system; the stand-in host has none, so this refuses.</summary>
        public void SendEmailToContact(Act.Framework.Contacts.Contact contact, string body, string subject, object historyType,
            bool returnReceipt, bool isPrivate, System.Collections.ICollection attachments, string[] emailAddressFields)
        {
            throw new System.InvalidOperationException("No e-mail system is set up for ACT!.");
        }
    }
}
