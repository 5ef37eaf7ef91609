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

        private System.Collections.Generic.List<Record> Linked(string idsField, string table)
        {
            System.Collections.Generic.List<Record> list = new System.Collections.Generic.List<Record>();
            foreach (string id in Record.Get<string>(idsField, "").Split(new[] { ',' }, System.StringSplitOptions.RemoveEmptyEntries))
            {
                System.Data.DataRow r = Record.Store.Table(table) == null ? null : Record.Store.Find(table, new System.Guid(id));
                if (r != null) list.Add(new Record(Record.Store, table, r));
            }
            return list;
        }

        private void Link(string idsField, System.Collections.IEnumerable entities)
        {
            System.Collections.Generic.List<string> ids = new System.Collections.Generic.List<string>();
            if (entities != null)
                foreach (Act.Framework.MutableEntities.MutableEntity e in entities)
                    if (e != null) ids.Add(e.ID.ToString());
            Record.Set(idsField, string.Join(",", ids.ToArray()));
        }

        /// <summary>The contacts the note is attached to.</summary>
        public Act.Framework.Contacts.ContactList ContactList
        {
            get { return new Act.Framework.Contacts.ContactList(Linked("ContactIDs", "Contact").ConvertAll(r => new Act.Framework.Contacts.Contact(r))); }
            set { Link("ContactIDs", value); }
        }

        public Act.Framework.Companies.CompanyList CompanyList
        {
            get { return new Act.Framework.Companies.CompanyList(Linked("CompanyIDs", "Company").ConvertAll(r => new Act.Framework.Companies.Company(r))); }
            set { Link("CompanyIDs", value); }
        }

        public Act.Framework.Groups.GroupList GroupList
        {
            get { return new Act.Framework.Groups.GroupList(Linked("GroupIDs", "Group").ConvertAll(r => new Act.Framework.Groups.Group(r))); }
            set { Link("GroupIDs", value); }
        }

        public Act.Framework.Opportunities.OpportunityList OpportunityList
        {
            get { return new Act.Framework.Opportunities.OpportunityList(Linked("OpportunityIDs", "Opportunity").ConvertAll(r => new Act.Framework.Opportunities.Opportunity(r))); }
            set { Link("OpportunityIDs", value); }
        }
    }
}
