// Stand-in for Act.UI.ActApplication: ACT!'s main window. Its menus and command bars (Explorer) hold
// the items plug-ins add by URN; menu items run the command registered for their URN. It logs on to a
// data file (raising AfterLogon), shows views (ViewLoaded, CurrentViewChanged) and keeps the current
// records (ApplicationState).
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Act.UI.Core;

namespace Act.UI
{
    public class ActApplication : Form
    {
        internal const string UrnMenu = "act-ui://com.act/application/menu";
        internal const string UrnPrint = UrnMenu + "/file/print";

        private readonly Dictionary<string, CommandHandler> commands = new Dictionary<string, CommandHandler>(StringComparer.OrdinalIgnoreCase);
        /// <summary>The URNs registered as menus (RegisterType.Menu): their handler runs when their menu opens.</summary>
        private readonly HashSet<string> menuCommands = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        // ACT!'s menu bar shows all its top-level menus, wrapping to another row where they don't fit.
        private readonly MenuStrip menu = new MenuStrip { Name = "menuStrip", LayoutStyle = ToolStripLayoutStyle.Flow };
        private readonly Panel viewPanel = new Panel { Name = "viewPanel", Dock = DockStyle.Fill };
        // ACT!'s navigation bar: an explorer bar that plug-ins find by its name, a group per view.
        private readonly Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar navBar = new Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar { Name = "ultraExplorerBar1", Dock = DockStyle.Left, Width = 120 };
        // ACT!'s branding bar across the top of the window, found by its name.
        private readonly TableLayoutPanel brandingBar = new TableLayoutPanel { Name = "brandingTablePanel", Dock = DockStyle.Top, Height = 40, ColumnCount = 1 };
        private readonly List<ToolStrip> toolBars = new List<ToolStrip>();
        // ACT!'s status bar, found by its name: a panel for the database and user, and the centre panel
        // that views write their own line to.
        private readonly StatusBar status = new StatusBar { Name = "statusBar", ShowPanels = true };
        internal CalendarViewMode CalendarMode = CalendarViewMode.Day;
        // The views shown in this session, one per view name: as in ACT!, a view is kept (with what plug-ins added to it) until logoff.
        private readonly Dictionary<string, ActView> views = new Dictionary<string, ActView>();

        public event EventHandler AfterLogon;
        public event EventHandler BeforeLogoff;

        /// <summary>Raised after the database is closed by Logoff.</summary>
        public event EventHandler AfterLogoff;
        public event EventHandler CurrentViewChanged;
        public event ViewEventHandler ViewLoaded;
        /// <summary>Raised for the view that another view replaces, before it goes.</summary>
        public event ViewEventHandler ViewUnloaded;

        public Act.Framework.ActFramework ActFramework { get; private set; }

        /// <summary>The host's plug-in setup.</summary>
        public PluginManager PluginManager { get; } = new PluginManager();
        public ActApplicationState ApplicationState { get; private set; }
        public ActExplorer Explorer { get; private set; }
        public ActView CurrentView { get; private set; }
        /// <summary>The text of the centre panel of the main window's status bar (the host sets it; empty until then).</summary>
        public string StatusBarTextCenter { get; set; } = "";

        public string CurrentViewName { get { ActView v = CurrentView; return v == null ? "" : v.ViewName; } }

        public UIResourceManager UIResourceManager { get; private set; }
        public UIDashboardManager UIDashboardManager { get; private set; }
        public UIReportManager UIReportManager { get; private set; }
        public UIActivityManager UIActivityManager { get; private set; }

        private readonly UIEmailManager uiEmailManager = new UIEmailManager();

        /// <summary>The host's e-mail of records.</summary>
        public UIEmailManager UIEmailManager { get { return uiEmailManager; } }

        /// <summary>One of ACT!'s dialogs by its interface's name (Act.UI.IClearActivityDialog); null for one the stand-in has not.</summary>
        public object GetDialog(string name)
        {
            if (name == "Act.UI.IClearActivityDialog") return new ClearActivityDialog();
            return null;
        }
        public UICompanyManager UICompanyManager { get; private set; }
        public UIContactManager UIContactManager { get; private set; }
        public UIHistoryManager UIHistoryManager { get; private set; }
        public UINoteManager UINoteManager { get; private set; }
        public UIGroupManager UIGroupManager { get; private set; }
        public UIOpportunityManager UIOpportunityManager { get; private set; }
        public UILookupManager UILookupManager { get; private set; }
        public LayoutDesigner.UILayoutDesignerManager UILayoutDesignerManager { get; private set; }

        /// <summary>The program's main window: the ActApplication made last.</summary>
        public static ActApplication Instance { get; private set; }

        public ActApplication()
        {
            Instance = this;
            Text = "ACT! (stand-in)";
            ClientSize = new System.Drawing.Size(900, 600);
            ActFramework = new Act.Framework.ActFramework();
            ApplicationState = new ActApplicationState();
            ApplicationState.CurrentChanged += delegate (string entity)
            {
                EventHandler h = entity == "Contact" ? CurrentContactChanged : entity == "Company" ? CurrentCompanyChanged
                    : entity == "Group" ? CurrentGroupChanged : CurrentOpportunityChanged;
                // As for AfterLogon: a plug-in's handler that fails is reported and the others go on.
                if (h != null)
                    foreach (EventHandler handler in h.GetInvocationList())
                        try { handler(this, EventArgs.Empty); }
                        catch (Exception ex) { Console.WriteLine(handler.Method.DeclaringType.FullName + ".Current" + entity + "Changed: " + ex.Message); }
                if (entity == "Opportunity" && CurrentOpportunityPresentationChanged != null) CurrentOpportunityPresentationChanged(this, EventArgs.Empty);
            };
            ApplicationState.ListChanged += delegate (string entity)
            {
                EventHandler h = entity == "Contact" ? CurrentContactListChanged : entity == "Company" ? CurrentCompanyListChanged : CurrentGroupListChanged;
                if (h != null)
                    foreach (EventHandler handler in h.GetInvocationList())
                        try { handler(this, EventArgs.Empty); }
                        catch (Exception ex) { Console.WriteLine(handler.Method.DeclaringType.FullName + ".Current" + entity + "ListChanged: " + ex.Message); }
            };
            ApplicationState.CurrentChanging += delegate (string entity)
            {
                if (entity == "Opportunity" && CurrentOpportunityChanging != null) CurrentOpportunityChanging(this, EventArgs.Empty);
            };
            Explorer = new ActExplorer();
            UIResourceManager = new UIResourceManager(this);
            UIDashboardManager = new UIDashboardManager(this);
            UIReportManager = new UIReportManager(this);
            UIActivityManager = new UIActivityManager(this);
            UICompanyManager = new UICompanyManager(this);
            UIContactManager = new UIContactManager(this);
            UIHistoryManager = new UIHistoryManager(this);
            UINoteManager = new UINoteManager(this);
            UIGroupManager = new UIGroupManager(this);
            UIOpportunityManager = new UIOpportunityManager(this);
            UILookupManager = new UILookupManager(this);
            UILayoutDesignerManager = new LayoutDesigner.UILayoutDesignerManager(this);

            CommandBar menus = new CommandBar("Connected Menus");
            Explorer.CommandBarCollection.Bars.Add(menus);
            foreach (string bar in viewBars.Keys) Explorer.CommandBarCollection.Bars.Add(new CommandBar(bar));
            CommandBarControl root = new CommandBarControl("", UrnMenu);
            menus.ControlCollection.Items.Add(root);
            string[][] items =
            {
                new[] { "file", "&File", "print:Print...", "printcurrentwindow:Print Current Screen...", "printselected:Print Selected...", "exit:E&xit" },
                new[] { "edit", "&Edit" },
                new[] { "contact", "&Contacts" },
                new[] { "group", "&Groups", "company:&Companies" },
                new[] { "opportunity", "&Opportunities" },
                new[] { "view", "&View", "contacts:Contacts", "contactlist:Contact List", "companies:Companies", "groups:Groups", "opportunities:Opportunity List", "calendarday:Daily Calendar", "calendarweek:Weekly Calendar", "calendarmonth:Monthly Calendar", "tasklist:Task List", "home:Home", "dashboard:Dashboard" },
                new[] { "lookup", "&Lookup", "allcontacts:All Contacts", "advanced:Advanced Query..." },
                new[] { "schedule", "&Schedule", "call:Call...", "meeting:Meeting...", "todo:To-Do..." },
                new[] { "write", "&Write", "mailmerge:Mail Merge..." },
                new[] { "report", "&Reports", "reportlist:Report List", "contactreport:Contact Report..." },
                new[] { "tools", "&Tools", "definefields:Define Fields...", "designlayouts:Design Layouts" },
                new[] { "help", "&Help", "about:About ACT!" },
            };
            foreach (string[] m in items)
            {
                CommandBarControl top = new CommandBarControl(m[1], UrnMenu + "/" + m[0]);
                root.AddSubItem(top);
                for (int i = 2; i < m.Length; i++)
                {
                    string[] p = m[i].Split(':');
                    top.AddSubItem(new CommandBarButton(p[1], p[1], null, top.Urn + "/" + p[0], null, null));
                }
            }
            foreach (string layout in new[] { "contact:Contact", "group:Groups", "company:Company", "opportunity:Opportunity" })
            {
                string[] p = layout.Split(':');
                menus.ControlCollection[UrnMenu + "/tools/designlayouts"].AddSubItem(new CommandBarButton(p[1], p[1], null, UrnMenu + "/tools/designlayouts/" + p[0], null, null));
            }
            CommandBar reports = Explorer.CommandBarCollection["Reports"];
            reports.ControlCollection.Items.Add(new CommandBarButton("Run Report", "Run Report", null, "act-ui://com.act/application/reports/run", null, null));
            reports.ControlCollection.Items.Add(new CommandBarButton("Edit Report", "Edit Report", null, "act-ui://com.act/application/reports/edit", null, null));
            RegisterBuiltInCommands();

            foreach (string[] nav in new[] { new[] { "Contacts", "view/contacts" }, new[] { "Groups", "view/groups" }, new[] { "Companies", "view/companies" },
                                              new[] { "Calendar", "view/calendarday" }, new[] { "Task List", "view/tasklist" }, new[] { "Opportunities", "view/opportunities" }, new[] { "Reports", "report/reportlist" } })
            {
                string urn = UrnMenu + "/" + nav[1];
                Button b = new Button { Text = nav[0], Width = 110, Name = "nav" + nav[0].Replace(" ", "") };
                b.Click += delegate { ExecuteCommand(urn); };
                b.Dock = DockStyle.Top;
                navBar.Groups.Add(nav[0], nav[0]).Container.Controls.Add(b);
                navBar.Groups[nav[0]].Tag = urn;
            }
            // The host's own groups carry their command's URN; a plug-in's groups keep what it put there.
            navBar.GroupClick += (s, e) => { string urn = e.Group.Tag as string; if (urn != null) ExecuteCommand(urn); };
            Controls.Add(viewPanel);
            Controls.Add(navBar);
            brandingBar.Controls.Add(new Label { Name = "brandingLabel", Text = "ACT!", AutoSize = true });
            Controls.Add(brandingBar);
            status.Panels.Add(new StatusBarPanel { AutoSize = StatusBarPanelAutoSize.Contents });
            status.Panels.Add(new StatusBarPanel { AutoSize = StatusBarPanelAutoSize.Spring });
            Controls.Add(status);
            Controls.Add(menu);
            MainMenuStrip = menu;
            CommandBarControl.AnyChanged += CommandBarsChanged;
            BuildMenus();
        }

        private void RegisterBuiltInCommands()
        {
            string v = UrnMenu + "/view/";
            commands[UrnPrint] = delegate { using (Form f = new Act.UI.Print.QuickPrintOptions(CurrentViewName)) f.ShowDialog(this); };
            commands[UrnMenu + "/file/exit"] = delegate { Close(); };
            commands[v + "contacts"] = delegate { UIContactManager.ShowDetailView(); };
            commands[v + "contactlist"] = delegate { UIContactManager.ShowListView(); };
            commands[v + "companies"] = delegate { UICompanyManager.ShowListView(); };
            commands[v + "groups"] = delegate { UIGroupManager.ShowListView(); };
            commands[v + "opportunities"] = delegate { UIOpportunityManager.ShowOpportunityView(""); };
            commands[v + "calendarday"] = delegate { UIActivityManager.ShowCalendarDay(""); };
            commands[v + "calendarweek"] = delegate { UIActivityManager.ShowCalendarWeek(""); };
            commands[v + "calendarmonth"] = delegate { UIActivityManager.ShowCalendarMonth(""); };
            commands[v + "tasklist"] = delegate { UIActivityManager.DefaultView(); };
            commands[v + "home"] = delegate { UIResourceManager.ShowHomePage(); };
            commands[v + "dashboard"] = delegate { UIDashboardManager.ShowDashboardView(); };
            commands[UrnMenu + "/report/reportlist"] = delegate { UIReportManager.ShowView(); };
            commands[UrnMenu + "/lookup/allcontacts"] = delegate { SetContactLookup(null); };
            commands[UrnMenu + "/lookup/advanced"] = delegate { UILookupManager.ShowAdvancedQuery(null); };
            commands[UrnMenu + "/help/about"] = delegate { MessageBox.Show(this, "ACT! stand-in: the host of the plug-ins.", "About"); };
        }

        protected override void Dispose(bool disposing)
        {
            CommandBarControl.AnyChanged -= CommandBarsChanged;
            if (disposing) foreach (ActView kept in views.Values) kept.Dispose();
            base.Dispose(disposing);
        }

        private void CommandBarsChanged(object sender, EventArgs e) { BuildMenus(); }

        /// <summary>The window lays out its bars and panels also when AutoSize (a plug-in may set it): Mono's Form
        /// skips its layout while AutoSize leaves its size as it is, so the tool strips added on a view change stayed
        /// undocked over the menu bar, their items not shown.</summary>
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            if (AutoSize) LayoutEngine.Layout(this, e);
        }

        /// <summary>Shows the "Connected Menus" bar as the menu strip and the other bars as tool strips.</summary>
        private void BuildMenus()
        {
            menu.Items.Clear();
            CommandBar menus = Explorer.CommandBarCollection["Connected Menus"];
            foreach (CommandBarControl top in menus.ControlCollection[UrnMenu].SubItems)
                if (top.IsVisible) menu.Items.Add(MenuItem(top));
            foreach (CommandBarControl top in menus.ControlCollection)
                if (top.Urn != UrnMenu && top.IsVisible) menu.Items.Add(MenuItem(top));
            foreach (ToolStrip t in toolBars) { Controls.Remove(t); t.Dispose(); }
            toolBars.Clear();
            foreach (CommandBar bar in Explorer.CommandBarCollection.Bars)
            {
                if (bar == menus || !bar.IsVisible || !ShownInCurrentView(bar)) continue;
                ToolStrip strip = new ToolStrip { Name = bar.Name };
                foreach (CommandBarControl c in bar.ControlCollection)
                    if (c.IsVisible) strip.Items.Add(MenuItem(c));
                toolBars.Add(strip);
                Controls.Add(strip);
                strip.BringToFront();
                viewPanel.BringToFront();
            }
        }

        private ToolStripMenuItem MenuItem(CommandBarControl c)
        {
            ToolStripMenuItem item = new ToolStripMenuItem(c.Text) { Name = c.Urn, Enabled = c.Enabled, ToolTipText = c.Text };
            if (c.Icon != null) item.Image = c.Icon.ToBitmap();
            AddSubItems(item, c);
            if (c.SubItems.Length == 0)
            {
                string urn = c.Urn;
                item.Click += delegate { c.PerformClick(); ExecuteCommand(urn); };
            }
            else if (menuCommands.Contains(c.Urn)) item.DropDownOpening += delegate { OpenMenu(item, c); };
            return item;
        }

        private void AddSubItems(ToolStripMenuItem item, CommandBarControl c)
        {
            foreach (CommandBarControl sub in c.SubItems)
            {
                if (!sub.IsVisible) continue;
                if (sub.HasSeparator && item.DropDownItems.Count > 0) item.DropDownItems.Add(new ToolStripSeparator());
                item.DropDownItems.Add(MenuItem(sub));
            }
        }

        /// <summary>A menu registered as such opens: its handler runs (it may change the menu's items), then the
        /// menu shows its items as they are now.</summary>
        private void OpenMenu(ToolStripMenuItem item, CommandBarControl c)
        {
            CommandBarControl.AnyChanged -= CommandBarsChanged;
            try { ExecuteCommand(c.Urn); }
            finally { CommandBarControl.AnyChanged += CommandBarsChanged; }
            item.DropDownItems.Clear();
            AddSubItems(item, c);
        }

        /// <summary>ACT!'s bars that belong to one view, with the view that shows them.</summary>
        private static readonly Dictionary<string, string> viewBars = new Dictionary<string, string>
        {
            { "Reports", "Act.UI.IReportListView" },
            { "Contact Detail Toolbar", "Act.UI.IContactDetailView" },
            { "Contact List Toolbar", "Act.UI.IContactListView" },
            { "Company Detail Toolbar", "Act.UI.ICompanyDetailView" },
            { "Company List Toolbar", "Act.UI.ICompanyListView" },
            { "Group Detail Toolbar", "Act.UI.IGroupDetailView" },
            { "Group List Toolbar", "Act.UI.IGroupListView" },
            { "Opportunity Detail Toolbar", "Act.UI.IOpportunityDetailView" },
            { "Opportunity List Toolbar", "Act.UI.IOpportunityView" },
        };

        private bool ShownInCurrentView(CommandBar bar)
        {
            string view;
            return !viewBars.TryGetValue(bar.Name, out view) || view == CurrentViewName;
        }

        /// <summary>The command bars the current view shows: every bar but the menus, a view's own bar only in
        /// that view.</summary>
        public CommandBar[] CurrentViewCommandBars
        {
            get
            {
                List<CommandBar> bars = new List<CommandBar>();
                CommandBar menus = Explorer.CommandBarCollection["Connected Menus"];
                foreach (CommandBar bar in Explorer.CommandBarCollection.Bars)
                    if (bar != menus && ShownInCurrentView(bar)) bars.Add(bar);
                return bars.ToArray();
            }
        }

        /// <summary>Runs the command registered for a URN (nothing when none is, or when it was registered without a handler).</summary>
        public void ExecuteCommand(string urn)
        {
            CommandHandler h;
            if (commands.TryGetValue(urn, out h) && h != null) h(urn);
        }

        public void RegisterCommand(string urn, CommandHandler handler, RegisterType type)
        {
            commands[urn] = handler;
            if (type == RegisterType.Menu) menuCommands.Add(urn);
        }
        public void RegisterCommand(string urn, CommandHandler handler) { commands[urn] = handler; }

        public void RevokeCommand(string urn) { commands.Remove(urn); }

        /// <summary>Raised when the current contact, company, group or opportunity becomes another record.</summary>
        public event EventHandler CurrentContactChanged;
        /// <summary>Raised when the current contact, company or group lookup becomes another list.</summary>
        public event EventHandler CurrentContactListChanged;
        public event EventHandler CurrentCompanyListChanged;
        public event EventHandler CurrentGroupListChanged;
        public event EventHandler CurrentCompanyChanged;
        public event EventHandler CurrentGroupChanged;
        public event EventHandler CurrentOpportunityChanged;
        /// <summary>Raised before the current opportunity becomes another one.</summary>
        public event EventHandler CurrentOpportunityChanging;
        /// <summary>Raised after the current opportunity changed, once the opportunity view shows it.</summary>
        public event EventHandler CurrentOpportunityPresentationChanged;

        /// <summary>Raised when the main window begins to close.</summary>
        public event EventHandler UIClosing;

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            if (UIClosing != null) UIClosing(this, EventArgs.Empty);
            base.OnFormClosing(e);
        }

        /// <summary>Whether a command is registered for this URN.</summary>
        public bool IsCommandRegistered(string urn) { return commands.ContainsKey(urn); }

        /// <summary>Logs on to a data file as a user: opens the records, raises AfterLogon and shows the contact detail view.</summary>
        public void Logon(string databaseFile, string userName, string password)
        {
            PADFileToOpen = databaseFile;
            ActFramework.LogOn(databaseFile, userName, password);
            ActFramework.Activities.Changed += delegate { if (CurrentViewName == "Act.UI.ICalendarView" || CurrentViewName == "Act.UI.ITaskView") RefreshView(CurrentViewName); };
            ApplicationState.CurrentCompany = First(ActFramework.Companies.GetAll());
            ApplicationState.CurrentGroup = First(ActFramework.Groups.GetAll());
            ApplicationState.CurrentOpportunity = First(ActFramework.Opportunities.GetAll());
            SetContactLookup(null);
            ApplicationState.CurrentContact = ActFramework.Contacts.GetMyRecord();
            status.Panels[0].Text = "Database: " + ActFramework.CurrentDatabase + "   User: " + ActFramework.CurrentUser.Name;
            // Each plug-in's handler runs on its own: one that fails is reported, as the host does for OnLoad.
            if (AfterLogon != null)
                foreach (EventHandler handler in AfterLogon.GetInvocationList())
                {
                    try { handler(this, EventArgs.Empty); }
                    catch (Exception ex) { Console.WriteLine(handler.Method.DeclaringType.FullName + ".AfterLogon: " + ex.Message); }
                }
            UIContactManager.ShowDetailView();
        }

        /// <summary>Raises BeforeLogoff and closes the database.</summary>
        /// <summary>The database (.pad) file the application opens: the one of the last Logon.</summary>
        public string PADFileToOpen { get; set; }

        public void Logoff()
        {
            if (BeforeLogoff != null) BeforeLogoff(this, EventArgs.Empty);
            ActFramework.LogOff();
            SetView(null);
            if (AfterLogoff != null) AfterLogoff(this, EventArgs.Empty);
        }

        private static T First<T>(List<T> list) where T : class { return list.Count > 0 ? list[0] : null; }

        /// <summary>Makes a lookup current (null: all contacts) and shows its contacts.</summary>
        internal void SetContactLookup(Act.Framework.Lookups.ContactLookup lookup)
        {
            if (lookup == null)
            {
                ApplicationState.CurrentContactQuery = new UILookupManager.SimpleContactQuery();
                ApplicationState.CurrentContactList = ActFramework.Contacts.GetAll();
            }
            else
            {
                ApplicationState.CurrentContactQuery = lookup;
                ApplicationState.CurrentContactList = lookup.Run(ActFramework);
            }
            if (ApplicationState.CurrentContactList.Count > 0) ApplicationState.CurrentContact = ApplicationState.CurrentContactList.Items[0];
            if (CurrentView != null) UIContactManager.ShowListView();
        }

        /// <summary>Shows a view by the name of its ACT! interface; raises ViewLoaded and CurrentViewChanged.</summary>
        internal void ShowView(string viewName)
        {
            ActView view;
            if (views.TryGetValue(viewName, out view)) view.ShowRecords(this);
            else views[viewName] = view = new ActView(this, viewName);
            if (CurrentView != null && ViewUnloaded != null)
                foreach (ViewEventHandler handler in ViewUnloaded.GetInvocationList())
                    try { handler(this, new ViewEventArgs(CurrentView)); }
                    catch (Exception ex) { Console.WriteLine(handler.Method.DeclaringType.FullName + ".ViewUnloaded: " + ex.Message); }
            SetView(view);
            if (ViewLoaded != null)
                foreach (ViewEventHandler handler in ViewLoaded.GetInvocationList())
                    try { handler(this, new ViewEventArgs(view)); }
                    catch (Exception ex) { Console.WriteLine(handler.Method.DeclaringType.FullName + ".ViewLoaded: " + ex.Message); }
            if (CurrentViewChanged != null)
                foreach (EventHandler handler in CurrentViewChanged.GetInvocationList())
                    try { handler(this, EventArgs.Empty); }
                    catch (Exception ex) { Console.WriteLine(handler.Method.DeclaringType.FullName + ".CurrentViewChanged: " + ex.Message); }
        }

        private void SetView(ActView view)
        {
            viewPanel.Controls.Clear();
            if (view == null)
            {
                foreach (ActView kept in views.Values) kept.Dispose();
                views.Clear();
            }
            CurrentView = view;
            if (view != null) viewPanel.Controls.Add(view);
            BuildMenus();
        }

        /// <summary>Shows the named view again from the records (when it is the current one).</summary>
        public void RefreshView(string viewName)
        {
            if (CurrentView != null && viewName == CurrentViewName) CurrentView.ShowRecords(this);
        }

        /// <summary>Shows the current view again from the records.</summary>
        public void RefreshLoadedViews()
        {
            if (CurrentView != null) RefreshView(CurrentViewName);
        }
    }
}
