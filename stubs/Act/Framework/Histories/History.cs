// Stands in for Act.Framework.Histories.History (outside code that can't be had): a history of the database, a row of
// the History table (HistoryManager.CreateHistory makes them).
namespace Act.Framework.Histories
{
    public class History
    {
        internal readonly Record Record;
        public History() { }
        internal History(Record record) { Record = record; }

        /// <summary>The history's ID (Guid.Empty until it is first written).</summary>
        public System.Guid ID { get { return Record == null ? System.Guid.Empty : Record.ID; } }

        /// <summary>The activity whose clearing recorded the history (Guid.Empty for none).</summary>
        public System.Guid ActivityClearedId { get { return Record.Get("ActivityID", System.Guid.Empty); } set { Record.Set("ActivityID", value); } }

        /// <summary>The user (contact ID) who recorded the history.</summary>
        public System.Guid CreateUserID { get { return Record.Get("CreateUserID", System.Guid.Empty); } set { Record.Set("CreateUserID", value); } }

        /// <summary>Writes the history to the database (a new one is added; one already written is written again).</summary>
        public void Update() { Record.Update(); }

        /// <summary>When the history was recorded (its CreateDate; its start time where it has none).</summary>
        public System.DateTime CreateDate { get { return Record.Get("CreateDate", StartTime); } }

        /// <summary>The name of who recorded it (CreateUserID: a user's contact record, or a user); empty when unknown.</summary>
        public string CreateUserName
        {
            get
            {
                System.Guid id = CreateUserID;
                if (id == System.Guid.Empty) return "";
                System.Data.DataRow c = Record.Store.Find("Contact", id);
                if (c != null) return c["FullName"] as string ?? "";
                System.Data.DataRow u = Record.Store.Find("User", id);
                return u == null ? "" : u["Name"] as string ?? "";
            }
        }

        // The fields of the history's row (HistoryManager's History table).
        public string Regarding { get { return Record.Get<string>("Regarding", ""); } set { Record.Set("Regarding", value); } }
        public string Details { get { return Record.Get<string>("Details", ""); } set { Record.Set("Details", value); } }
        public System.DateTime StartTime { get { return Record.Get<System.DateTime>("StartTime", System.DateTime.MinValue); } set { Record.Set("StartTime", value); } }
        public System.DateTime EndTime { get { return Record.Get<System.DateTime>("EndTime", System.DateTime.MinValue); } set { Record.Set("EndTime", value); } }
        public bool IsPrivate { get { return Record.Get<bool>("IsPrivate", false); } set { Record.Set("IsPrivate", value); } }
        public int HistoryTypeID { get { return Record.Get<int>("HistoryTypeID", 0); } }

        /// <summary>The minutes from start to end.</summary>
        public int Duration { get { return (int)System.Math.Round((EndTime - StartTime).TotalMinutes); } }

        /// <summary>The user who manages (recorded) the history.</summary>
        public System.Guid ManageUserID
        {
            get { object v = Record.Get("ManageUserID"); return v == null ? System.Guid.Empty : v is System.Guid ? (System.Guid)v : new System.Guid(v.ToString()); }
            set { Record.Set("ManageUserID", value); }
        }

        /// <summary>The history's type (a row of the HistoryType table; for a number not above 0 the system type it stands
        /// for, as new HistoryType(SystemHistoryType) makes it); setting it stores its number.</summary>
        public HistoryType HistoryType
        {
            get
            {
                System.Data.DataTable types = Record.Store.Table(HistoryManager.TypeTable);
                if (types != null)
                    foreach (System.Data.DataRow r in types.Rows)
                        if (r.RowState != System.Data.DataRowState.Deleted && System.Convert.ToInt32(r["ID"]) == HistoryTypeID)
                            return new HistoryType(HistoryTypeID, r["Name"] as string, r["ActivityTypeName"] as string);
                return HistoryTypeID <= 0 ? new HistoryType((SystemHistoryType)(-HistoryTypeID)) : null;
            }
            set { Record.Set("HistoryTypeID", value == null ? 0 : value.ID); }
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

        public string AttachmentDisplayName { get { return Attachment == null ? "" : Attachment.DisplayName ?? ""; } }

        /// <summary>The path of the attached file ("" without one).</summary>
        public string AttachmentFileName { get { return Attachment == null ? "" : Attachment.FileName ?? ""; } }

        /// <summary>The contacts the history is attached to.</summary>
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

        /// <summary>How many records of each kind the history is attached to, e.g. "1 contact(s), 1 group(s)".</summary>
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
