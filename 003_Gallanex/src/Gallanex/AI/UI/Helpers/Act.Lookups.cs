/*
 * Runs a SQL query through ActConnectionManager and keeps the CONTACTID values that parse as
 * GUIDs. It loads those contacts through the framework. When any are found, it makes them the
 * application's current contact list, switches to the list view and returns how many were found.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Act.Framework;
using Act.Framework.Contacts;
using Act.Shared.Collections;
using Act.UI;
using Gallanex.AI.data;
namespace Gallanex.AI.UI.helpers
{
    class actLookups
    {
        public static int setContactLookup(ActApplication hostApplication, ActFramework hostFramework, string sql)
        {
            try
            {
                DataTable srceTable = ActConnectionManager.ExecuteQuery(hostApplication, sql, "CONTACT", 300);

                List<Guid> lstguid = new List<Guid>();
                foreach (DataRow row in srceTable.Rows)
                {
                    // A row whose CONTACTID is null or not a valid GUID is skipped silently, so
                    // the count can be lower than the number of rows.
                    if (Guid.TryParse(row["CONTACTID"]?.ToString(), out Guid contactId))
                    {
                        lstguid.Add(contactId);
                    }
                }
                Guid[] arraCont = lstguid.ToArray();
                UILookupManager.SimpleContactQuery simpleContactQuery = new UILookupManager.SimpleContactQuery(null, UILookupManager.SimpleContactQuery.ContactQueryType.ScheduledToContact);
                ContactList reslt = hostFramework.Contacts.GetContactsByID(null, arraCont);
                if (reslt.Count > 0)
                {
                    // The list handed to the application comes from a second GetContactsByID call
                    // with the same IDs, not from reslt.
                    hostApplication.ApplicationState.SetCurrentContactList(hostFramework.Contacts.GetContactsByID(null, arraCont), simpleContactQuery);
                    hostApplication.UIContactManager.ShowListView();
                    return reslt.Count;
                }
                else
                {
                    // Nothing matched, so the current contact list and the view are left
                    // unchanged.
                    return 0;
                }
            }
            catch
            {
                throw;
            }
        }
    }
}
