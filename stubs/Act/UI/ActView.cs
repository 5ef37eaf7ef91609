// Part of the ACT! stand-in (no ACT! type of this name; ActApplication.CurrentView is one): a view of the main window (contact detail,
// lists, calendar, task list ...), known by the name of the ACT! view interface it stands for. Lists show
// the records in a grid; the detail view edits the current record's fields (saved by its Update()).
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Act.Framework;

namespace Act.UI
{
    public class ActView : UserControl, ICalendarView, IView
    {
        /// <summary>The view's window state: the views fill ACT!'s main window, so it is that window's.</summary>
        public FormWindowState WindowState { get { Form f = FindForm(); return f == null ? FormWindowState.Normal : f.WindowState; } }

        internal readonly string ViewName;
        private readonly CalendarViewMode mode;

        public CalendarViewMode ViewMode { get { return mode; } }

        internal ActView(ActApplication app, string viewName)
        {
            ViewName = viewName;
            mode = app.CalendarMode;
            Dock = DockStyle.Fill;
            Label title = new Label { Dock = DockStyle.Top, Height = 24, Font = new System.Drawing.Font(Font, System.Drawing.FontStyle.Bold),
                                      Text = viewName.Replace("Act.UI.I", "").Replace("View", " view") + (viewName == "Act.UI.ICalendarView" ? " (" + mode + ")" : "") };
            ActFramework fw = app.ActFramework;
            if (fw == null || !fw.IsLoggedOn) { Controls.Add(title); return; }
            ActApplicationState state = app.ApplicationState;
            Record detail = null;
            if (viewName == "Act.UI.IContactDetailView" && state.CurrentContact != null) detail = state.CurrentContact.Record;
            if (viewName == "Act.UI.ICompanyDetailView" && state.CurrentCompany != null) detail = state.CurrentCompany.Record;
            if (viewName == "Act.UI.IGroupDetailView" && state.CurrentGroup != null) detail = state.CurrentGroup.Record;
            if (viewName == "Act.UI.IOpportunityView" && state.CurrentOpportunity != null) detail = state.CurrentOpportunity.Record;
            if (detail != null)
            {
                // The record's layout, named as ACT!'s detail panel is: a free layout, each field's label and box at
                // their places (plug-ins place their buttons on it).
                Panel fields = new Panel { Name = "PanelDetail", Dock = DockStyle.Fill, AutoScroll = true };
                int y = 3;
                foreach (DataColumn c in detail.Row.Table.Columns)
                {
                    if (c.ColumnName == "ID" || c.DataType == typeof(Guid)) continue;
                    Record rec = detail;
                    string name = c.ColumnName;
                    // The contact's fields in ACT!'s field controls, the other records' in text boxes.
                    Control box = (viewName == "Act.UI.IContactDetailView" ? ContactDetailFields.Create(fw.Contacts, state.CurrentContact, name) : null)
                                  ?? new TextBox { Text = Convert.ToString(rec.Get(name)) };
                    box.Name = name; box.Width = 300; box.Location = new System.Drawing.Point(160, y);
                    box.TextChanged += delegate { rec.Set(name, box.Text); };
                    fields.Controls.Add(new Label { Text = name, AutoSize = true, Location = new System.Drawing.Point(3, y + 3) });
                    fields.Controls.Add(box);
                    y += 26;
                }
                // As in ACT!: the layout above, the tabs below, a splitter between them (its name
                // differs per view; companies and groups hold the layout in a split container).
                Name = viewName.Replace("Act.UI.I", "");
                TabControl tabs = new TabControl { Name = "Tabs", Dock = DockStyle.Fill };
                tabs.TabPages.Add("notesTab", "Notes");      // named as ACT!'s tabs are
                tabs.TabPages.Add("historyTab", "History");
                tabs.TabPages.Add("activitiesTab", "Activities");
                // The history tab's own toolbar (plug-ins add their buttons to it).
                tabs.TabPages["historyTab"].Controls.Add(new ToolStrip { Name = "toolStrip1", Dock = DockStyle.Top });
                Splitter split = new Splitter { Name = viewName == "Act.UI.IContactDetailView" ? "Split" : viewName == "Act.UI.IOpportunityView" ? "splitter" : "splitter1", Dock = DockStyle.Top };
                Controls.Add(tabs);
                Controls.Add(split);
                if (viewName == "Act.UI.ICompanyDetailView" || viewName == "Act.UI.IGroupDetailView")
                {
                    SplitContainer container = new SplitContainer { Name = "splitContainer1", Dock = DockStyle.Top, Height = 300 };
                    fields.Dock = DockStyle.Fill;
                    container.Panel2.Controls.Add(fields);
                    Controls.Add(container);
                }
                else
                {
                    fields.Dock = DockStyle.Top;
                    fields.Height = 300;
                    Controls.Add(fields);
                }
            }
            else
            {
                DataGridView grid = new DataGridView { Name = "grid", Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false,
                                                       SelectionMode = DataGridViewSelectionMode.FullRowSelect, AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells };
                grid.ContextMenu = new ContextMenu(new[] { new MenuItem("Refresh", delegate { app.RefreshView(ViewName); }), new MenuItem("Print...", delegate { app.ExecuteCommand(ActApplication.UrnPrint); }) });
                grid.DataSource = Rows(app, viewName);
                if (viewName == "Act.UI.IContactListView")
                    grid.SelectionChanged += delegate
                    {
                        if (grid.CurrentRow != null && grid.CurrentRow.Index < state.CurrentContactList.Count)
                            state.CurrentContact = state.CurrentContactList.Items[grid.CurrentRow.Index];
                    };
                Controls.Add(grid);
            }
            Controls.Add(title);
        }

        private static DataTable Rows(ActApplication app, string viewName)
        {
            ActFramework fw = app.ActFramework;
            DataTable t;
            switch (viewName)
            {
                case "Act.UI.IContactListView":
                    t = fw.Store.Table("Contact").Clone();
                    foreach (Act.Framework.Contacts.Contact c in app.ApplicationState.CurrentContactList) t.ImportRow(c.Record.Row);
                    break;
                case "Act.UI.ICompanyListView": t = fw.Store.Table("Company").Copy(); break;
                case "Act.UI.IGroupListView": t = fw.Store.Table("Group").Copy(); break;
                case "Act.UI.IOpportunityListView": t = fw.Store.Table("Opportunity").Copy(); break;
                case "Act.UI.ICalendarView":
                case "Act.UI.ITaskView":
                    t = new DataTable();
                    foreach (string c in new[] { "Type", "Start", "End", "Regarding", "Priority", "Cleared", "Scheduled for", "With" }) t.Columns.Add(c);
                    foreach (Act.Framework.Activities.Activity a in fw.Activities.GetAll())
                    {
                        if (viewName == "Act.UI.ITaskView" && a.IsCleared) continue;
                        List<string> with = new List<string>();
                        foreach (Act.Framework.Contacts.Contact c in a.ActivityContacts.Contacts) with.Add(c.FullName);
                        t.Rows.Add(a.ActivityType.Name, a.StartTime, a.EndTime, a.Regarding, a.Priority.Name, a.IsCleared, a.AccessorName, string.Join(", ", with.ToArray()));
                    }
                    break;
                default:
                    t = new DataTable();
                    t.Columns.Add("Database"); t.Columns.Add("User");
                    t.Rows.Add(fw.CurrentDatabase, fw.CurrentUser.Name);
                    break;
            }
            foreach (DataColumn c in t.Columns) if (c.DataType == typeof(Guid)) c.ColumnMapping = MappingType.Hidden;
            return t;
        }
    }
}
