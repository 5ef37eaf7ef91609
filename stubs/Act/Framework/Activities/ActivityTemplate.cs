// Stand-in for Act.Framework.Activities.ActivityTemplate: an activity being scheduled; Update() adds it
// to the database.
using System;
using System.Collections.Generic;

namespace Act.Framework.Activities
{
    public class ActivityTemplate
    {
        internal readonly Record Record;
        internal readonly ActFramework Framework;

        internal ActivityTemplate(ActFramework framework, Record record) { Framework = framework; Record = record; }

        internal ActivityType ActivityType { get { return new ActivityType(Record.Get<string>("TypeName", "")); } }

        public bool IsTimeless { get { return Record.Get("IsTimeless", false); } set { Record.Set("IsTimeless", value); } }
        public DateTime StartTime { get { return Record.Get("StartTime", DateTime.MinValue); } set { Record.Set("StartTime", value); } }
        public DateTime EndTime { get { return Record.Get("EndTime", DateTime.MinValue); } set { Record.Set("EndTime", value); } }
        public string Details { get { return Record.Get("Details", ""); } set { Record.Set("Details", value); } }
        public string Regarding { get { return Record.Get("Regarding", ""); } set { Record.Set("Regarding", value); } }
        public string Location { get { return Record.Get("Location", ""); } set { Record.Set("Location", value); } }
        public bool UseAllDayBanner { get { return Record.Get("UseAllDayBanner", false); } set { Record.Set("UseAllDayBanner", value); } }
        public bool IsAlarmed { get { return Record.Get("IsAlarmed", false); } set { Record.Set("IsAlarmed", value); } }

        public ActivityPriority Priority
        {
            get { return new ActivityPriority(Record.Get("Priority", "")); }
            set { Record.Set("Priority", value == null ? "" : value.Name); }
        }

        /// <summary>The contacts the activity is scheduled with (Add/RemoveAt edit them; Update() writes them).</summary>
        public ActivityContactCollection ActivityContacts
        {
            get { return contacts ?? (contacts = new ActivityContactCollection(Framework, Record.Get("ContactIDs", ""), this)); }
            set
            {
                contacts = null;
                List<string> ids = new List<string>();
                foreach (Act.Framework.Contacts.Contact c in value.Contacts) ids.Add(c.Record.ID.ToString());
                Record.Set("ContactIDs", string.Join(",", ids.ToArray()));
            }
        }

        /// <summary>The user whose calendar holds the activity.</summary>
        public Act.Framework.CalendarDelegates.CalendarDelegateGrantor Organizer
        {
            get { return Framework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Record.Get("OrganizerID", Guid.Empty)); }
            set { Record.Set("OrganizerID", value == null ? Guid.Empty : value.AccessorId); }
        }

        // ---- what the activity's row holds (the Activity table of the data file) ----

        /// <summary>The activity's key in the data file (Guid.Empty until it is first written).</summary>
        public Guid ActivityId { get { return Record.ID; } }
        /// <summary>The key of the user's instance of the activity: one instance per activity here.</summary>
        public Guid AccessorActivityId { get { return Record.ID; } }

        /// <summary>The id and name of the user whose calendar holds the activity.</summary>
        public Guid AccessorId { get { return Record.Get("OrganizerID", Guid.Empty); } }
        public string AccessorName { get { var o = Organizer; return o == null ? "" : o.Name; } }
        public Guid OrganizeUserId { get { return AccessorId; } }

        /// <summary>The user who made the activity (its organizer in the data file).</summary>
        public Guid CreateUserId { get { return Record.Get("CreateUserId", AccessorId); } }

        /// <summary>The time zone the activity's times were set in (this machine's, as the data file keeps local times).</summary>
        public TimeZoneInfo ActivityTimeZone { get { return TimeZoneInfo.Local; } }
        /// <summary>The name of the user the activity is scheduled for (its organizer).</summary>
        public string ScheduledFor { get { return AccessorName; } }
        /// <summary>The name of the user who scheduled the activity (CreatorID), else its organizer.</summary>
        public string ScheduledBy
        {
            get
            {
                Guid id = Record.Get("CreatorID", Guid.Empty);
                Act.Framework.CalendarDelegates.CalendarDelegateGrantor u = id == Guid.Empty ? null : Framework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(id);
                return u != null ? u.Name : AccessorName;
            }
        }

        public bool IsCleared { get { return Record.Get("IsCleared", false); } set { Record.Set("IsCleared", value); } }
        public bool IsPrivate { get { return Record.Get("IsPrivate", false); } set { Record.Set("IsPrivate", value); } }
        public bool IsAlarmCleared { get { return Record.Get("IsAlarmCleared", false); } set { Record.Set("IsAlarmCleared", value); } }
        public bool IsInvitationAcknowledged { get { return Record.Get("IsInvitationAcknowledged", false); } set { Record.Set("IsInvitationAcknowledged", value); } }
        /// <summary>Minutes before the start that the alarm rings.</summary>
        public int LeadMinutes { get { return Record.Get("LeadMinutes", 0); } set { Record.Set("LeadMinutes", value); } }
        /// <summary>When the alarm rings: the start less the lead minutes.</summary>
        public DateTime AlarmDue { get { return OccurTime.AddMinutes(-LeadMinutes); } }
        public string ExternalId { get { return Record.Get("ExternalId", ""); } set { Record.Set("ExternalId", value); } }
        public ActivityRecordSource SourceId { get { return (ActivityRecordSource)Record.Get("SourceId", 0); } set { Record.Set("SourceId", (int)value); } }
        public Guid MasterActivityId { get { return Record.Get("MasterActivityId", Guid.Empty); } set { Record.Set("MasterActivityId", value); } }
        public Guid ActivitySeriesAppliedId { get { return Record.Get("ActivitySeriesAppliedId", Guid.Empty); } set { Record.Set("ActivitySeriesAppliedId", value); } }
        public Guid RecurSourceActivityId { get { return Record.Get("RecurSourceActivityId", Guid.Empty); } set { Record.Set("RecurSourceActivityId", value); } }
        public bool IsEvent { get { return Record.Get("IsEvent", false); } set { Record.Set("IsEvent", value); } }
        /// <summary>An event's name: its Regarding text (empty for other activities).</summary>
        public string EventName { get { return IsEvent ? Regarding : ""; } }
        public ActivityInvitationStatus InvitationStatus
        {
            get { ActivityInvitationStatus s; return Enum.TryParse(Record.Get("InvitationStatus", ""), out s) ? s : ActivityInvitationStatus.None; }
            set { Record.Set("InvitationStatus", value.ToString()); }
        }
        public DateTime CreateDate { get { return Record.Get("CreateDate", DateTime.MinValue); } }
        /// <summary>Sets the create date (Update() keeps it rather than the time of writing).</summary>
        public void SetCreateDate(DateTime value) { Record.Set("CreateDate", value); }
        public DateTime EditDate { get { return Record.Get("EditDate", DateTime.MinValue); } }

        /// <summary>The banner colour in the calendar (stored as ARGB).</summary>
        public System.Drawing.Color BannerColor
        {
            get { return System.Drawing.Color.FromArgb(Record.Get("BannerColor", System.Drawing.Color.Empty.ToArgb())); }
            set { Record.Set("BannerColor", value.ToArgb()); }
        }

        /// <summary>The activity's type (its TypeName column).</summary>
        public ActivityType Type
        {
            get { return Framework.Activities.GetActivityType(TypeName) ?? new ActivityType(TypeName); }
            set { Record.Set("TypeName", value == null ? "" : value.Name); }
        }
        public string TypeName { get { return Record.Get<string>("TypeName", ""); } }
        public int TypeId { get { return Type.ActivityTypeId; } }
        /// <summary>The type's image (a blank placeholder: the stand-in ships no type images).</summary>
        public System.Drawing.Image TypeImage { get { return new System.Drawing.Bitmap(16, 16); } }

        public string PriorityName { get { return Priority.Name; } }
        public int PriorityId { get { ActivityPriority p = KnownPriority; return p == null ? -1 : p.Id; } }
        public int PrioritySortId { get { ActivityPriority p = KnownPriority; return p == null ? -1 : p.SortId; } }
        private ActivityPriority KnownPriority
        {
            get
            {
                foreach (ActivityPriority p in Framework.Activities.GetActivityPriorities(true))
                    if (string.Equals(p.Name, PriorityName, StringComparison.OrdinalIgnoreCase)) return p;
                return null;
            }
        }

        // ---- times ----

        /// <summary>When this occurrence starts; setting it moves the activity and keeps its length.</summary>
        public DateTime OccurTime
        {
            get { return StartTime; }
            set { long d = DurationValue; StartTime = value; EndTime = value.AddTicks(d); }
        }

        /// <summary>When this occurrence ends.</summary>
        public DateTime OccurEndTime { get { return OccurTime.AddTicks(DurationValue); } set { EndTime = value; } }

        /// <summary>The start as first scheduled (before any reschedule of this occurrence).</summary>
        public DateTime OriginalTime { get { return Record.Get("OriginalTime", StartTime); } }

        /// <summary>Whether the occurrence's date moved since the activity was read.</summary>
        public bool UniversalOccurenceDateChanged { get { return Record.Row != null && Record.Pending.ContainsKey("StartTime") && Record.Get<DateTime>("StartTime", DateTime.MinValue).Date != ((DateTime)(Record.Row["StartTime"] is DateTime ? Record.Row["StartTime"] : DateTime.MinValue)).Date; } }

        /// <summary>The activity's length in ticks (end time less start time, never below zero).</summary>
        public long DurationValue { get { long t = (EndTime - StartTime).Ticks; return t < 0 ? 0 : t; } }

        /// <summary>The length as the schedule dialog shows it ("45 minutes", "1 hour 30 minutes", "2 days").</summary>
        public string Duration
        {
            get
            {
                TimeSpan d = TimeSpan.FromTicks(DurationValue);
                if (d.TotalDays >= 1 && d.Hours == 0 && d.Minutes == 0) return (int)d.TotalDays + ((int)d.TotalDays == 1 ? " day" : " days");
                int h = (int)d.TotalHours;
                string text = h == 0 ? "" : h + (h == 1 ? " hour" : " hours");
                if (d.Minutes > 0 || h == 0) text += (text.Length > 0 ? " " : "") + d.Minutes + (d.Minutes == 1 ? " minute" : " minutes");
                return text;
            }
        }

        /// <summary>The days the activity spans, a part day counted as a whole one.</summary>
        public int DurationDaysUp { get { return (int)Math.Ceiling(TimeSpan.FromTicks(DurationValue).TotalDays); } }

        public string ListDisplayOccurTime { get { return OccurTime.ToShortTimeString(); } }
        public string ListDisplayOccurEndTime { get { return OccurEndTime.ToShortTimeString(); } }

        // ---- the logged-on user ----

        private Guid LoggedUserId { get { return Framework.CurrentUser == null ? Guid.Empty : Framework.CurrentUser.ID; } }
        public bool IsLoggedUserOrganizer { get { return LoggedUserId != Guid.Empty && LoggedUserId == AccessorId; } }
        /// <summary>The instance read is the logged-on user's (the organizer's: one instance per activity here).</summary>
        public bool IsLoggedUsersInstance { get { return IsLoggedUserOrganizer; } }
        public bool IsOrganizersInstance { get { return true; } }
        /// <summary>The logged-on user organizes it and no contact but the user's own is scheduled with it.</summary>
        public bool IsLoggedUserOnlyParticipant
        {
            get
            {
                if (!IsLoggedUserOrganizer) return false;
                Guid mine = Framework.CurrentUser.ContactID;
                foreach (ActivityContact c in ActivityContacts) if (c.Key != mine) return false;
                return true;
            }
        }
        /// <summary>Full for the organizer's own activities, Read for the others' public ones, None for others' private ones.</summary>
        public CalendarAccessLevel CalendarAccessLevel
        {
            get { return IsLoggedUserOrganizer ? CalendarAccessLevel.Full : (IsPrivate ? CalendarAccessLevel.None : CalendarAccessLevel.Read); }
        }

        // ---- recurrence (RecurPeriod ... RecurEndless columns) ----

        private ActivityRecurSpec recurSpec, preEditRecurSpec;

        public RecurringChangeOption RecurChangeOption { get; set; }

        /// <summary>How the activity recurs; Update() writes changes made to it.</summary>
        public ActivityRecurSpec RecurSpec
        {
            get
            {
                if (recurSpec == null)
                {
                    recurSpec = new ActivityRecurSpec
                    {
                        Period = ParseEnum(Record.Get("RecurPeriod", ""), ActivityRecurPeriod.None),
                        DayType = ParseEnum(Record.Get("RecurDayType", ""), ActivityRecurDayType.None),
                        Frequency = Record.Get("RecurFreq", 0),
                        Month = Record.Get("RecurMonth", 0),
                        Modifier = ParseEnum(Record.Get("RecurModifier", ""), ActivityRecurModifier.None),
                        EndDate = Record.Get("RecurEndDate", DateTime.MinValue),
                        IsEndless = Record.Get("RecurEndless", true)
                    };
                    recurSpec.Day = new ActivityRecurDay(ParseEnum(Record.Get("RecurDayKind", ""), recurSpec.DayType), Record.Get("RecurDay", 0));
                    preEditRecurSpec = recurSpec.Copy();
                }
                return recurSpec;
            }
        }

        /// <summary>The recurrence as it was read (before edits of RecurSpec).</summary>
        public ActivityRecurSpec PreEditRecurSpec { get { ActivityRecurSpec s = RecurSpec; return preEditRecurSpec; } }

        private static T ParseEnum<T>(string text, T empty) where T : struct { T v; return Enum.TryParse(text, true, out v) ? v : empty; }

        public ActivityRecurPeriod RecurPeriod { get { return RecurSpec.Period; } }
        public ActivityRecurDayType RecurDayType { get { return RecurSpec.DayType; } }
        public ActivityRecurModifier RecurModifier { get { return RecurSpec.Modifier; } }
        public int RecurDay { get { return RecurSpec.Day == null ? 0 : RecurSpec.Day.DayAsInt; } }
        public int RecurFreq { get { return RecurSpec.Frequency; } }
        public int RecurMonth { get { return RecurSpec.Month; } }
        public DateTime RecurEndDate { get { return RecurSpec.EndDate; } }
        public bool IsRecurEndless { get { return RecurSpec.IsEndless; } }
        public bool IsRecurringEvent { get { return RecurSpec.Period != ActivityRecurPeriod.None; } }
        /// <summary>Whether this is the series' first occurrence (occurrences are not split off here, so a series is read as its first).</summary>
        public bool IsFirstOccurrence { get { return RecurSourceActivityId == Guid.Empty; } }

        // ---- contacts, companies, groups, opportunities, resources, attachment ----

        private ActivityContactCollection contacts;

        /// <summary>The contacts as the data file holds them (not the edits not yet written).</summary>
        public ActivityContactCollection GetActivityContactsFromDB() { return new ActivityContactCollection(Framework, SavedText("ContactIDs"), null); }

        /// <summary>A text column as the data file holds it ("" for a new activity or a column not there yet).</summary>
        private string SavedText(string field)
        {
            return Record.Row == null || !Record.Row.Table.Columns.Contains(field) ? "" : Record.Row[field] as string ?? "";
        }

        public int ContactCount { get { return ActivityContacts.Count; } }

        /// <summary>The contacts' names, one line: the first contact's company, e-mail, phone (the contact's row).</summary>
        public string ScheduledWith
        {
            get
            {
                System.Collections.Generic.List<string> names = new System.Collections.Generic.List<string>();
                foreach (ActivityContact c in ActivityContacts) names.Add(c.DisplayName);
                return string.Join(", ", names.ToArray());
            }
        }
        public string ScheduledWithCompany { get { return FirstContactField("COMPANYNAME"); } }
        public string ScheduledWithEmail { get { return FirstContactField("BUSINESS_EMAIL"); } }
        public string ScheduledWithPhone { get { return FirstContactField("BUSINESS_PHONE"); } }
        public string ScheduledWithPhoneExt { get { return FirstContactField("PhoneExt"); } }
        private string FirstContactField(string field)
        {
            foreach (Act.Framework.Contacts.Contact c in ActivityContacts.Contacts) return c.Record.Get<string>(field, "");
            return "";
        }

        /// <summary>The companies, groups and opportunities the activity is linked to: ID lists of the activity's row.</summary>
        public Act.Framework.Companies.CompanyList GetCompanies() { return Framework.Companies.GetCompaniesByID(null, LinkedIDs("CompanyIDs")); }
        public Act.Framework.Groups.GroupList GetGroups() { return Framework.Groups.GetGroupsByID(null, LinkedIDs("GroupIDs")); }
        public Act.Framework.Opportunities.OpportunityList GetOpportunities() { return Framework.Opportunities.GetOpportunitiesByID(null, LinkedIDs("OpportunityIDs")); }
        public void SetCompanies(Act.Framework.Companies.CompanyList list) { Record.SetLinks("CompanyIDs", list); }
        public void SetGroups(Act.Framework.Groups.GroupList list) { Record.SetLinks("GroupIDs", list); }
        public void SetOpportunities(Act.Framework.Opportunities.OpportunityList list) { Record.SetLinks("OpportunityIDs", list); }
        /// <summary>The linked companies / groups as a text (their names).</summary>
        public string CurrentStateCompanies { get { return Names(GetCompanies()); } }
        public string CurrentStateGroups { get { return Names(GetGroups()); } }
        /// <summary>The names of the linked companies, groups and opportunities.</summary>
        public string AssociatedWith
        {
            get
            {
                string all = CurrentStateCompanies;
                foreach (string more in new[] { CurrentStateGroups, Names(GetOpportunities()) })
                    if (more.Length > 0) all += (all.Length > 0 ? ", " : "") + more;
                return all;
            }
        }

        private static string Names(System.Collections.IEnumerable list)
        {
            System.Collections.Generic.List<string> names = new System.Collections.Generic.List<string>();
            foreach (object o in list) names.Add(o.ToString());
            return string.Join(", ", names.ToArray());
        }

        private Guid[] LinkedIDs(string field)
        {
            System.Collections.Generic.List<Guid> ids = new System.Collections.Generic.List<Guid>();
            foreach (string id in Record.Get(field, "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries)) ids.Add(new Guid(id));
            return ids.ToArray();
        }

        private Act.Framework.ActivityResources.ActivityResourceCollection resources;

        /// <summary>The resources the activity books (ResourceIDs column); Update() writes changes.</summary>
        public Act.Framework.ActivityResources.ActivityResourceCollection Resources
        {
            get { return resources ?? (resources = new Act.Framework.ActivityResources.ActivityResourceCollection(Framework, Record.Get("ResourceIDs", ""))); }
            set
            {
                resources = new Act.Framework.ActivityResources.ActivityResourceCollection();
                if (value != null) foreach (Act.Framework.ActivityResources.ActivityResource r in value) resources.Add(r);
            }
        }

        /// <summary>The resources as the data file holds them.</summary>
        public Act.Framework.ActivityResources.ActivityResourceCollection GetActivityResourcesFromDB()
        {
            return new Act.Framework.ActivityResources.ActivityResourceCollection(Framework, SavedText("ResourceIDs"));
        }

        /// <summary>The file attached to the activity (AttachmentFile/AttachmentName columns), or Nothing.</summary>
        public Act.Framework.SupplementalFiles.Attachment Attachment
        {
            get
            {
                string file = Record.Get("AttachmentFile", "");
                return file.Length == 0 ? null : new Act.Framework.SupplementalFiles.Attachment { FileName = file, DisplayName = Record.Get("AttachmentName", "") };
            }
            set
            {
                Record.Set("AttachmentFile", value == null ? "" : value.FileName ?? "");
                Record.Set("AttachmentName", value == null ? "" : value.DisplayName ?? "");
            }
        }

        /// <summary>An attachment replaced or removed: Update() takes it off the activity if it is still attached.</summary>
        public Act.Framework.SupplementalFiles.Attachment AttachmentToRemove { get; set; }

        public bool HasAttachment { get { return Attachment != null; } }

        /// <summary>Whether the activity has changes Update() has not written yet (fields, recurrence, contacts, resources).</summary>
        public bool IsDirty
        {
            get
            {
                if (Record.Pending.Count > 0 || AttachmentToRemove != null) return true;
                if (recurSpec != null && !recurSpec.Equals(preEditRecurSpec)) return true;
                if (contacts != null && contacts.IdList() != SavedText("ContactIDs")) return true;
                return resources != null && resources.IdList() != SavedText("ResourceIDs");
            }
        }

        /// <summary>Writes the activity to the database: the recurrence, contacts and resources edited, the
        /// edit date (and, for a new activity, the create date and its creator).</summary>
        public void Update()
        {
            if (AttachmentToRemove != null)
            {
                Act.Framework.SupplementalFiles.Attachment now = Attachment;
                if (now != null && now.FileName == AttachmentToRemove.FileName) Attachment = null;
                AttachmentToRemove = null;
            }
            if (recurSpec != null)
            {
                Record.Set("RecurPeriod", recurSpec.Period.ToString());
                Record.Set("RecurDayType", recurSpec.DayType.ToString());
                Record.Set("RecurDayKind", (recurSpec.Day != null ? recurSpec.Day.DayType : recurSpec.DayType).ToString());
                Record.Set("RecurDay", recurSpec.Day == null ? 0 : recurSpec.Day.DayAsInt);
                Record.Set("RecurFreq", recurSpec.Frequency);
                Record.Set("RecurMonth", recurSpec.Month);
                Record.Set("RecurModifier", recurSpec.Modifier.ToString());
                Record.Set("RecurEndDate", recurSpec.EndDate);
                Record.Set("RecurEndless", recurSpec.IsEndless);
                preEditRecurSpec = recurSpec.Copy();
            }
            if (contacts != null) Record.Set("ContactIDs", contacts.IdList());
            if (resources != null) Record.Set("ResourceIDs", resources.IdList());
            DateTime now2 = DateTime.Now;
            if (Record.Row == null)
            {
                if (Record.Get("CreateDate") == null) Record.Set("CreateDate", now2);
                if (Framework.CurrentUser != null) Record.Set("CreatorID", Framework.CurrentUser.ID);
                if (Record.Get("OriginalTime") == null) Record.Set("OriginalTime", StartTime);
            }
            Record.Set("EditDate", now2);
            Record.Update();
        }
    }
}
