// Part of the ACT! stand-in (no ACT! type of this name; ActApplication.CurrentView is one): a view of the main window (contact detail,
// lists, calendar, task list ...), known by the name of the ACT! view interface it stands for. Lists show
// the records in a grid; the detail view edits the current record's fields (saved by its Update()); the dashboard
// view shows the dashboard component chosen from its toolbox (DashboardPanel).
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
        private CalendarViewMode mode;
        // What the view made (plug-ins add controls of their own beside and in them): the record's layout
        // with its fields' labels and boxes, or the list's grid.
        private readonly List<Control> own = new List<Control>();
        private readonly List<Control> fieldControls = new List<Control>();
        private Panel fields;
        private DataGridView grid;
        private DashboardPanel dashboard;
        private Label title;

        public CalendarViewMode ViewMode { get { return mode; } }

        internal ActView(ActApplication app, string viewName)
        {
            ViewName = viewName;
            Name = viewName.Replace("Act.UI.I", "");   // as ACT!'s views are named (plug-ins find them so)
            Dock = DockStyle.Fill;
            ShowRecords(app);
        }

        /// <summary>Shows the current records in the view again (the current record's fields, or the list's rows),
        /// as ACT!'s kept views do each time they are shown; the controls plug-ins added stay.</summary>
        internal void ShowRecords(ActApplication app)
        {
            mode = app.CalendarMode;
            ActFramework fw = app.ActFramework;
            bool loggedOn = fw != null && fw.IsLoggedOn;
            Record detail = loggedOn ? DetailRecord(app.ApplicationState) : null;
            if (loggedOn && detail != null && fields != null) { title.Text = TitleText(); ShowFields(app, detail); return; }
            if (loggedOn && detail == null && dashboard != null) { title.Text = TitleText(); return; }   // the component placed stays
            if (loggedOn && detail == null && grid != null) { title.Text = TitleText(); grid.DataSource = Rows(app, ViewName); return; }
            // The view's kind changed (or it is new): made anew, the plug-ins' controls kept behind it as they were.
            List<Control> foreign = new List<Control>();
            foreach (Control c in Controls) if (!own.Contains(c)) foreign.Add(c);
            foreach (Control c in own) { Controls.Remove(c); c.Dispose(); }
            own.Clear(); fieldControls.Clear(); fields = null; grid = null; dashboard = null;
            Build(app, loggedOn, detail);
            foreach (Control c in Controls) if (!foreign.Contains(c)) own.Add(c);
            foreach (Control c in foreign) c.SendToBack();
        }

        private string TitleText()
        {
            return ViewName.Replace("Act.UI.I", "").Replace("View", " view") + (ViewName == "Act.UI.ICalendarView" ? " (" + mode + ")" : "");
        }

        private Record DetailRecord(ActApplicationState state)
        {
            if (ViewName == "Act.UI.IContactDetailView" && state.CurrentContact != null) return state.CurrentContact.Record;
            if (ViewName == "Act.UI.ICompanyDetailView" && state.CurrentCompany != null) return state.CurrentCompany.Record;
            if (ViewName == "Act.UI.IGroupDetailView" && state.CurrentGroup != null) return state.CurrentGroup.Record;
            if (ViewName == "Act.UI.IOpportunityDetailView" && state.CurrentOpportunity != null) return state.CurrentOpportunity.Record;
            return null;
        }

        /// <summary>The record's fields in the layout: each field's label and box at their places.</summary>
        private void ShowFields(ActApplication app, Record detail)
        {
            foreach (Control c in fieldControls) { fields.Controls.Remove(c); c.Dispose(); }
            fieldControls.Clear();
            ActFramework fw = app.ActFramework;
            int y = 3;
            foreach (DataColumn c in detail.Row.Table.Columns)
            {
                if (c.ColumnName == "ID" || c.DataType == typeof(Guid)) continue;
                Record rec = detail;
                string name = c.ColumnName;
                // The contact's fields in ACT!'s field controls, the other records' in text boxes.
                Control box = (ViewName == "Act.UI.IContactDetailView" ? ContactDetailFields.Create(fw.Contacts, app.ApplicationState.CurrentContact, name) : null)
                              ?? new TextBox { Text = Convert.ToString(rec.Get(name)) };
                box.Name = name; box.Width = 300; box.Location = new System.Drawing.Point(160, y);
                box.TextChanged += delegate { rec.Set(name, box.Text); };
                fieldControls.Add(new Label { Text = name, AutoSize = true, Location = new System.Drawing.Point(3, y + 3) });
                fieldControls.Add(box);
                y += 26;
            }
            foreach (Control c in fieldControls) fields.Controls.Add(c);
        }

        private void Build(ActApplication app, bool loggedOn, Record detail)
        {
            string viewName = ViewName;
            title = new Label { Dock = DockStyle.Top, Height = 24, Font = new System.Drawing.Font(Font, System.Drawing.FontStyle.Bold), Text = TitleText() };
            if (!loggedOn) { Controls.Add(title); return; }
            ActApplicationState state = app.ApplicationState;
            if (detail != null)
            {
                // The record's layout, named as ACT!'s detail panel is: a free layout (plug-ins place their buttons on it).
                fields = new Panel { Name = "PanelDetail", Dock = DockStyle.Fill, AutoScroll = true };
                ShowFields(app, detail);
                // As in ACT!: the layout above, the tabs below, a splitter between them (its name
                // differs per view; companies and groups hold the layout in a split container).
                TabControl tabs = new TabControl { Name = "Tabs", Dock = DockStyle.Fill };
                tabs.TabPages.Add("notesTab", "Notes");      // named as ACT!'s tabs are
                tabs.TabPages.Add("historyTab", "History");
                tabs.TabPages.Add("activitiesTab", "Activities");
                if (viewName != "Act.UI.IOpportunityDetailView") tabs.TabPages.Add("opportunityTab", "Opportunities");
                // The history tab's own toolbar (plug-ins add their buttons to it).
                tabs.TabPages["historyTab"].Controls.Add(new ToolStrip { Name = "toolStrip1", Dock = DockStyle.Top });
                Splitter split = new Splitter { Name = viewName == "Act.UI.IContactDetailView" ? "Split" : viewName == "Act.UI.IOpportunityDetailView" ? "splitter" : "splitter1", Dock = DockStyle.Top };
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
            else if (viewName == "Act.UI.IDashboardView")
            {
                dashboard = new DashboardPanel(app);
                Controls.Add(dashboard);
            }
            else
            {
                grid = new DataGridView { Name = viewName == "Act.UI.ICalendarView" ? "calUI" : viewName == "Act.UI.ITaskView" ? "theGrid" : viewName == "Act.UI.IOpportunityView" ? "oppGrid" : "grid", Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false,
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
                case "Act.UI.IOpportunityView": t = fw.Store.Table("Opportunity").Copy(); break;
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
