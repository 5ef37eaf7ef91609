// Stands in for Act.Framework.Notes.Note (outside code that can't be had): a note of the database (NoteManager makes them).
namespace Act.Framework.Notes
{
    public class Note : Act.Shared.Collections.IData
    {
        internal readonly Record Record;
        public Note() { }
        internal Note(Record record) { Record = record; }

        public System.Guid ID { get { return Record == null ? System.Guid.Empty : Record.ID; } }
        public string NoteText { get { return Record == null ? null : Record.Get<string>("Text", ""); } set { Record.Set("Text", value); } }
        /// <summary>Writes the note to the database (a new one is added).</summary>
        public void Update() { Record.Update(); }

        public System.DateTime DisplayDate { get { return Record == null ? System.DateTime.MinValue : Record.Get<System.DateTime>("DisplayDate", System.DateTime.MinValue); } set { Record.Set("DisplayDate", value); } }

        /// <summary>The note's type (its NoteTypeID field).</summary>
        public NoteType NoteType
        {
            get { return new NoteType((SystemNoteType)Record.Get<int>("NoteTypeID", (int)SystemNoteType.Note)); }
            set { Record.Set("NoteTypeID", value == null ? (int)SystemNoteType.Note : value.ID); }
        }

        public bool IsPrivate { get { return Record.Get<bool>("IsPrivate", false); } set { Record.Set("IsPrivate", value); } }

        /// <summary>The user (contact ID) who made the note.</summary>
        public System.Guid CreateUserID { get { return Record.Get("CreatedByID", System.Guid.Empty); } set { Record.Set("CreatedByID", value); } }

        /// <summary>The user (contact ID) who manages the note.</summary>
        public System.Guid ManageUserID { get { return Record.Get("ManagerID", System.Guid.Empty); } set { Record.Set("ManagerID", value); } }

        /// <summary>The contacts the note is attached to.</summary>
        public Act.Framework.Contacts.ContactList ContactList
        {
            get { return new Act.Framework.Contacts.ContactList(Record.LinkedRecords("ContactIDs", "Contact").ConvertAll(r => new Act.Framework.Contacts.Contact(r))); }
            set { Record.SetLinks("ContactIDs", value); }
        }

        public Act.Framework.Companies.CompanyList CompanyList
        {
            get { return new Act.Framework.Companies.CompanyList(Record.LinkedRecords("CompanyIDs", "Company").ConvertAll(r => new Act.Framework.Companies.Company(r))); }
            set { Record.SetLinks("CompanyIDs", value); }
        }

        public Act.Framework.Groups.GroupList GroupList
        {
            get { return new Act.Framework.Groups.GroupList(Record.LinkedRecords("GroupIDs", "Group").ConvertAll(r => new Act.Framework.Groups.Group(r))); }
            set { Record.SetLinks("GroupIDs", value); }
        }

        public Act.Framework.Opportunities.OpportunityList OpportunityList
        {
            get { return new Act.Framework.Opportunities.OpportunityList(Record.LinkedRecords("OpportunityIDs", "Opportunity").ConvertAll(r => new Act.Framework.Opportunities.Opportunity(r))); }
            set { Record.SetLinks("OpportunityIDs", value); }
        }

        private Act.Framework.SupplementalFiles.Attachment attachment;

        /// <summary>The attached file; the row keeps its file name.</summary>
        public Act.Framework.SupplementalFiles.Attachment Attachment
        {
            get
            {
                if (attachment == null && !string.IsNullOrEmpty(Record.Get<string>("Attachment", "")))
                {
                    attachment = new Act.Framework.SupplementalFiles.Attachment();
                    attachment.FileName = Record.Get<string>("Attachment", "");
                    attachment.DisplayName = System.IO.Path.GetFileName(attachment.FileName);
                }
                return attachment;
            }
            set { attachment = value; Record.Set("Attachment", value == null ? null : value.FileName); }
        }

        /// <summary>How many records of each kind the note is attached to, e.g. "1 contact(s), 1 group(s)".</summary>
        public string AssociationSummary
        {
            get
            {
                System.Collections.Generic.List<string> parts = new System.Collections.Generic.List<string>();
                int n;
                if ((n = ContactList.Count) > 0) parts.Add(n + " contact(s)");
                if ((n = CompanyList.Count) > 0) parts.Add(n + " company(ies)");
                if ((n = GroupList.Count) > 0) parts.Add(n + " group(s)");
                if ((n = OpportunityList.Count) > 0) parts.Add(n + " opportunity(ies)");
                return string.Join(", ", parts.ToArray());
            }
        }
    }
}
