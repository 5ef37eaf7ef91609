/*
 * Maps ACT table identifiers to table-name strings, and holds the interface type names of ACT
 * views and tabs as string constants. GetTableName switches on the numeric value of ACTTableName,
 * so every alias in the enum resolves through the case of the TBL_ member it equals. ACTTabs and
 * ACTViews are plain constants with no behavior, and several of their entries hold the same string
 * under different names.
 */
namespace Gallanex.AI.Common
{
    public static class HelpersACTData
    {
        /// <summary>
        /// Returns the string for the matching case. Companies has value 3, the same as
        /// TBL_COMPANY, so it hits that case and returns "TBL_COMPANY". NONE, the values 11 to 21,
        /// and any integer cast to the enum that lies outside it all land in default and get the
        /// same string as TBL_ACTIVITY.
        /// </summary>
        public static string GetTableName(ACTTableName actDatabaseType)
        {
            try
            {
                // Case labels are compared by value, so adding a case for an alias such as
                // Contacts would repeat TBL_CONTACT's label and fail to compile.
                switch (actDatabaseType)
                {
                    case ACTTableName.TBL_ACTIVITY:
                        return "ACTIVITY ";
                    case ACTTableName.TBL_ASSOCIATIONS:
                        return "TBL_ASSOCIATIONS";
                    case ACTTableName.TBL_ATTACHMENT:
                        return "TBL_ATTACHMENT";
                    case ACTTableName.TBL_COMPANY:
                        return "TBL_COMPANY";
                    case ACTTableName.TBL_CONTACT:
                        return "TBL_CONTACT";
                    case ACTTableName.TBL_CUSTOM:
                        return "TBL_CUSTOM";
                    case ACTTableName.TBL_GROUP:
                        return "TBL_GROUP";
                    case ACTTableName.TBL_HISTORY:
                        return "TBL_HISTORY";
                    case ACTTableName.TBL_NOTE:
                        return "TBL_NOTE";
                    case ACTTableName.TBL_OPPORTUNITY:
                        return "TBL_OPPORTUNITY";
                    case ACTTableName.TBL_PRODUCTS:
                        return "TBL_PRODUCTS";
                    default:
                        return "ACTIVITY ";
                }
            }
            catch (System.Exception e)
            {
                // Any exception is rethrown wrapped, with the method name added before the message
                // and the original kept as InnerException.
                throw new System.Exception("Error in GetTableName: " + e.Message, e);
            }
        }

        /// <summary>
        /// Names that share a value can be swapped freely in comparisons and switches: ACTContact,
        /// Contact, CONTACT and TBL_CONTACT are all 0. Enum.Parse accepts any of these names, but
        /// ToString on a shared value returns one of its names with no guarantee which, so code
        /// should not depend on the text of a value's name.
        /// </summary>
        public enum ACTTableName
        {
            /// <summary>
            /// -1 sits outside the 0 to 21 range used by the table members.
            /// </summary>
            NONE = -1,
            TBL_CONTACT = 0,
            ACTContact = TBL_CONTACT,
            TBL_ACTIVITY = 1,
            TBL_OPPORTUNITY = 2,
            TBL_COMPANY = 3,
            TBL_GROUP = 4,
            TBL_NOTE = 5,
            TBL_HISTORY = 6,
            TBL_ATTACHMENT = 7,
            TBL_PRODUCTS = 8,
            TBL_ASSOCIATIONS = 9,
            TBL_CUSTOM = 10,
            TBL_CONTACT_CONTACT = 11,
            TBL_CONTACT_GROUPS = 12,
            TBL_CONTACT_COMPANIES = 13,
            TBL_SECONDARY_CONTACT = 14,
            TBL_DOCUMENTS = 15,
            TBL_QBUNUSED = 16,
            LST_CONTACT = 17,
            LST_COMPANY = 18,
            LST_GROUP = 19,
            LST_OPPORTUNITY = 20,
            TBL_CUSTOMPARENT = 21,
            // The names HelpersMath gives the host record's table: the same tables.
            Contact = TBL_CONTACT,
            Company = TBL_COMPANY,
            Group = TBL_GROUP,
            Opportunity = TBL_OPPORTUNITY,
            CustomTable = TBL_CUSTOM,
            // The names AIAU, frmAbout and frmScriptEdit give the same tables (in their preference keys
            // Name.SEND..., Name.FIELDS.SHARED, which Data reads by the TBL_ names: one value, one key).
            CONTACT = TBL_CONTACT,
            Contacts = TBL_CONTACT,
            COMPANY = TBL_COMPANY,
            Companies = TBL_COMPANY,
            CONTACTGROUP = TBL_GROUP,
            NOTES = TBL_NOTE,
            CONTACTNOTES = TBL_NOTE,
            HISTORIES = TBL_HISTORY,
            HISTORY = TBL_HISTORY,
            ACTIVITIES = TBL_ACTIVITY,
            ACTIVITY = TBL_ACTIVITY,
            OPPORTUNITIES = TBL_OPPORTUNITY,
            OPPORTUNITY = TBL_OPPORTUNITY,
            Opportunities = TBL_OPPORTUNITY,
            Custom = TBL_CUSTOM
        }

        /// <summary>
        /// Every constant here holds the same string as an ACTViews constant; for example, Activity
        /// and TaskViewName are both "Act.UI.ITaskView", so a comparison against either one matches
        /// the same view.
        /// </summary>
        public static class ACTTabs
        {
            public const string Activity = "Act.UI.ITaskView";
            public const string Contact = "Act.UI.IContactListView";
            public const string Opportunity = "Act.UI.IOpportunityView";
            public const string OpportunityProducts = "Gallanex.UI.iCustomViewProducts";
            public const string History = "Act.UI.IHistoriesView";
            public const string Notes = "Act.UI.INotesListView";
            public const string Document = "Act.UI.IDocumentsListView";
            public const string Group = "Act.UI.IGroupListView";
            public const string Company = "Act.UI.ICompanyListView";
            public const string SecondaryContact = "Act.UI.ISecondaryListView";
            public const string Relationship = "Act.UI.IRelationListView";
        }

        /// <summary>
        /// The two Gallanex.UI strings are in a different namespace from the Act.UI ones, so a
        /// prefix check on "Act.UI." does not match OpportunityProductsViewName or CustomViewName.
        /// </summary>
        public static class ACTViews
        {
            public const string WelcomeViewName = "Act.UI.IResourceView";
            public const string ReportListViewName = "Act.UI.IReportListView";
            public const string DashboardViewName = "Act.UI.IDashboardView";
            public const string ContactDetailViewName = "Act.UI.IContactDetailView";
            public const string ContactListViewName = "Act.UI.IContactListView";
            public const string GroupDetailViewName = "Act.UI.IGroupDetailView";
            public const string GroupListViewName = "Act.UI.IGroupListView";
            public const string CompanyDetailViewName = "Act.UI.ICompanyDetailView";
            public const string CompanyListViewName = "Act.UI.ICompanyListView";
            public const string CalendarViewName = "Act.UI.ICalendarView";
            public const string CalendarViewDailyName = "Act.UI.ICalendarViewDaily";
            public const string CalendarViewWorkWeekName = "Act.UI.ICalendarViewWorkWeek";
            public const string CalendarViewWeeklyName = "Act.UI.ICalendarViewWeekly";
            public const string CalendarViewMonthlyName = "Act.UI.ICalendarViewMonthly";
            public const string TaskViewName = "Act.UI.ITaskView";
            public const string OpportunityViewName = "Act.UI.IOpportunityView";
            public const string OpportunityDetailViewName = "Act.UI.IOpportunityDetailView";
            public const string OpportunityProductsViewName = "Gallanex.UI.iCustomViewProducts";
            public const string EmailViewName = "Act.UI.IEmailView";
            public const string InternetServicesViewName = "Act.UI.IInternetServicesView";
            public const string CustomViewName = "Gallanex.UI.iCustomView";
            public const string HistoryListViewName = "Act.UI.IHistoriesView";
            public const string NotesListViewName = "Act.UI.INotesListView";
            public const string RelationListViewName = "Act.UI.IRelationListView";
            public const string DocumentsListViewName = "Act.UI.IDocumentsListView";
            public const string SecondaryContactsListViewName = "Act.UI.ISecondaryListView";
        }
    }
}
