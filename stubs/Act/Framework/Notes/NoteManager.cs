// Stands in for Act.Framework.Notes.NoteManager (ActFramework.Notes): the notes of the database. A note is a row of
// the Note table of the data file: its text, display date, type, the contacts, groups and companies it is attached
// to, who made it and who manages it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;

namespace Act.Framework.Notes
{
    public class NoteManager
    {
        internal const string Table = "Note";
        private readonly ActFramework framework;

        internal NoteManager(ActFramework framework)
        {
            this.framework = framework;
            DataStore store = framework.Store;
            if (store.Table(Table) != null) return;
            DataTable t = store.Data.Tables.Add(Table);
            t.Columns.Add("ID", typeof(Guid));
            t.Columns.Add("Text");
            t.Columns.Add("DisplayDate", typeof(DateTime));
            t.Columns.Add("NoteTypeID", typeof(int));
            t.Columns.Add("IsPrivate", typeof(bool));
            t.Columns.Add("CreatedByID", typeof(Guid));
            t.Columns.Add("ManagerID", typeof(Guid));
            t.Columns.Add("ContactIDs");
            t.Columns.Add("GroupIDs");
            t.Columns.Add("CompanyIDs");
            // The data file is read again for the notes: the table exists only now.
            store.ReadRows(t);
        }

        /// <summary>Writes a new note attached to the contacts, groups and companies given.</summary>
        public Note CreateNote(NoteType noteType, string noteText, DateTime displayDate, bool isPrivate,
            Act.Framework.Contacts.ContactList contacts, Act.Framework.Groups.GroupList groups, Act.Framework.Companies.CompanyList companies,
            Act.Framework.SupplementalFiles.Attachment attachment, Guid createdByContactID, Guid managerContactID)
        {
            Record r = new Record(framework.Store, Table, null);
            r.Set("Text", noteText);
            r.Set("DisplayDate", displayDate);
            r.Set("NoteTypeID", noteType == null ? (int)SystemNoteType.Note : noteType.ID);
            r.Set("IsPrivate", isPrivate);
            r.Set("CreatedByID", createdByContactID);
            r.Set("ManagerID", managerContactID);
            r.Set("ContactIDs", IDs(contacts));
            r.Set("GroupIDs", IDs(groups));
            r.Set("CompanyIDs", IDs(companies));
            r.Update();
            return new Note(r);
        }

        /// <summary>The note types of the database (the system's own).</summary>
        /// <summary>The notes attached to a contact, company or group (through the note's ContactIDs, CompanyIDs
        /// or GroupIDs), newest first.</summary>
        public NoteList GetNotes(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.MutableEntities.MutableEntity entity)
        {
            return GetNotes(sortCriteria, entity, null, true);
        }

        /// <summary>As above, those passing every filter; without includePrivate, other users' private notes are left out.</summary>
        public NoteList GetNotes(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.MutableEntities.MutableEntity entity,
            IFilterCriteria[] filterCriteria, bool includePrivate)
        {
            return GetNotes(sortCriteria, entity, filterCriteria, null, false, includePrivate);
        }

        /// <summary>The notes of a record passing every filter (without includePrivate, other users' private ones left
        /// out); for a company or group with AggregationType.Union (Nothing: None) also those of its contacts.</summary>
        public NoteList GetNotes(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.MutableEntities.MutableEntity entity,
            object aggregation, IFilterCriteria[] filterCriteria, bool includePrivate)
        {
            bool union = aggregation != null && (Act.Framework.ComponentModel.AggregationType)aggregation == Act.Framework.ComponentModel.AggregationType.Union;
            return GetNotes(sortCriteria, entity, filterCriteria, filterCriteria, union, includePrivate);
        }

        private NoteList GetNotes(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.MutableEntities.MutableEntity entity,
            IFilterCriteria[] filterCriteria, IFilterCriteria[] contactFilterCriteria, bool includeContacts, bool includePrivate)
        {
            List<Note> found = new List<Note>();
            Guid me = framework.CurrentUser == null ? Guid.Empty : framework.CurrentUser.ContactID;
            List<string> contacts = new List<string>();
            if (entity != null && includeContacts)
                foreach (string id in entity.Record.Get("ContactIDs", "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries)) contacts.Add(id.Trim());
            if (entity != null)
                foreach (Record r in framework.Store.Records(Table))
                {
                    if (!includePrivate && r.Get("IsPrivate", false) && r.Get("CreatedByID", Guid.Empty) != me) continue;
                    if (r.LinksTo(entity.Record.Table + "IDs", entity.ID) && FilterClause.PassesAll(filterCriteria, r)) found.Add(new Note(r));
                    else if (contacts.Exists(id => r.LinksTo("ContactIDs", new Guid(id))) && FilterClause.PassesAll(contactFilterCriteria, r)) found.Add(new Note(r));
                }
            found.Sort((x, y) => y.Record.Get("DisplayDate", DateTime.MinValue).CompareTo(x.Record.Get("DisplayDate", DateTime.MinValue)));
            return new NoteList(found);
        }

        /// <summary>A new note (a plain note of now, made and managed by the user logged on); Update() writes it.</summary>
        /// <summary>Deletes the note's record from the database.</summary>
        public void DeleteNote(Note note)
        {
            if (note == null) throw new System.ArgumentNullException("note");
            if (note.Record.Row != null) note.Record.Delete();
        }

        public Note CreateNote()
        {
            Record r = new Record(framework.Store, Table, null);
            r.Set("DisplayDate", DateTime.Now);
            r.Set("NoteTypeID", (int)SystemNoteType.Note);
            r.Set("IsPrivate", false);
            if (framework.CurrentUser != null)
            {
                r.Set("CreatedByID", framework.CurrentUser.ContactID);
                r.Set("ManagerID", framework.CurrentUser.ContactID);
            }
            return new Note(r);
        }

        /// <summary>The fields of the Note table.</summary>
        public NoteFieldDescriptor[] GetFieldDescriptors()
        {
            List<NoteFieldDescriptor> all = new List<NoteFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, Table))
                all.Add(new NoteFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }

        public NoteType[] GetNoteTypes()
        {
            List<NoteType> types = new List<NoteType>();
            foreach (SystemNoteType t in Enum.GetValues(typeof(SystemNoteType))) types.Add(new NoteType(t));
            return types.ToArray();
        }

        /// <summary>A new note of the contact; its Update() writes it to the database.</summary>
        public Note CreateNote(NoteType noteType, string noteText, DateTime displayDate, bool isPrivate, Act.Framework.Contacts.Contact contact)
        {
            Record r = new Record(framework.Store, Table, null);
            r.Set("Text", noteText);
            r.Set("DisplayDate", displayDate);
            r.Set("NoteTypeID", noteType == null ? (int)SystemNoteType.Note : noteType.ID);
            r.Set("IsPrivate", isPrivate);
            r.Set("CreatedByID", framework.CurrentUser.ContactID);
            r.Set("ManagerID", framework.CurrentUser.ContactID);
            r.Set("ContactIDs", IDs(new[] { contact }));
            return new Note(r);
        }

        private static string IDs(IEnumerable records)
        {
            List<string> ids = new List<string>();
            if (records != null)
                foreach (Act.Framework.MutableEntities.MutableEntity e in records)
                    if (e != null) ids.Add(e.ID.ToString());
            return string.Join(",", ids.ToArray());
        }
    }
}
