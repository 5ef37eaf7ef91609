/*
 * Exports Act framework data as CSV in one of two ways: a raw SQL query written to a temporary
 * file, or an in-memory text bundle about one contact. For the bundle, GetContactCSVs calls
 * GetContactDataSet. That method reads per-table PreferencesAI values to decide which sections to
 * include, how many days back to look and which columns to keep. It then hands framework lists to
 * the per-entity Get...TableFromDescriptors builders, and each builder turns a list into a
 * DataTable through field descriptors. ConvertDataSetToCsvBlocks renders each table as a labelled
 * CSV block, using EscapeCsv for every cell. The class keeps no state between calls.
 */
using System;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Act.Shared.Collections;
using Gallanex.AI.DuplicateChecking;
using Act.Framework.MutableEntities;
using Act.Framework.Groups;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Gallanex.AI.data;
using Gallanex.AI.DuplicateChecking;
using Gallanex.AI;
using Gallanex.AI.Common;
using Gallanex.AI.data;




namespace Gallanex.AI.ActData
{
    public static class Data
    {

        /// <summary>
        /// Runs the query through ActConnectionManager, writes the result to a new CSV in the
        /// user's temp folder and returns the full path; nothing here deletes the file afterwards.
        /// An empty connection string or SQL throws ArgumentException before any database work. A
        /// blank table name quietly falls back to CONTACT, which is used both as the result table
        /// name and in the file name.
        /// </summary>
        public static string ExecuteSqlToTempCsv(string dbConnectionString, string sql, string tableName = "CONTACT")
        {
            if (string.IsNullOrWhiteSpace(dbConnectionString))
                throw new ArgumentException("Database connection string is required.", nameof(dbConnectionString));

            if (string.IsNullOrWhiteSpace(sql))
                throw new ArgumentException("SQL is required.", nameof(sql));

            if (string.IsNullOrWhiteSpace(tableName))
                tableName = "CONTACT";

            DataTable dataTable = ActConnectionManager.ExecuteQuery(
                dbConnectionString, 
                sql, 
                tableName, 
                300 
   );

            // A null result throws here instead of going on to the file write, so a returned path
            // always follows a completed SaveAsCsv call.
            if (dataTable == null)
                throw new Exception("The SQL query returned no DataTable.");

            // The name follows the pattern ImpactAI_<safe table name>_<local yyyyMMdd_HHmmss>.csv,
            // so a table name of Contact/Old gives ImpactAI_Contact_Old_ followed by the
            // timestamp. Two calls for the same table within the same second resolve to the same
            // path.
            string outPath = System.IO.Path.Combine(
                 System.IO.Path.GetTempPath(),
                 "ImpactAI_" + MakeSafeFileName(tableName) + "_" + DateTime.Now.ToString("yyyyMMdd_HHmmss") + ".csv"
             );

            dataTable.SaveAsCsv(
                outPath,
                true,
                ',',
                '"',
                true,
                (Encoding)null,
                (System.Globalization.CultureInfo)null,
                (string)null
            );

            return outPath;
        }

        /// <summary>
        /// Makes the table name usable inside a file name by replacing each character the OS
        /// forbids in file names with an underscore, then trimming surrounding whitespace. For
        /// example, A:B* becomes A_B_ on Windows. Blank input returns CONTACT, which matches the
        /// default table name.
        /// </summary>
        private static string MakeSafeFileName(string value)
        {
            if (string.IsNullOrWhiteSpace(value))
                return "CONTACT";

            foreach (char c in System.IO.Path.GetInvalidFileNameChars())
            {
                value = value.Replace(c, '_');
            }

            value = value.Trim();

            if (value.Length == 0)
                return "CONTACT";

            return value;
        }


        /// <summary>
        /// Builds the contact's DataSet and flattens it into one string, with the CSV blocks joined
        /// by blank lines so each table label starts a visually separate section. Any exception
        /// from building the DataSet propagates to the caller.
        /// </summary>
        public static string GetContactCSVs(Act.Framework.ActFramework HostFramework, Act.Framework.Contacts.Contact contact,PreferencesAI preferencesAI)
        {
            DataSet ds = GetContactDataSet(HostFramework, contact, preferencesAI);
            List<string> csvList = ConvertDataSetToCsvBlocks(ds);
            return string.Join("\n\n", csvList);
        }
        /// <summary>
        /// Assembles one DataTable per enabled section for the given contact, in this order: the
        /// Contact field table from the metadata provider, the GetMyRecord contact, this contact,
        /// opportunities, notes, histories, activities, then the linked company. A failure in any
        /// section propagates out of the call, so callers never receive a partly filled DataSet.
        /// </summary>
        public static DataSet GetContactDataSet(
            Act.Framework.ActFramework hostFramework,
            Act.Framework.Contacts.Contact contact,PreferencesAI preferencesAI)
        {
            DataSet dataSet = new DataSet();

            try
            {

                //flags
                bool blnSendMyInformation = true;
                // A section is enabled only when its preference equals exactly the string TRUE.
                // The comparison is ordinal and case-sensitive, so values such as true or Yes
                // leave the section off.
                bool blnSendThisContact = (preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_CONTACT.ToString() + ".SEND.CONTACT") == "TRUE" ? true : false);
                bool blnSendRelatedCompany = (preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_COMPANY.ToString() + ".SEND.ATTACHED.COMPANY") == "TRUE" ? true : false);
                bool blnSendNotes = (preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_NOTE.ToString() + ".SEND.ATTACHED.NOTES") == "TRUE" ? true : false);
                bool blnSendHistories = (preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_HISTORY.ToString() + ".SEND.ATTACHED.HISTORIES") == "TRUE" ? true : false);
                bool blnSendActivities = (preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_ACTIVITY.ToString() + ".SEND.ATTACHED.ACTIVITIES") == "TRUE" ? true : false);
                bool blnSendOpportunities = (preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_OPPORTUNITY.ToString() + ".SEND.ATTACHED.OPPORTUNITIES") == "TRUE" ? true : false);
                

                // The key is built from the enum member name, for example TBL_NOTE followed by
                // .SEND.ATTACHED.NOTES.DAYSINPAST. A stored value of 30 gives a 30-day window, and
                // because the number later goes through Math.Abs, -30 behaves the same way.
                string daysInPastAttachedNoteString = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_NOTE.ToString() + ".SEND.ATTACHED.NOTES.DAYSINPAST");
                int daysInPastAttachedNotes = 7; // default
                // TryParse writes 0 into the out variable when parsing fails, so an empty or
                // non-numeric preference restores the default of 7 afterwards.
                if (!int.TryParse(daysInPastAttachedNoteString, out daysInPastAttachedNotes)) daysInPastAttachedNotes = 7;

                string daysInPastAttachedHistoryString = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_HISTORY.ToString() + ".SEND.ATTACHED.HISTORIES.DAYSINPAST");
                int daysInPastAttachedHistories = 7; // default
                if (!int.TryParse(daysInPastAttachedHistoryString, out daysInPastAttachedHistories)) daysInPastAttachedHistories = 7;

                // Reads the same note key a second time; this copy supplies the start date of the
                // activity window further down.
                string daysInPastAttachedNotesString = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_NOTE.ToString() + ".SEND.ATTACHED.NOTES.DAYSINPAST");
                int daysInPastAttachedNotes2 = 7; // default
                if (!int.TryParse(daysInPastAttachedNotesString, out daysInPastAttachedNotes2)) daysInPastAttachedNotes2 = 7;

                string daysInPastAttachedOpportunityString = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_OPPORTUNITY.ToString() + ".SEND.ATTACHED.OPPORTUNITIES.DAYSINPAST");
                int daysInPastAttachedOpportunities = 7; // default
                if (!int.TryParse(daysInPastAttachedOpportunityString, out daysInPastAttachedOpportunities)) daysInPastAttachedOpportunities = 7;


                bool blnSendAttachedGroups = false;
                bool blnSendAttachedReminders = false;



                // Each FIELDS.SHARED preference is a comma-separated list of descriptor column
                // names. A blank list is handled differently by the builders: the contact,
                // company, group and opportunity builders return a table with no columns, while
                // the note, history and activity builders include every field.
                string fieldsToSendContact = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_CONTACT.ToString() + ".FIELDS.SHARED");
                string fieldsToSendCompany = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_COMPANY.ToString() + ".FIELDS.SHARED");
                string fieldsToSendGroups = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_GROUP.ToString() + ".FIELDS.SHARED");
                string fieldsToSendNotes = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_NOTE.ToString() + ".FIELDS.SHARED");
                string fieldsToSendHistories = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_HISTORY.ToString() + ".FIELDS.SHARED");
                string fieldsToSendActivities = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_ACTIVITY.ToString() + ".FIELDS.SHARED");
                string fieldsToSendOpportunities = preferencesAI.GetValue(HelpersACTData.ACTTableName.TBL_OPPORTUNITY.ToString() + ".FIELDS.SHARED");


                try
                {
                    // Warm is called on the provider before GetFieldTable is asked for the Contact
                    // field table. That table is added first and does not depend on any
                    // preference.
                    var aiMetadataProvider = new ImpactMetadataProvider(hostFramework);
                    aiMetadataProvider.Warm();

                    dataSet.Tables.Add(aiMetadataProvider
                        .GetFieldTable("Contact")
                    );

                }
                catch (Exception error)
                {
                    throw error;
                }

                if (blnSendMyInformation)
                {
                    try
                    {
                        // The GetMyRecord contact is wrapped in a one-item ContactList so the
                        // shared contact builder can be reused. It uses the same field list as the
                        // selected contact.
                        dataSet.Tables.Add(
                                GetContactsTableFromDescriptors(
                                hostFramework,
                                hostFramework.Contacts.GetContactAsContactList(hostFramework.Contacts.GetMyRecord()),
                                fieldsToSendContact,
                                HelpersACTData.ACTTableName.TBL_CONTACT.ToString() + "_MYINFORMATION"
                                )
                            );

                    }
                    catch (Exception error)
                    {
                        throw error;
                    }
                }
                if (blnSendThisContact)
                {
                    try
                    {
                        // Uses the same builder and field list as the GetMyRecord table. Only the
                        // table name suffix tells the two apart in the CSV output.
                        dataSet.Tables.Add(
                                GetContactsTableFromDescriptors(
                                hostFramework,
                                hostFramework.Contacts.GetContactAsContactList(contact),
                                fieldsToSendContact,
                                HelpersACTData.ACTTableName.TBL_CONTACT.ToString() + "_CONTACTINFORMATION"
                                )
                            );

                    }
                    catch (Exception error)
                    {
                        throw error;
                    }
                }
                if (blnSendOpportunities)
                {
                    try
                    {

                        // Keeps only opportunities whose CREATEDATE is on or after local midnight
                        // today minus the configured days. With the default of 7, the cutoff is
                        // 00:00 seven days ago. No sort order is requested.
                        Act.Framework.Opportunities.OpportunityFieldDescriptor sortFieldDescriptorOpportunity =
                        (Act.Framework.Opportunities.OpportunityFieldDescriptor)hostFramework.Opportunities.GetFieldDescriptor("TBL_OPPORTUNITY.CREATEDATE", true);
                        Act.Framework.IFilterCriteria[] opportunityFilterCriteria =
                            new Act.Framework.IFilterCriteria[]
                            {
                                new Act.Framework.ComparisonFilterCriteria(sortFieldDescriptorOpportunity,Act.Framework.ComparisonFilterCriteria.Operation.GreaterThanOrEqualTo,DateTime.Today.AddDays(-Math.Abs(daysInPastAttachedOpportunities)))
                            };
                        dataSet.Tables.Add(
                            GetOpportunitiesTableFromDescriptors(
                            hostFramework,
                            hostFramework.Opportunities.GetOpportunitiesByContact(contact.ID, (SortCriteria[])null, opportunityFilterCriteria),
                            fieldsToSendOpportunities,
                            HelpersACTData.ACTTableName.TBL_OPPORTUNITY.ToString() + "_ATTACHEDOPPORTUNTIES"
                            )
                        );

                    }
                    catch (Exception error)
                    {
                        throw error;
                    }
                }

                //  Pull attached Notes from the contact record

                if (blnSendNotes)
                {
                    try
                    {
                        // Notes are filtered on DISPLAYDATE with the same midnight-based cutoff,
                        // using daysInPastAttachedNotes.
                        Act.Framework.Notes.NoteFieldDescriptor noteDisplayDateFieldDescriptor = 
                            (Act.Framework.Notes.NoteFieldDescriptor)hostFramework.Notes.GetFieldDescriptor("DISPLAYDATE");

                        Act.Framework.IFilterCriteria[] noteFilterCriteria = new Act.Framework.IFilterCriteria[]
                            {
                            new Act.Framework.ComparisonFilterCriteria(noteDisplayDateFieldDescriptor, 
                                Act.Framework.ComparisonFilterCriteria.Operation.GreaterThanOrEqualTo, 
                                DateTime.Today.AddDays(-Math.Abs(daysInPastAttachedNotes))) }; // DEFAULT: 7 DAYS


                        dataSet.Tables.Add(
                            GetNotesTableFromDescriptors(
                            hostFramework,
                            hostFramework.Notes.GetNotes((Act.Framework.Notes.NoteSortCriteria[])null, contact,noteFilterCriteria),
                            fieldsToSendNotes,
                            HelpersACTData.ACTTableName.TBL_NOTE.ToString() + "_ATTACHEDNOTES"
                            )
                        );

                    }
                    catch (Exception error)
                    {
                        throw error;
                    }
                }

                if (blnSendHistories)
                {
                    try
                    {

                        // Histories use STARTTIME as the filtered date. The cutoff is built the
                        // same way, from daysInPastAttachedHistories.
                        Act.Framework.Histories.HistoryFieldDescriptor historyStartTimeFieldDescriptor =
                            (Act.Framework.Histories.HistoryFieldDescriptor)hostFramework.Histories.GetFieldDescriptor("STARTTIME");

                        Act.Framework.IFilterCriteria[] historyFilterCriteria = new Act.Framework.IFilterCriteria[]
                            {
                            new Act.Framework.ComparisonFilterCriteria(historyStartTimeFieldDescriptor,
                                Act.Framework.ComparisonFilterCriteria.Operation.GreaterThanOrEqualTo,
                                DateTime.Today.AddDays(-Math.Abs(daysInPastAttachedHistories))) }; // DEFAULT: 7 DAYS

                        dataSet.Tables.Add(
                            GetHistoriesTableFromDescriptors(
                            hostFramework,
                            hostFramework.Histories.GetHistories((Act.Framework.Histories.HistorySortCriteria[])null, contact, historyFilterCriteria),
                            fieldsToSendHistories,
                            HelpersACTData.ACTTableName.TBL_HISTORY.ToString() + "_ATTACHEDHISTORIES"
                            )
                        );

                    }
                    catch (Exception error)
                    {
                        throw error;
                    }
                }
                if (blnSendActivities)
                {
                    try
                    {

                        Act.Framework.Activities.ActivityFieldDescriptor activityOccurDateFieldDescriptor =
                            (Act.Framework.Activities.ActivityFieldDescriptor)hostFramework.Activities.GetFieldDescriptor("OccurDate");

                        // Activities come back sorted by OccurDate ascending, so the oldest
                        // activity in the window is listed first in the CSV.
                        Act.Framework.Activities.ActivitySortCriteria activitySortCriteria =
                             new Act.Framework.Activities.ActivitySortCriteria(
                                    activityOccurDateFieldDescriptor,
                                    System.ComponentModel.ListSortDirection.Ascending
                                );

                        // This section uses a date range instead of filter criteria. The range
                        // runs from midnight today minus the second note days value to midnight
                        // 365 days ahead, so upcoming activities are included along with recent
                        // ones. With the default of 7, the window spans 372 days.
                        Act.Framework.Activities.ActivityList activitiesForContacttList =
                            hostFramework.Activities.GetActivitiesForContact(
                                activitySortCriteria, // sorting object defined above
                                (Act.Framework.Activities.IActivityFilterCriteria[])null, // no filter criteria
                                contact,             // contact to filter by
                                DateTime.Today.AddDays(-Math.Abs(daysInPastAttachedNotes2)),       // START DATE (default: 7 days back)
                                DateTime.Today.AddDays(365),     // END DATE: 365 DAYS
                                Act.Framework.Activities.FirstInstanceRestriction.FurthestOccuranceOnly, // instance restriction
                                false                // showUnschedulable
                            );

                        dataSet.Tables.Add(
                            GetActivitiesTableFromDescriptors(
                            hostFramework,
                            activitiesForContacttList,
                            fieldsToSendActivities,
                            HelpersACTData.ACTTableName.TBL_ACTIVITY.ToString() + "_ATTACHEDACTIVITIES"
                            )
                        );


                    }
                    catch (Exception error)
                    {
                        throw error;
                    }
                }

                if (blnSendRelatedCompany)
                {
                    try
                    {

                        // GetLinkedCompany supplies the company list. A null result produces an
                        // empty TBL_COMPANY_ATTACHEDCOMPANY table instead of an error.
                        dataSet.Tables.Add(
                            GetCompaniesTableFromDescriptors(
                            hostFramework,
                            contact.GetLinkedCompany(),
                            fieldsToSendCompany,
                            HelpersACTData.ACTTableName.TBL_COMPANY.ToString() + "_ATTACHEDCOMPANY"
                            )
                        );

                    }
                    catch (Exception error)
                    {
                        throw error;
                    }
                }

                // Optional: Reminders and Groups

                if (blnSendAttachedGroups)
                {
                    try
                    {

                        dataSet.Tables.Add(GetGroupsTableFromDescriptors(
                            hostFramework,
                            hostFramework.Groups.GetGroupsByStaticContact(contact, (SortCriteria[])null),
                            fieldsToSendGroups,
                            "ATTACHED GROUPS")
                        );


                    }
                    catch (Exception error)
                    {
                        throw error;
                    }
                }


                if (blnSendAttachedReminders)
                {

                    try
                    {

                    }
                    catch (Exception error)
                    {
                        throw error;
                    }
                }
            }
            catch (Exception error)
            {
                throw error;
            }


            // Reached only when every enabled section was built without an exception.
            return dataSet;

        }
        /// <summary>
        /// Builds a table with one column per distinct requested name and one row per contact.
        /// Names are matched to descriptor ColumnName without regard to case, so a list of Company,
        /// company produces a single column. A requested name with no matching descriptor still
        /// gets a column, and that column stays DBNull in every row. A blank field list or a null
        /// list returns a named table with no columns.
        /// </summary>
        public static DataTable GetContactsTableFromDescriptors(Act.Framework.ActFramework framework, Act.Framework.Contacts.ContactList contactList, string fieldDisplayNames, string tableName)
        {
            DataTable table = new DataTable(tableName);

            if (string.IsNullOrWhiteSpace(fieldDisplayNames)) return table;
            if (contactList == null) return table;

            var requestedFields = fieldDisplayNames
                .Split(',')
                .Select(f => f.Trim())
                .ToHashSet(StringComparer.OrdinalIgnoreCase);

            // Columns are typed as object, so any descriptor value can be stored without
            // conversion.
            foreach (string fieldName in requestedFields)
                table.Columns.Add(fieldName, typeof(object));

            // Indexes the matching descriptors by ColumnName. ToDictionary throws if two
            // descriptors share a name when case is ignored.
            var fd = framework.Contacts.GetFieldDescriptors()
                .Where(f => requestedFields.Contains(f.ColumnName))
                .ToDictionary(f => f.ColumnName, f => f, StringComparer.OrdinalIgnoreCase);

            // Adds rows in the list's enumeration order. An empty list leaves a table that has
            // columns but no rows.
            foreach (Act.Framework.Contacts.Contact item in contactList)
            {
                DataRow row = table.NewRow();

                foreach (Act.Framework.ComponentModel.DBFieldDescriptor fieldDesc in fd.Values)
                {
                    object value = fieldDesc.GetValue(item);
                    // Null values are stored as DBNull, which ConvertDataSetToCsvBlocks later
                    // writes as an empty cell.
                    row[fieldDesc.ColumnName] = value ?? (object)DBNull.Value;
                }

                table.Rows.Add(row);
            }

            return table;
        }
        /// <summary>
        /// Uses the same steps and blank or null rules as the contact builder, applied to company
        /// descriptors and a CompanyList.
        /// </summary>
        public static DataTable GetCompaniesTableFromDescriptors(Act.Framework.ActFramework framework, Act.Framework.Companies.CompanyList companyList, string fieldDisplayNames, string tableName)
        {
            DataTable table = new DataTable(tableName);

            if (string.IsNullOrWhiteSpace(fieldDisplayNames)) return table;
            if (companyList == null) return table;

            var requestedFields = fieldDisplayNames.Split(',').Select(f => f.Trim()).ToHashSet(StringComparer.OrdinalIgnoreCase);

            foreach (string fieldName in requestedFields) table.Columns.Add(fieldName, typeof(object));

            var fd = framework.Companies.GetFieldDescriptors()
                .Where(f => requestedFields.Contains(f.ColumnName))
                .ToDictionary(f => f.ColumnName, f => f, StringComparer.OrdinalIgnoreCase);

            foreach (Act.Framework.Companies.Company item in companyList)
            {
                DataRow row = table.NewRow();

                foreach (Act.Framework.ComponentModel.DBFieldDescriptor fieldDesc in fd.Values)
                {
                    object value = fieldDesc.GetValue(item);
                    row[fieldDesc.ColumnName] = value ?? (object)DBNull.Value;
                }

                table.Rows.Add(row);
            }

            return table;
        }
        /// <summary>
        /// Uses the same steps and blank or null rules as the contact builder, applied to group
        /// descriptors and a GroupList.
        /// </summary>
        public static DataTable GetGroupsTableFromDescriptors(Act.Framework.ActFramework framework, Act.Framework.Groups.GroupList groupList, string fieldDisplayNames, string tableName)
        {
            DataTable table = new DataTable(tableName);

            if (string.IsNullOrWhiteSpace(fieldDisplayNames)) return table;
            if (groupList == null) return table;

            var requestedFields = fieldDisplayNames.Split(',').Select(f => f.Trim()).ToHashSet(StringComparer.OrdinalIgnoreCase);

            foreach (string fieldName in requestedFields) table.Columns.Add(fieldName, typeof(object));

            // Filter descriptors to only the requested fields
            var fd = framework.Groups.GetFieldDescriptors()
                .Where(f => requestedFields.Contains(f.ColumnName))
                .ToDictionary(f => f.ColumnName, f => f, StringComparer.OrdinalIgnoreCase);

            foreach (Act.Framework.Groups.Group item in groupList)
            {
                DataRow row = table.NewRow();

                foreach (Act.Framework.ComponentModel.DBFieldDescriptor fieldDesc in fd.Values)
                {
                    object value = fieldDesc.GetValue(item);
                    row[fieldDesc.ColumnName] = value ?? (object)DBNull.Value;
                }

                table.Rows.Add(row);
            }

            return table;
        }
        /// <summary>
        /// Uses the same steps and blank or null rules as the contact builder, applied to
        /// opportunity descriptors and an OpportunityList.
        /// </summary>
        public static DataTable GetOpportunitiesTableFromDescriptors(Act.Framework.ActFramework framework, Act.Framework.Opportunities.OpportunityList opportunityList, string fieldDisplayNames, string tableName)
        {
            DataTable table = new DataTable(tableName);

            if (string.IsNullOrWhiteSpace(fieldDisplayNames)) return table;
            if (opportunityList == null) return table;

            var requestedFields = fieldDisplayNames.Split(',').Select(f => f.Trim()).ToHashSet(StringComparer.OrdinalIgnoreCase);

            foreach (var fieldName in requestedFields)
                table.Columns.Add(fieldName, typeof(object));

            var fd = framework.Opportunities.GetFieldDescriptors()
                .Where(f => requestedFields.Contains(f.ColumnName))
                .ToDictionary(f => f.ColumnName, f => f, StringComparer.OrdinalIgnoreCase);

            foreach (Act.Framework.Opportunities.Opportunity item in opportunityList)
            {
                DataRow row = table.NewRow();

                foreach (Act.Framework.ComponentModel.DBFieldDescriptor fieldDesc in fd.Values)
                {
                    object value = fieldDesc.GetValue(item);
                    row[fieldDesc.ColumnName] = value ?? (object)DBNull.Value;
                }

                table.Rows.Add(row);
            }

            return table;
        }

        /// <summary>
        /// Works differently from the contact-style builders. A blank field list makes every note
        /// descriptor a column, and only names that match a descriptor get a column, so unknown
        /// names are dropped without notice. A null list returns a named table with no columns.
        /// </summary>
        public static DataTable GetNotesTableFromDescriptors(Act.Framework.ActFramework framework, Act.Framework.Notes.NoteList noteList, string fieldDisplayNames, string tableName)
        {
            DataTable table = new DataTable(tableName);
            if (noteList == null) return table;

            Act.Framework.ComponentModel.DBFieldDescriptor[] allFieldDescriptors = framework.Notes.GetFieldDescriptors();
            // When a field list is given, fieldsToProcess becomes a deferred Where query, which
            // runs again for the column pass and for each note's row.
            IEnumerable<Act.Framework.ComponentModel.DBFieldDescriptor> fieldsToProcess = allFieldDescriptors;

            if (!string.IsNullOrWhiteSpace(fieldDisplayNames))
            {
                var requestedColumns = fieldDisplayNames.Split(',').Select(f => f.Trim()).ToHashSet(StringComparer.OrdinalIgnoreCase);
                fieldsToProcess = allFieldDescriptors.Where(f => requestedColumns.Contains(f.ColumnName));
            }

            foreach (Act.Framework.ComponentModel.DBFieldDescriptor fieldDesc in fieldsToProcess)
            {
                // The guard skips a descriptor whose ColumnName is already in use, because
                // DataColumnCollection.Add would otherwise throw DuplicateNameException. The row
                // loop still visits both descriptors, so the later one's value overwrites the
                // earlier one's in that column.
                if (!table.Columns.Contains(fieldDesc.ColumnName))
                    table.Columns.Add(fieldDesc.ColumnName, typeof(object));
            }

            foreach (Act.Framework.Notes.Note note in noteList)
            {
                DataRow row = table.NewRow();

                foreach (Act.Framework.ComponentModel.DBFieldDescriptor fieldDesc in fieldsToProcess)
                {
                    object value = fieldDesc.GetValue(note);
                    row[fieldDesc.ColumnName] = value ?? DBNull.Value;
                }

                table.Rows.Add(row);
            }

            return table;
        }
        /// <summary>
        /// Uses the same column selection rules as the note builder. Rows are added between
        /// BeginLoadData and EndLoadData.
        /// </summary>
        public static DataTable GetHistoriesTableFromDescriptors(Act.Framework.ActFramework framework, Act.Framework.Histories.HistoryList historyList, string fieldDisplayNames, string tableName)
        {
            DataTable table = new DataTable(tableName);
            if (historyList == null) return table;

            // 1. Get ALL field descriptors first
            Act.Framework.ComponentModel.DBFieldDescriptor[] allFieldDescriptors = framework.Histories.GetFieldDescriptors();

            // 2. Determine which ones to process
            IEnumerable<Act.Framework.ComponentModel.DBFieldDescriptor> fieldsToProcess = allFieldDescriptors;

            if (!string.IsNullOrWhiteSpace(fieldDisplayNames))
            {
                var requestedColumns = fieldDisplayNames
                    .Split(',')
                    .Select(f => f.Trim())
                    .ToHashSet(StringComparer.OrdinalIgnoreCase);

                fieldsToProcess = allFieldDescriptors.Where(f => requestedColumns.Contains(f.ColumnName));
            }

            // 3. Create Columns ONLY for the fields we are processing
            foreach (Act.Framework.ComponentModel.DBFieldDescriptor fieldDesc in fieldsToProcess)
            {
                if (!table.Columns.Contains(fieldDesc.ColumnName))
                    table.Columns.Add(fieldDesc.ColumnName, typeof(object));
            }

            // 4. Iterate records and build rows
            // We start data load mode to prevent the table from firing events while we add rows (speed boost)
            table.BeginLoadData();

            // Produces one row per history in list order; an empty list gives a table with columns
            // and no rows.
            foreach (Act.Framework.Histories.History history in historyList)
            {
                DataRow row = table.NewRow();

                foreach (Act.Framework.ComponentModel.DBFieldDescriptor fieldDesc in fieldsToProcess)
                {
                    object value = fieldDesc.GetValue(history);
                    row[fieldDesc.ColumnName] = value ?? DBNull.Value;
                }

                table.Rows.Add(row);
            }

            // EndLoadData turns notifications, index maintenance and constraint checks back on.
            // This table defines no constraints, so there is nothing for it to reject.
            table.EndLoadData();

            return table;
        }
        /// <summary>
        /// Uses the same selection and load steps as the history builder, except that each field
        /// read is guarded so one failing descriptor does not stop the row.
        /// </summary>
        public static DataTable GetActivitiesTableFromDescriptors(Act.Framework.ActFramework framework, Act.Framework.Activities.ActivityList activityList, string fieldDisplayNames, string tableName)
        {
            DataTable table = new DataTable(tableName);
            if (activityList == null) return table;

            // 1. Get ALL field descriptors
            Act.Framework.ComponentModel.DBFieldDescriptor[] allFieldDescriptors = framework.Activities.GetFieldDescriptors();

            // 2. Determine which ones to process
            IEnumerable<Act.Framework.ComponentModel.DBFieldDescriptor> fieldsToProcess = allFieldDescriptors;

            if (!string.IsNullOrWhiteSpace(fieldDisplayNames))
            {
                var requestedColumns = fieldDisplayNames
                    .Split(',')
                    .Select(f => f.Trim())
                    .ToHashSet(StringComparer.OrdinalIgnoreCase);

                fieldsToProcess = allFieldDescriptors.Where(f => requestedColumns.Contains(f.ColumnName));
            }

            // 3. Create Columns ONLY for the fields we are processing
            foreach (Act.Framework.ComponentModel.DBFieldDescriptor fieldDesc in fieldsToProcess)
            {
                if (!table.Columns.Contains(fieldDesc.ColumnName))
                    table.Columns.Add(fieldDesc.ColumnName, typeof(object));
            }

            // 4. Populate Rows
            table.BeginLoadData();

            foreach (Act.Framework.Activities.Activity activity in activityList)
            {
                DataRow row = table.NewRow();

                foreach (Act.Framework.ComponentModel.DBFieldDescriptor fieldDesc in fieldsToProcess)
                {
                    // When GetValue throws, the cell keeps the DBNull value from NewRow, so the
                    // row is still added with that column blank.
                    try
                    {
                        object value = fieldDesc.GetValue(activity);
                        // Handle DBNull if value is null
                        row[fieldDesc.ColumnName] = value ?? DBNull.Value;
                    }
                    catch
                    {
                        // Skip fields that cannot be read for this activity
                    }
                }

                table.Rows.Add(row);
            }

            table.EndLoadData();

            return table;
        }

        /// <summary>
        /// Renders each table as one string block: a line reading === TABLE: name ===, a header row
        /// of escaped column names, then one line per data row. A null DataSet, or one with no
        /// tables, gives an empty list. A table with no columns still produces its label line.
        /// </summary>
        public static List<string> ConvertDataSetToCsvBlocks(DataSet ds)
        {
            List<string> csvList = new List<string>();

            if (ds == null || ds.Tables.Count == 0)
            {
                return csvList;
            }

            // Blocks follow the DataSet's table order, which is the order in which
            // GetContactDataSet added the tables.
            foreach (DataTable dt in ds.Tables)
            {
                StringBuilder sb = new StringBuilder();

                // Add a table header/divider for LLM context
                sb.AppendLine($"=== TABLE: {dt.TableName} ===");

                // Add Column Headers
                for (int i = 0; i < dt.Columns.Count; i++)
                {
                    sb.Append(EscapeCsv(dt.Columns[i].ColumnName));
                    // Commas go only between cells, never after the last one.
                    if (i < dt.Columns.Count - 1) sb.Append(",");
                }
                sb.AppendLine();

                // Add Rows
                foreach (DataRow row in dt.Rows)
                {
                    for (int i = 0; i < dt.Columns.Count; i++)
                    {
                        object value = row[i];
                        // Null and DBNull both become empty text. Other values use ToString, so
                        // dates and numbers follow the current culture's format.
                        string cellText = (value != null && value != DBNull.Value) ? value.ToString() : "";
                        sb.Append(EscapeCsv(cellText));
                        if (i < dt.Columns.Count - 1) sb.Append(",");
                    }
                    sb.AppendLine();
                }

                csvList.Add(sb.ToString());
            }

            return csvList;
        }

        /// <summary>
        /// Wraps a cell in double quotes when it contains a comma, a quote, CR or LF, and doubles
        /// any quotes inside it. For example, She said "hi", then left becomes "She said ""hi"",
        /// then left". Other text is returned unchanged, and null or empty input becomes an empty
        /// cell.
        /// </summary>
        private static string EscapeCsv(string value)
        {
            if (string.IsNullOrEmpty(value)) return "";

            bool mustQuote = value.Contains(",") || value.Contains("\"") || value.Contains("\n") || value.Contains("\r");

            if (mustQuote)
            {
                value = value.Replace("\"", "\"\"");
                return $"\"{value}\"";
            }

            return value;
        }
    }
}
