/*
 * Plugs an AI side panel, a lookup strip, a tools menu and toolbar buttons into the Act desktop
 * client, and removes them again on logoff or unload. OnLoad only sets up UI libraries and
 * subscribes to host events. The per-session setup happens in HostApplicationAfterLogon: it
 * creates the preferences store, fills default preferences, resolves the registration mode, builds
 * the menus and panels, and only then sets _isDatabaseSessionActive. View, layout and command
 * handlers check that flag and ProductMode, and return quietly until the session is ready or while
 * the mode is NotSet. Preferences, the injected panels and the event subscriptions are shared
 * fields that CleanupDatabaseSession and OnUnLoad undo step by step, with each step wrapped so
 * that one failure does not stop the rest.
 */
using Act.Framework;
using Act.UI;
using Act.UI.Core;
using Act.UI.LayoutDesigner;
using Gallanex.AI.Common;
using Gallanex.AI.UI.forms;
using Gallanex.AI.UI.Helpers;
using Gallanex.AI.UI.helpers;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Windows.Forms;
using System.Xml.Linq;

namespace Gallanex.AI.UI
{
    /// <summary>
    /// Implements IPlugin. OnLoad and OnUnLoad are the public lifecycle entry points, and most
    /// other members are reached from the host events those two subscribe to.
    /// </summary>
    public class AIAU : IPlugin
    {
        /// <summary>
        /// Static event hub, so any form can announce a preference change without holding a
        /// reference to this plugin instance. Because the event is static, a subscriber stays
        /// reachable until it unsubscribes, which is why both AiMenuTearDown and OnUnLoad remove
        /// PreferencesEvents_PreferencesChanged.
        /// </summary>
        public static class PreferencesEvents
        {
            public static event EventHandler PreferencesChanged;
            /// <summary>
            /// Raises the event with a null sender and empty args. The null-conditional invoke
            /// makes it a no-op when nobody is subscribed.
            /// </summary>
            public static void RaisePreferencesChanged() => PreferencesChanged?.Invoke(null, EventArgs.Empty);
        }
        #region DECLARATIONS
        /// <summary>
        /// Fixed at ACT, and nothing in this class reassigns it, so the ACT-only branches in
        /// AiMenuBuildUp and LoadAILayoutContactDetails always run.
        /// </summary>
        private GallanexEnumorators.PluginMode PluginMode = GallanexEnumorators.PluginMode.ACT;
        /// <summary>
        /// Only a starting value. CheckRegistration overwrites it on every call, and any value
        /// other than WindowsClient moves the registration data into the user's roaming profile.
        /// </summary>
        private GallanexEnumorators.SessionType SessionType = GallanexEnumorators.SessionType.WindowsClient;

        /// <summary>
        /// Set in OnLoad and cleared to null in OnUnLoad. Many methods dereference it without a
        /// null check, so nothing in this class should run after unload.
        /// </summary>
        internal ActApplication HostApplication;
        /// <summary>
        /// Re-read from HostApplication at each logon, because the logged-on state and the current
        /// database belong to one session.
        /// </summary>
        internal ActFramework HostFramework;
        /// <summary>
        /// These three properties return fixed literal strings on every read.
        /// </summary>
        public string PluginName { get { return "PluginName"; } }
        public string PluginVersion { get { return "PluginVersion"; } }
        public string PluginDescription { get { return "PluginDescription"; } }

        //aiau url
        internal string AIAU_urn_ToolBar = "act-ui://com.act/application/menu/tools/GallanexUI";
        private bool ToolBarContact = false;

        /// <summary>
        /// Right-docked container for the detail AI panel. AiPanelTearDown disposes it and assigns
        /// a fresh Panel, so the field is not left null or disposed between sessions.
        /// </summary>
        internal Panel pnlContactDetails = new Panel();
        /// <summary>
        /// Splitter that pairs with pnlContactDetails. Teardown also replaces it with a new
        /// instance after its SplitterMoved handler is removed.
        /// </summary>
        internal Splitter pnlContactDetailsSplitter = new Splitter();

        /// <summary>
        /// Top-docked container for the lookup panel on the contact list view. Teardown recreates
        /// it in the same way as pnlContactDetails.
        /// </summary>
        internal Panel pnlContactList = new Panel();
        internal Splitter pnlContactListSplitter = new Splitter();

        /// <summary>
        /// Holds the result of the last CheckRegistration: Unknown when only the mode query fails,
        /// NotSet after any other failure there. NotSet makes the view, layout and report-menu
        /// handlers return early.
        /// </summary>
        private GallanexEnumorators.ProductMode ProductMode;

        /// <summary>
        /// Makes HostApplication_ViewLoaded load the contact detail layout only once per session.
        /// It is reset at logon, in CleanupDatabaseSession and in AiPanelTearDown.
        /// </summary>
        bool ContactViewLoaded = false;

        /// <summary>
        /// Built in CheckRegistration and passed to frmAbout. It is null between sessions.
        /// </summary>
        RegistrationAI Registration;

        /// <summary>
        /// Created anew at each logon and set to null by CleanupDatabaseSession and OnUnLoad. Code
        /// that reads it runs behind the _isDatabaseSessionActive check or from controls whose
        /// handlers teardown removes, because a null here would throw.
        /// </summary>
        PreferencesAI Preferences;

        /// <summary>
        /// Loaded in AiMenuBuildUp and disposed on cleanup. AIAU_Image is a bitmap made from this
        /// icon and is the picture used for the toolbar button.
        /// </summary>
        Icon AIAU_icon = null;
        Image AIAU_Image = null;

        /// <summary>
        /// Detail-view AI panel. ShowAIStudioDetailsPanel creates it on first use; AiPanelTearDown
        /// removes its event handlers and then disposes it.
        /// </summary>
        internal usrStudioPanel usrAIPanelContactDetails;
        /// <summary>
        /// List-view lookup panel. ShowAIStudioListViewPanel creates it once per session and checks
        /// only whether it is null.
        /// </summary>
        internal controls.usrLookupPanel usrAIPanelContactList;

        /// <summary>
        /// Small image button pinned to the top-right of the host detail panel. It is shown
        /// whenever the AI panel is hidden, so the user can reopen it.
        /// </summary>
        internal PictureBox btnOpenPanel;

        /// <summary>
        /// Makes OnUnLoad run only once; nothing resets it.
        /// </summary>
        private bool _isUnloading = false;
        /// <summary>
        /// Set to true only at the end of a successful logon setup. Set to false at logoff, in
        /// cleanup, or when setup fails. View and layout handlers return immediately while it is
        /// false.
        /// </summary>
        private bool _isDatabaseSessionActive = false;

        /// <summary>
        /// The control whose Resize event currently keeps the open button pinned. It is tracked so
        /// the handler can be moved when the host panel changes and removed on teardown.
        /// </summary>
        private Control _openButtonHostPanel;

        /// <summary>
        /// URN of the top-level tools menu. It is also the key under which ReportsBuildMenu is
        /// registered and the prefix of the submenu URNs that AiMenuTearDown removes.
        /// </summary>
        public const string Gallanex_URN_ViewName = "act-ui://com.act/application/menu/tools/GallanexAIUI";

        /// <summary>
        /// Runs at plugin load, before any user logs on, so it only configures the UI libraries and
        /// subscribes to host events. Setup that needs the database waits for AfterLogon. OnUnLoad
        /// removes every subscription made here.
        /// </summary>
        public void OnLoad(ActApplication App)
        {
            HostApplication = App;
            HostFramework = App.ActFramework;

            //// STEP 1 – Bootstrap DevExpress (startup only)
            DevExpressBootstrap.Init();

            //// STEP 2 – DPI / Skins (cosmetic, UI thread)
            DevExpress.XtraEditors.WindowsFormsSettings.SetPerMonitorDpiAware();
            // Process-wide look-and-feel settings. The DevExpress skin chosen below applies to
            // every DevExpress control created later, including the plugin's own forms and panels.
            DevExpress.Skins.SkinManager.EnableFormSkins();
            DevExpress.Skins.SkinManager.EnableMdiFormSkins();
            System.Windows.Forms.Application.EnableVisualStyles();
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("Office 2019 Colorful");

            // Logon and logoff mark the start and end of a database session; their handlers build
            // and tear down everything that belongs to one session.
            HostApplication.AfterLogon += HostApplicationAfterLogon;
            HostApplication.BeforeLogoff += HostApplicationBeforeLogoff;

            // View and layout events also fire outside a session, which is why each of these
            // handlers first checks _isDatabaseSessionActive.
            HostApplication.ViewLoaded += HostApplication_ViewLoaded;
            HostApplication.ViewUnloaded += HostApplication_ViewUnLoaded;

            HostApplication.ApplicationState.LayoutChanged += ACTAppState_LayoutChanged;
            HostApplication.ApplicationState.LayoutChanging += ACTAppState_LayoutChanging;
            HostApplication.ApplicationState.LayoutLoaded += ACTAppState_LayoutLoaded;
            HostApplication.ApplicationState.LayoutLoading += ACTAppState_LayoutLoading;
        }
        /// <summary>
        /// Gives every preference this plugin reads a default value. A key is written only when
        /// GetValue returns an empty string, so values the user has already saved survive each
        /// logon. Preferences must already be set; HostApplicationAfterLogon creates it just before
        /// calling this. Booleans are stored as the strings "TRUE" or "FALSE" and numbers as plain
        /// strings. Any exception shows the error dialog and skips the remaining defaults.
        /// </summary>
        public void SetDefaultPreferences()
        {
            try
            {
                // Constructed before any default is written, so if its constructor throws, this
                // call writes no defaults at all.
                PromptRepository AIRepository = new PromptRepository(Preferences.PromptFileNameAndPath);
                // ShowAIStudioDetailsPanel and ShowAIStudioListViewPanel read these Visible flags,
                // so both panels start out shown.
                if (Preferences.GetValue("CurrentView.Contact_DetailView.Visible") == "")
                {
                    Preferences.SetValue("CurrentView.Contact_DetailView.Visible", "TRUE");
                }
                if (Preferences.GetValue("CurrentView.Contact_DetailView.SplitSize") == "")
                {
                    // When the detail panel is first created, 600 becomes the detail splitter's
                    // SplitPosition, which makes the right-docked AI panel 600 pixels wide.
                    Preferences.SetValue("CurrentView.Contact_DetailView.SplitSize", "600");
                }
                if (Preferences.GetValue("CurrentView.Contact_ListView.Visible") == "")
                {
                    Preferences.SetValue("CurrentView.Contact_ListView.Visible", "TRUE");
                }
                if (Preferences.GetValue("CurrentView.Contact_ListView.SplitSize") == "")
                {
                    // 100 becomes the height of the top-docked lookup strip on the contact list
                    // view, replacing the 45-pixel fallback in ShowAIStudioListViewPanel.
                    Preferences.SetValue("CurrentView.Contact_ListView.SplitSize", "100");
                }
                if (Preferences.GetValue("RESEARCH.DEFAULT.PROMPT") == "")
                {
                    // The research prompt and role are stored as plain strings, with CRLF line
                    // breaks in the role; nothing in this class reads them back.
                    Preferences.SetValue("RESEARCH.DEFAULT.PROMPT", "Give me a short overview and three action to perform");
                }
                if (Preferences.GetValue("RESEARCH.ROLE") == "")
                {
                    Preferences.SetValue("RESEARCH.ROLE", "You are a revenue-focused sales leader.\r\nSpeak in a professional executive tone.\r\nYou are NOT a programmer.\r\nYou are NOT a technical assistant.\r\n");
                }
                if (Preferences.GetValue("AIUI.CurrentMode") == "")
                {
                    // The mode is DESIGN the first time the plugin runs for this preference store.
                    Preferences.SetValue("AIUI.CurrentMode", "DESIGN");
                }

                // Each key is the table enum name plus a suffix; for example, CONTACT gives
                // "CONTACT.SEND.CONTACT". The contact itself defaults to not being sent, while
                // attached company, notes, histories, activities and opportunities default to
                // being sent.
                if (Preferences.GetValue(HelpersACTData.ACTTableName.CONTACT.ToString() + ".SEND.CONTACT") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.CONTACT.ToString() + ".SEND.CONTACT", "FALSE");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.COMPANY.ToString() + ".SEND.ATTACHED.COMPANY") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.COMPANY.ToString() + ".SEND.ATTACHED.COMPANY", "TRUE");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.NOTES.ToString() + ".SEND.ATTACHED.NOTES") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.NOTES.ToString() + ".SEND.ATTACHED.NOTES", "TRUE");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.HISTORIES.ToString() + ".SEND.ATTACHED.HISTORIES") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.HISTORIES.ToString() + ".SEND.ATTACHED.HISTORIES", "TRUE");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.ACTIVITIES.ToString() + ".SEND.ATTACHED.ACTIVITIES") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.ACTIVITIES.ToString() + ".SEND.ATTACHED.ACTIVITIES", "TRUE");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.OPPORTUNITIES.ToString() + ".SEND.ATTACHED.OPPORTUNITIES") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.OPPORTUNITIES.ToString() + ".SEND.ATTACHED.OPPORTUNITIES", "TRUE");
                }

                // Each table's shared fields are one comma-separated string. The activity list
                // uses mixed-case property names, while the other tables use upper-case names.
                if (Preferences.GetValue(HelpersACTData.ACTTableName.CONTACT.ToString() + ".FIELDS.SHARED") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.CONTACT.ToString() + ".FIELDS.SHARED", "BUSINESS_LINE1,BUSINESS_LINE2,BIRTHDATE,BUSINESS_CITY,FULLNAME,BUSINESS_COUNTRYNAME,CREATEDATE,BUSINESS_EMAIL,EDITDATE,HOME_LINE1,HOME_LINE2,HOME_CITY,HOME_COUNTRYNAME,HOME_LATITUDE,HOME_LONGITUDE,HOME_PHONE,HOME_STATE,HOME_POSTALCODE,CATEGORY,LASTATTEMPTDATE,LASTEMAILDATE,EDITUSERNAME,LASTMEETDATE,LASTNAME,LASTREACHDATE,LASTRESULTS,BUSINESS_LATITUDE,BUSINESS_LONGITUDE,MOBILE_PHONE,CREATEUSERNAME,MANAGERUSERNAME,SALUTATION,BUSINESS_STATE,JOBTITLE,CONTACTWEBADDRESS,BUSINESS_POSTALCODE");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.COMPANY.ToString() + ".FIELDS.SHARED") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.COMPANY.ToString() + ".FIELDS.SHARED", "BUSINESS_LINE1,BUSINESS_LINE2,BILLING_LINE1,BILLING_LINE2,BILLING_CITY,BILLING_COUNTRYNAME,BILLING_LATITUDE,BILLING_LONGITUDE,BILLING_STATE,BILLING_POSTALCODE,BUSINESS_CITY,NAME,DESCRIPTION,BUSINESS_COUNTRYNAME,DIVISION,CATEGORY,INDUSTRY,EDITUSERNAME,BUSINESS_LATITUDE,BUSINESS_LONGITUDE,BUSINESS_PHONE,CREATEUSERNAME,MANAGERUSERNAME,REGION,SHIPPING_LINE1,SHIPPING_LINE2,SHIPPING_LINE3,SHIPPING_CITY,SHIPPING_COUNTRYNAME,SHIPPING_LATITUDE,SHIPPING_LONGITUDE,SHIPPING_STATE,SHIPPING_POSTALCODE,BUSINESS_STATE,TERRITORY,WEBADDRESS,BUSINESS_POSTALCODE");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.OPPORTUNITIES.ToString() + ".FIELDS.SHARED") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.OPPORTUNITIES.ToString() + ".FIELDS.SHARED", "ACCESS_LEVEL,ACTUALCLOSEDATE,ASSOCIATED_WITH,COMPANY,COMPETITOR,CONTACT,DAYSINSTAGE,DAYSOPEN,EDITDATE,ESTIMATEDCLOSEDATE,GROSSMARGINAMT,EDITUSERNAME,OPENDATE,NAME,PROBABILITYPCT,PROCESS,PRODUCT,CLOSEREASON,CREATEUSERNAME,MANAGERUSERNAME,SOURCE,STAGE,STAGESTARTDATE,STATUSNUM,TOTALEXTENDEDAMT,WEIGHTEDAMT");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.NOTES.ToString() + ".FIELDS.SHARED") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.NOTES.ToString() + ".FIELDS.SHARED", "NOTECONTACTS,CREATEDATE,NAME,DISPLAYDATE,EDITDATE,NAME,NAME,NOTETEXT,DISPLAYDATE");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.HISTORIES.ToString() + ".FIELDS.SHARED") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.HISTORIES.ToString() + ".FIELDS.SHARED", "CONTACTCOMPANY,HISTORYCONTACTS,CREATEDATE,STARTTIME,DISPLAYNAME,DETAILS,DURATION,EDITDATE,ENDTIME,ENDTIME,DISPLAYNAME,NAME,REGARDING,NAME,STARTTIME,NAME");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.ACTIVITIES.ToString() + ".FIELDS.SHARED") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.ACTIVITIES.ToString() + ".FIELDS.SHARED", "CreateDate,Details,Duration,DurationValue,EditDate,EndTime,EventName,OccurDate,OccurEndDate,OccurEndTime,OccurTime,Priority,PriorityName,Regarding,ScheduledBy,ScheduledFor,StartTime,Type,TypeName");
                }

                // Look-back windows, in days, for attached notes, histories, activities and
                // opportunities; all default to 30.
                if (Preferences.GetValue(HelpersACTData.ACTTableName.NOTES.ToString() + ".SEND.ATTACHED.NOTES.DAYSINPAST") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.NOTES.ToString() + ".SEND.ATTACHED.NOTES.DAYSINPAST", "30");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.HISTORIES.ToString() + ".SEND.ATTACHED.HISTORIES.DAYSINPAST") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.HISTORIES.ToString() + ".SEND.ATTACHED.HISTORIES.DAYSINPAST", "30");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.ACTIVITIES.ToString() + ".SEND.ATTACHED.ACTIVITIES.DAYSINPAST") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.ACTIVITIES.ToString() + ".SEND.ATTACHED.ACTIVITIES.DAYSINPAST", "30");
                }
                if (Preferences.GetValue(HelpersACTData.ACTTableName.OPPORTUNITIES.ToString() + ".SEND.ATTACHED.OPPORTUNITIES.DAYSINPAST") == "")
                {
                    Preferences.SetValue(HelpersACTData.ACTTableName.OPPORTUNITIES.ToString() + ".SEND.ATTACHED.OPPORTUNITIES.DAYSINPAST", "30");
                }

            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// Makes sure the open button exists on the given host panel, stays pinned to its top-right
        /// corner on resize, and is visible only while the AI panel is hidden.
        /// LoadAILayoutContactDetails calls it every time the detail layout loads, so each step can
        /// safely repeat. The Resize handler is moved rather than added again, and the button is
        /// created only when it is missing or disposed.
        /// </summary>
        private void AttachTheOpenButton(Control panelDetails)
        {
            if (panelDetails == null) return;

            // watch host resize once
            if (!ReferenceEquals(_openButtonHostPanel, panelDetails))
            {
                // Unhooks the previous host first, so a replaced host panel no longer holds a
                // handler that points at this plugin.
                if (_openButtonHostPanel != null)
                    _openButtonHostPanel.Resize -= OpenButtonHostPanel_Resize;

                _openButtonHostPanel = panelDetails;
                _openButtonHostPanel.Resize += OpenButtonHostPanel_Resize;
            }

            // create once, pinned top-right of host panel
            if (btnOpenPanel == null || btnOpenPanel.IsDisposed)
            {
                // A 32x32 image scaled to fit. The Top|Right anchor lets WinForms keep it at the
                // right edge between explicit repositions.
                btnOpenPanel = new PictureBox
                {
                    Size = new Size(32, 32),
                    Image = helpers.ResourceLoader.GetBitmap("ArrowOpen"),
                    SizeMode = PictureBoxSizeMode.Zoom,
                    Cursor = Cursors.Hand,
                    Anchor = AnchorStyles.Top | AnchorStyles.Right
                };
                // Clicking goes to the same ToggleAIPanel as the toolbar command.
                btnOpenPanel.Click += BtnOpen_Click;
                // The button joins the host panel's controls only when it is newly created.
                panelDetails.Controls.Add(btnOpenPanel);
            }

            // always place on top in the host panel
            PositionOpenButton(panelDetails);

            // visibility rule
            btnOpenPanel.Visible = (usrAIPanelContactDetails == null || !usrAIPanelContactDetails.Visible);
        }

        /// <summary>
        /// The sender is the host panel. A sender that is not a Control becomes null, and
        /// PositionOpenButton ignores it.
        /// </summary>
        private void OpenButtonHostPanel_Resize(object sender, EventArgs e)
        {
            // keep it pinned when host area resizes
            PositionOpenButton(sender as Control);
        }

        /// <summary>
        /// Places the button 5 pixels in from the top and right edges. For example, with an
        /// 800-pixel-wide host and the 32-pixel button, x = 800 - 32 - 5 = 763 and y = 5. Does
        /// nothing if either control is missing or the button is disposed.
        /// </summary>
        private void PositionOpenButton(Control panelDetails)
        {
            if (panelDetails == null) return;
            if (btnOpenPanel == null || btnOpenPanel.IsDisposed) return;

            // top-right inside host panel
            btnOpenPanel.Location = new Point(panelDetails.Width - btnOpenPanel.Width - 5, 5);
        }

        /// <summary>
        /// Builds the session state in a fixed order. Preferences come first, so the defaults
        /// exist. Registration comes next, so ProductMode is known. Menus and panels follow, and
        /// only then is _isDatabaseSessionActive set. A preference failure is shown but does not
        /// stop the later steps. A failure in the later steps leaves the flag false, so the view
        /// and layout handlers stay inactive.
        /// </summary>
        private void HostApplicationAfterLogon(object Sender, EventArgs e)
        {
            // Reset first, so handlers that fire during setup do nothing and the detail layout
            // loads again for this session.
            ContactViewLoaded = false;
            _isDatabaseSessionActive = false;
            try
            {
                HostFramework = HostApplication.ActFramework;
                try
                {
                    // ExtraFolder stays empty unless the framework reports a logged-on user. In
                    // that case the workgroup supplemental-file path becomes the second folder
                    // passed to PreferencesAI.
                    string ExtraFolder = string.Empty;
                    string CurrentDatabase = "_Startup";
                    if (HostFramework != null)
                    {
                        if (HostFramework.IsLoggedOn)
                        {
                            ExtraFolder = HostFramework.SupplementalFileManager.Workgroup.Path.ToString();
                            CurrentDatabase = HostFramework.CurrentDatabase;
                        }
                    }
                    // The base folder is the machine-wide CommonApplicationData folder, for
                    // example C:\ProgramData on Windows.
                    Preferences = new PreferencesAI(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), ExtraFolder);

                    SetDefaultPreferences();
                }
                catch (Exception ex)
                {
                    frmAiError frmError = new frmAiError(ex);
                    frmError.ShowDialog();
                }

                CheckRegistration();
                AiMenuBuildUp();
                AiPanelBuildUp();
                _isDatabaseSessionActive = true;

            }
            catch (Exception ex)
            {
                // Clearing the flag here keeps a half-built session from reacting to view or
                // layout events.
                _isDatabaseSessionActive = false;
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// Saves the top splitter's SplitPosition, which is the lookup strip's height. It uses the
        /// invariant culture so that ShowAIStudioListViewPanel can parse the value back with
        /// InvariantCulture.
        /// </summary>
        private void PnlContactListSplitter_SplitterMoved(object sender, EventArgs e)
        {
            var splitter = sender as Splitter;
            if (splitter == null) return;
            Preferences.SetValue("CurrentView.Contact_ListView.SplitSize", splitter.SplitPosition.ToString(CultureInfo.InvariantCulture));
        }
        /// <summary>
        /// Saves the current width of the right-docked AI panel as the detail split size.
        /// ShowAIStudioDetailsPanel applies it to SplitPosition the next time it creates the panel.
        /// </summary>
        private void PnlContactDetailsSplitter_SplitterMoved(object sender, EventArgs e)
        {
            var splitter = sender as Splitter;
            if (splitter == null) return;
            Preferences.SetValue("CurrentView.Contact_DetailView.SplitSize",  pnlContactDetails.Width.ToString(CultureInfo.InvariantCulture));
        }
        /// <summary>
        /// Runs the report file chosen from the Reports submenu. Blank paths are ignored, and
        /// report errors go to the error dialog instead of propagating into the host menu.
        /// </summary>
        private void MenuCommandDispatcher(string reportPath)
        {
            if (string.IsNullOrWhiteSpace(reportPath))
                return;

            try
            {
                helpers.Report.Run(HostApplication, HostFramework, Preferences, reportPath);
            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// Clears the session flag before cleanup, so view and layout events raised while panels
        /// are being removed return immediately.
        /// </summary>
        private void HostApplicationBeforeLogoff(object Sender, EventArgs e)
        {
            try
            {
                _isDatabaseSessionActive = false;
                CleanupDatabaseSession();
            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// Final teardown when the plugin unloads, in this order: session cleanup, host event
        /// unsubscription, static handlers, cached images, then dropping the host references. Each
        /// step swallows its own exceptions so the later steps still run.
        /// </summary>
        public void OnUnLoad()
        {
            if (_isUnloading) return;
            _isUnloading = true;

            try
            {
                // Best effort cleanup; never let unload crash
                try { CleanupDatabaseSession(); } catch { }

                // Unsubscribe host events we control (so we don't keep references)
                try
                {
                    // HostApplication is null here only if OnLoad never ran.
                    if (HostApplication != null)
                    {
                        HostApplication.AfterLogon -= HostApplicationAfterLogon;
                        HostApplication.BeforeLogoff -= HostApplicationBeforeLogoff;

                        HostApplication.ViewLoaded -= HostApplication_ViewLoaded;
                        HostApplication.ViewUnloaded -= HostApplication_ViewUnLoaded;
                        // CurrentViewChanged was subscribed in AiMenuBuildUp, not in OnLoad.
                        // Removing a handler that is not attached has no effect for C# events.
                        HostApplication.CurrentViewChanged -= HostApplication_CurrentViewChanged;

                        if (HostApplication.ApplicationState != null)
                        {
                            HostApplication.ApplicationState.LayoutChanged -= ACTAppState_LayoutChanged;
                            HostApplication.ApplicationState.LayoutChanging -= ACTAppState_LayoutChanging;
                            HostApplication.ApplicationState.LayoutLoaded -= ACTAppState_LayoutLoaded;
                            HostApplication.ApplicationState.LayoutLoading -= ACTAppState_LayoutLoading;
                        }
                    }
                }
                catch { }

                // Unsubscribe static/global handlers
                try { AIAU.PreferencesEvents.PreferencesChanged -= PreferencesEvents_PreferencesChanged; } catch { }
                // This static event is subscribed when the detail panel is created. It must be
                // removed, or the static event would keep this instance reachable.
                try { helpers.Report.OpenSettings -= OpenSetting; } catch { }

                // Unsubscribe host panel resize if we attached it
                try
                {
                    if (_openButtonHostPanel != null)
                    {
                        _openButtonHostPanel.Resize -= OpenButtonHostPanel_Resize;
                        _openButtonHostPanel = null;
                    }
                }
                catch { }

                // Dispose any cached images/icons
                try
                {
                    // Repeats the image disposal from CleanupDatabaseSession. The null checks turn
                    // this second pass into a no-op when cleanup has already run.
                    if (AIAU_Image != null)
                    {
                        AIAU_Image.Dispose();
                        AIAU_Image = null;
                    }
                }
                catch { }

                try
                {
                    if (AIAU_icon != null)
                    {
                        AIAU_icon.Dispose();
                        AIAU_icon = null;
                    }
                }
                catch { }

                // The references are dropped last, so the host and framework objects are not kept
                // alive by this instance.
                Preferences = null;
                Registration = null;
                HostFramework = null;
                HostApplication = null;
            }
            catch
            {
                // swallow unload errors (host is going away)
            }
        }
        /// <summary>
        /// Undoes a session in roughly the reverse order of logon setup. Layout artifacts go first,
        /// because RemoveAILayout still needs Preferences and the host view; then panels, then
        /// menus, then cached images and per-session objects. It runs at logoff and again from
        /// OnUnLoad, so every step is wrapped or null-checked and can run a second time.
        /// </summary>
        private void CleanupDatabaseSession()
        {
            // Cleared first, including when OnUnLoad calls this without a logoff, so handlers stop
            // reacting before controls are removed.
            _isDatabaseSessionActive = false;

            // 1) remove layout-injected artifacts from the current view
            try { RemoveAILayout(); } catch { }

            // 2) remove UI panels created by this plugin
            try { AiPanelTearDown(); } catch { }

            // 3) remove menu / toolbar hooks created by this plugin
            try { AiMenuTearDown(); } catch { }

            // 4) null out per-session objects so nothing leaks/touches host later
            try
            {
                if (AIAU_Image != null)
                {
                    AIAU_Image.Dispose();
                    AIAU_Image = null;
                }

                if (AIAU_icon != null)
                {
                    AIAU_icon.Dispose();
                    AIAU_icon = null;
                }
            }
            catch { }

            Preferences = null;
            Registration = null;
            // Cleared so a later session loads the detail layout again.
            ContactViewLoaded = false;
        }
        private void PreferencesEvents_PreferencesChanged(object sender, EventArgs e)
        {
            try
            {
            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// Removes the top menu and its three submenu items by URN, then detaches the view-change
        /// and preference-change handlers that AiMenuBuildUp attached.
        /// </summary>
        private void AiMenuTearDown()
        {
            try
            {
                // Remove our top-level menu
                helpers.HelpersACTAPPFunctions.RemoveMenuTop(Gallanex_URN_ViewName, HostApplication);

                // Remove each submenu/item that we inserted
                helpers.HelpersACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/GallanexAIUI/EditReports", HostApplication);
                helpers.HelpersACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/GallanexAIUI/About", HostApplication);
                helpers.HelpersACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/GallanexAIUI/Reports", HostApplication);

                // --- Unsubscribe event handlers we attached (prevents ghost hooks) ---
                HostApplication.CurrentViewChanged -= HostApplication_CurrentViewChanged;

                //// preference-change hook
                AIAU.PreferencesEvents.PreferencesChanged -= PreferencesEvents_PreferencesChanged;
            }
            catch (Exception)
            {
                // no UI alerts here; unload must be silent and not break the host
            }
        }
        /// <summary>
        /// Loads the embedded icon, adds the top-level menu and its items, registers
        /// ReportsBuildMenu under the top menu URN, and subscribes to view and preference changes.
        /// The icon must load first, because AIAU_Image is made from it here and
        /// HostApplication_CurrentViewChanged also uses it as the toolbar picture. An exception
        /// anywhere skips the remaining steps without any message.
        /// </summary>
        private void AiMenuBuildUp()
        {
            try
            {
                // Add our top-level menu item
                AIAU_icon = helpers.Images.GetEmbeddedIcon("Gallanex.AI.UI.images.Gallanex.UI.ImpactAI.ico");
                // ToBitmap makes a separate bitmap, which is why cleanup disposes the icon and the
                // image separately.
                AIAU_Image = AIAU_icon.ToBitmap();

                string topLevelMenuLable = $"Impact Studio";
                helpers.HelpersACTAPPFunctions.AddMenuTop(
                    Gallanex_URN_ViewName,     // URN
                    topLevelMenuLable,       // Where it will appear
                    null,
                    HostApplication,               // Needed to extend Act menus
                    AIAU_icon                         // Embedded icon
                );

                // Add menu items
                if (PluginMode == GallanexEnumorators.PluginMode.ACT)
                {
                    // Run Report is added without a handler. Its entries are submenu items that
                    // ReportsBuildMenu fills in.
                    helpers.HelpersACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/GallanexAIUI/Reports", "Run Report", null, HostApplication);
                }
                // The About item calls the OpenAbout(string) overload, which always opens the
                // dialog on index 0.
                helpers.HelpersACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/GallanexAIUI/About", "About", OpenAbout, HostApplication, icon: AIAU_icon);

                // ReportsBuildMenu is registered under the top menu's URN, so the report list is
                // rebuilt whenever that command fires and picks up .repx files added since the
                // last build.
                HostApplication.RegisterCommand(Gallanex_URN_ViewName, ReportsBuildMenu, RegisterType.Menu);

                // Hook into view changes (e.g. switching between tabs or record views)
                HostApplication.CurrentViewChanged += HostApplication_CurrentViewChanged;

                // Subscribe to Preferences Changed
                AIAU.PreferencesEvents.PreferencesChanged += PreferencesEvents_PreferencesChanged;
            }
            catch (Exception)
            {
            }
        }
        private void AiPanelBuildUp()
        {
            try
            {

            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// Removes every control the plugin injected into host views, using small independent try
        /// blocks so one failure does not leave the rest attached. Event handlers are detached
        /// before Dispose, so disposed controls cannot call back into this plugin. Containers are
        /// replaced with fresh Panel and Splitter instances instead of being set to null, because
        /// ShowAIStudioDetailsPanel and ShowAIStudioListViewPanel configure these fields without
        /// creating them.
        /// </summary>
        private void AiPanelTearDown()
        {
            try
            {
                // ---- Detail panel teardown ----
                if (usrAIPanelContactDetails != null)
                {
                    usrAIPanelContactDetails.DesignerClicked -= Panel_DesignerClicked;
                    usrAIPanelContactDetails.DesignerClosed -= Overlay_DesignerClosed;
                    usrAIPanelContactDetails.PanelClosed -= UsrAIPanel_PanelClosed;
                    usrAIPanelContactDetails.OpenSettings -= OpenSetting;

                    usrAIPanelContactDetails.Dispose();
                    usrAIPanelContactDetails = null;
                }
            }
            catch { }

            try
            {
                if (usrAIPanelContactList != null)
                {
                    usrAIPanelContactList.Dispose();
                    usrAIPanelContactList = null;
                }
            }
            catch { }

            // helpers.Report is subscribed statically, so unsubscribe here
            try { helpers.Report.OpenSettings -= OpenSetting; } catch { }

            try
            {
                pnlContactDetailsSplitter.SplitterMoved -= PnlContactDetailsSplitter_SplitterMoved;
                pnlContactListSplitter.SplitterMoved -= PnlContactListSplitter_SplitterMoved;
            }
            catch { }

            try
            {
                if (btnOpenPanel != null)
                {
                    btnOpenPanel.Click -= BtnOpen_Click;

                    // Takes the button out of the host panel's control tree before disposing it,
                    // so the host no longer lists it as a child.
                    if (btnOpenPanel.Parent != null)
                        btnOpenPanel.Parent.Controls.Remove(btnOpenPanel);

                    btnOpenPanel.Dispose();
                    btnOpenPanel = null;
                }
            }
            catch { }

            try
            {
                // Remove the injected UI from its parents, then dispose it
                if (pnlContactDetails != null)
                {
                    // Each container is removed from its host parent first, then emptied, disposed
                    // and replaced, ready for the next session.
                    if (pnlContactDetails.Parent != null) pnlContactDetails.Parent.Controls.Remove(pnlContactDetails);
                    pnlContactDetails.Controls.Clear();
                    pnlContactDetails.Dispose();
                    pnlContactDetails = new Panel();
                }

                if (pnlContactDetailsSplitter != null)
                {
                    if (pnlContactDetailsSplitter.Parent != null) pnlContactDetailsSplitter.Parent.Controls.Remove(pnlContactDetailsSplitter);
                    pnlContactDetailsSplitter.Dispose();
                    pnlContactDetailsSplitter = new Splitter();
                }

                if (pnlContactList != null)
                {
                    if (pnlContactList.Parent != null) pnlContactList.Parent.Controls.Remove(pnlContactList);
                    pnlContactList.Controls.Clear();
                    pnlContactList.Dispose();
                    pnlContactList = new Panel();
                }

                if (pnlContactListSplitter != null)
                {
                    if (pnlContactListSplitter.Parent != null) pnlContactListSplitter.Parent.Controls.Remove(pnlContactListSplitter);
                    pnlContactListSplitter.Dispose();
                    pnlContactListSplitter = new Splitter();
                }
            }
            catch { }

            try
            {
                if (_openButtonHostPanel != null)
                {
                    _openButtonHostPanel.Resize -= OpenButtonHostPanel_Resize;
                    _openButtonHostPanel = null;
                }
            }
            catch { }

            // Cleared so the next ViewLoaded of the contact detail view rebuilds the layout.
            ContactViewLoaded = false;
        }
        /// <summary>
        /// Passed as a callback to both panels, so they can re-run CheckRegistration and read the
        /// updated ProductMode without holding a reference to this class.
        /// </summary>
        private GallanexEnumorators.ProductMode RefreshRegistrationMode()
        {
            CheckRegistration();
            return ProductMode;
        }
        /// <summary>
        /// Builds RegistrationAI from fixed product strings, the plugin's file version and a data
        /// folder chosen by session type, then asks it for the product mode. HostFramework must be
        /// logged on, because this reads the current user's own contact record. The two failure
        /// levels stay separate: a failing mode query gives ProductMode.Unknown, while any other
        /// exception shows the error dialog and gives NotSet, which turns off the view handlers.
        /// </summary>
        private void CheckRegistration()
        {
            try
            {
                // AI Button
                string DesignerCommand = "DCIMP8AI";
                string DesignerTitle = "Impact Studio";
                string DesignerFileName = "dchAI.drv";
                string _SubscriptionSvcName = "Impact Studio";
                string _SubscriptionPublisherName = "https://www.publisher.example";

                // The version and the app name both come from the calling assembly's file. The app
                // name is the file name without its extension, and it also keys the registration
                // data and trial marker paths.
                string _PluginVersion = FileVersionInfo.GetVersionInfo(
                                  Assembly.GetCallingAssembly().Location).FileVersion.ToString();

                string RegistrationAppName = Path.GetFileNameWithoutExtension(Assembly.GetCallingAssembly().Location);
                string RegDataPathPlain = RegistrationAI.GetRegistrationDataPath(RegistrationAppName);
                string _TrialPlain = RegistrationAI.GetRegTrialMarkerNameAndPath(RegistrationAppName);

                try
                {
                    // Session-type detection falls back in two stages. If detection throws,
                    // IsWindowsServer decides between server and client; if that also throws,
                    // WindowsServer is assumed, which selects the per-user storage below. The
                    // first exception is still shown.
                    SessionType = HelpersSessionEnvironment.GetSessionType();
                }
                catch (Exception ex)
                {
                    try
                    {
                        SessionType = HelpersSessionEnvironment.IsWindowsServer()
                            ? GallanexEnumorators.SessionType.WindowsServer
                            : GallanexEnumorators.SessionType.WindowsClient;
                    }
                    catch
                    {
                        SessionType = GallanexEnumorators.SessionType.WindowsServer;
                    }

                    using (frmAiError frmError = new frmAiError(ex)) { frmError.ShowDialog(); }
                }

                // A plain Windows client uses the LocalMachine data protection scope and the
                // default data path. Any other session type switches to a folder under the user's
                // roaming ApplicationData and passes the CurrentUser scope, so users who share one
                // machine get separate registration data.
                DataProtectionScope scope = DataProtectionScope.LocalMachine;
                if (SessionType != GallanexEnumorators.SessionType.WindowsClient)
                {
                    RegDataPathPlain = Path.Combine(
                        Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                        GallanexEnumorators.GallanexSupportFolder, RegistrationAppName
                    );

                    scope = DataProtectionScope.CurrentUser;
                }

                // Created up front, so RegistrationAI always receives an existing folder.
                if (!Directory.Exists(RegDataPathPlain))
                {
                    Directory.CreateDirectory(RegDataPathPlain);
                }


                // GetMyRecord supplies the logged-on user's own contact record, which requires an
                // active logon.
                Registration = new RegistrationAI(HostFramework.Contacts.GetMyRecord(), PluginMode,
                                                                                         DesignerCommand,
                                                                                         _PluginVersion,
                                                                                         DesignerTitle,
                                                                                         RegistrationAppName,
                                                                                         DesignerFileName,
                                                                                         _SubscriptionSvcName,
                                                                                         _SubscriptionPublisherName,
                                                                                         RegDataPathPlain,
                                                                                         _TrialPlain,
                                                                                         scope);
                try
                {
                    ProductMode = Registration.GetRegistrationModeAI(HostApplication,true,PluginMode);
                }
                catch
                {
                    ProductMode = GallanexEnumorators.ProductMode.Unknown;
                }
            }
            catch (Exception ex)
            {
                using (frmAiError frmError = new frmAiError(ex))
                {
                    frmError.ShowDialog();
                }
                ProductMode = GallanexEnumorators.ProductMode.NotSet;
            }
        }
        /// <summary>
        /// On each view switch, shows the matching AI panel and makes sure the Open AI toolbar
        /// button is on that view's toolbar. Only the contact detail and contact list views are
        /// handled; any other view returns before the toolbar code. OpenAbout also calls this with
        /// null arguments to re-apply settings after its dialog closes, which works because sender
        /// and e are never read.
        /// </summary>
        private void HostApplication_CurrentViewChanged(object sender, EventArgs e)
        {
            if (!_isDatabaseSessionActive) return;
            // Adds an AI button to the following toolbars if they dont exist

            // Contact Detail Page: act-ui://com.act.commandbar/Contact Detail Toolbar

            // Contact List Page: act-ui://com.act.commandbar/Contact List Toolbar
            string CommandBarString = string.Empty;
            string ToolBar = string.Empty;
            try
            {
                if (HostApplication.CurrentView == null)
                {
                    return;
                }
                // NotSet means registration could not be evaluated, so no panels or buttons are
                // added.
                if (ProductMode == GallanexEnumorators.ProductMode.NotSet)
                {
                    return;
                }

                string currentViewName = HostApplication.CurrentViewName;
                switch (currentViewName)
                {
                    case "Act.UI.IContactDetailView":
                        ShowAIStudioDetailsPanel();
                        CommandBarString = "Contact Detail Toolbar";
                        ToolBar = "CONTACT_DETAIL_AI";
                        break;

                    case "Act.UI.IContactListView":
                        ShowAIStudioListViewPanel();
                        CommandBarString = "Contact List Toolbar";
                        ToolBar = "CONTACT_LIST_AI";
                        break;

                    default:
                        return;
                }
                // The toolbar step is skipped when the host has no command bar with that name.
                // Both views register the same URN with ToggleAIPanel, so the button on either
                // toolbar toggles the detail panel's preference.
                if (HostApplication.Explorer.CommandBarCollection[CommandBarString] != null)
                {
                    // The same image is passed for both image arguments of the toolbar item.
                    helpers.HelpersACTAPPFunctions.AddToolBarItem(CommandBarString, AIAU_urn_ToolBar, "Open AI", "Open AI...", AIAU_Image, AIAU_Image, HostApplication);
                    HostApplication.RegisterCommand(AIAU_urn_ToolBar, new CommandHandler(ToggleAIPanel), RegisterType.Menu);
                    HostApplication.Explorer.SetActButtonItemEnabled(AIAU_urn_ToolBar, true);
                }
            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// Stores the splitter's top Y coordinate under a separate ".Visible.Height" key, using the
        /// invariant culture.
        /// </summary>
        private void ImpactTopSplitter_SplitterMoved(object sender, SplitterEventArgs e)
        {
            var splitter = sender as Splitter;
            if (splitter == null)
                return;

            // store new splitter position in Preferences
            Preferences.SetValue("CurrentView.Contact_ListView.Visible.Height", splitter.Location.Y.ToString(CultureInfo.InvariantCulture));
        }
        /// <summary>
        /// Both this handler and UsrAIPanel_PanelClosed call ToggleAIPanel with an empty string,
        /// which it never reads.
        /// </summary>
        private void BtnOpen_Click(object sender, EventArgs e)
        {
            ToggleAIPanel("");
        }
        private void UsrAIPanel_PanelClosed(object sender, EventArgs e)
        {
            ToggleAIPanel("");
        }
        /// <summary>
        /// Flips the detail panel's Visible preference and updates the UI to match. The test is an
        /// exact comparison with "TRUE", so any other stored text, even "true", counts as hidden
        /// and takes the show branch. Showing goes through ShowAIStudioDetailsPanel, which creates
        /// the panel if needed, then marks it running and hides the open button. Hiding stores
        /// "FALSE", inverts the panel's current visibility, stops the panel and shows the open
        /// button.
        /// </summary>
        private void ToggleAIPanel(string command)
        {
            try
            {
                // If panel hidden → make it visible & refresh
                if (Preferences.GetValue("CurrentView.Contact_DetailView.Visible") != "TRUE")
                {
                    Preferences.SetValue("CurrentView.Contact_DetailView.Visible", "TRUE");
                    ShowAIStudioDetailsPanel();
                    usrAIPanelContactDetails.isRunning = true;
                    btnOpenPanel.Visible = false;
                }
                else
                {
                    Preferences.SetValue("CurrentView.Contact_DetailView.Visible", "FALSE");
                    if (pnlContactDetails != null)
                    {
                        pnlContactDetails.Visible = !pnlContactDetails.Visible;
                        pnlContactDetailsSplitter.Visible = pnlContactDetails.Visible;
                        if (usrAIPanelContactDetails != null) usrAIPanelContactDetails.isRunning = false;
                        if (btnOpenPanel != null) btnOpenPanel.Visible = true;
                    }
                }
            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        public void ShowAIStudioDetailsPanel()
        {
            try
            {
                // Unlike ToggleAIPanel, this check ignores letter case.
                var shouldShow = string.Equals(
                    Preferences.GetValue("CurrentView.Contact_DetailView.Visible"),
                    "TRUE",
                    StringComparison.OrdinalIgnoreCase);

                // If not enabled: just hide and exit
                if (pnlContactDetails != null)
                {
                    // Visibility is applied before the early return, so a FALSE preference also
                    // hides an already-created panel and brings back the open button.
                    pnlContactDetails.Visible = shouldShow;
                    pnlContactDetailsSplitter.Visible = shouldShow;
                    if (btnOpenPanel != null) btnOpenPanel.Visible = !shouldShow;
                }

                if (!shouldShow) return;

                Cursor.Current = Cursors.WaitCursor;

                // Looks up the host's contact detail view by name. The containers are added to its
                // Controls when the panel is first created.
                Control pnlContactDetailView = helpers.HelpersACTAPPFunctions.FindControlByName("ContactDetailView", HostApplication);

                // Splitter owned by the plugin that allows user to resize the panel
                pnlContactDetailsSplitter.Dock = DockStyle.Right;
                pnlContactDetailsSplitter.BackColor = Color.LightGray;
                pnlContactDetailsSplitter.Cursor = Cursors.VSplit;

                // Control created in single place
                pnlContactDetails.Dock = DockStyle.Right;
                pnlContactDetails.BackColor = Color.White;


                // Create Control if it doesn't exist
                if (usrAIPanelContactDetails == null || usrAIPanelContactDetails.IsDisposed)
                {
                    // ProductMode is passed as its value at creation time. The panel sees later
                    // changes only through the RefreshRegistrationMode callback.
                    usrAIPanelContactDetails = new usrStudioPanel(
                        HostApplication,
                        HostFramework,
                        Preferences,
                        ProductMode,
                        PluginMode,
                        RefreshRegistrationMode
                    )
                    {
                        Dock = DockStyle.Fill // fills parent panel
                    };

                    // Subscribed once per created panel, together with the panel events;
                    // AiPanelTearDown removes it.
                    pnlContactDetailsSplitter.SplitterMoved += PnlContactDetailsSplitter_SplitterMoved;

                    // Panel Wiring
                    usrAIPanelContactDetails.DesignerClicked += Panel_DesignerClicked;
                    usrAIPanelContactDetails.DesignerClosed += Overlay_DesignerClosed;
                    usrAIPanelContactDetails.PanelClosed += UsrAIPanel_PanelClosed;

                    pnlContactDetails.Controls.Add(usrAIPanelContactDetails);

                    // Need to subscribe to this because the report UI uses it
                    usrAIPanelContactDetails.OpenSettings += OpenSetting;
                    // helpers.Report.OpenSettings is static, so subscribing it more than once
                    // would make OpenSetting fire repeatedly. It is added only here, together with
                    // panel creation, and removed in teardown and in OnUnLoad.
                    helpers.Report.OpenSettings += OpenSetting;

                    // Add the Ai Panel to the Detail View
                    pnlContactDetailView.Controls.Add(pnlContactDetailsSplitter);
                    // In WinForms docking, the control added to the collection last docks first.
                    // The panel therefore takes the right edge, and the splitter sits just to its
                    // left, where dragging it resizes the panel.
                    pnlContactDetailView.Controls.Add(pnlContactDetails);

                    int screenDelta = Convert.ToInt32((pnlContactDetailView.Bounds.Width) * 0.4);

                    // Restore last user split size
                    try
                    {
                        var savedSize = Preferences.GetValue("CurrentView.Contact_DetailView.SplitSize");
                        // With the default "600", SplitPosition = 600 sets the right-docked panel
                        // to 600 pixels wide. Text that does not parse leaves the splitter's
                        // position unchanged.
                        if (int.TryParse(savedSize, out int size))
                        {
                            // Right dock splitter → position is computed from right edge
                            pnlContactDetailsSplitter.SplitPosition = size;
                        }

                    }
                    catch { /* ignore malformed prefs */ }

                    // Show the panel
                    pnlContactDetailsSplitter.Visible = true;
                    pnlContactDetails.Visible = true;
                    if (btnOpenPanel != null) btnOpenPanel.Visible = false;
                }

                Cursor.Current = Cursors.Default;
            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// Follows the same pattern for the contact list view. The Visible preference drives the
        /// container and splitter, and the lookup panel is created and inserted into the host list
        /// view only the first time, while usrAIPanelContactList is null. The strip's height comes
        /// from the SplitSize preference, parsed with InvariantCulture; if it does not parse, the
        /// 45-pixel fallback stays.
        /// </summary>
        public void ShowAIStudioListViewPanel()
        {
            try
            {
                var shouldShow = string.Equals(
                         Preferences.GetValue("CurrentView.Contact_ListView.Visible"),
                         "TRUE",
                         StringComparison.OrdinalIgnoreCase);

                // If not enabled: just hide and exit
                if (pnlContactList != null)
                {
                    pnlContactList.Visible = shouldShow;
                    pnlContactListSplitter.Visible = shouldShow;
                }

                if (!shouldShow) return;

                Cursor.Current = Cursors.WaitCursor;


                if (usrAIPanelContactList == null)
                {

                    // Find the Page 
                    Control pnlContactListView = helpers.HelpersACTAPPFunctions.FindControlByName("ContactListView", HostApplication);

                    // Splitter owned by the plugin that allows user to resize the panel
                    pnlContactListSplitter.Dock = DockStyle.Top;
                    pnlContactListSplitter.BackColor = Color.LightGray;
                    pnlContactListSplitter.Cursor = Cursors.HSplit;

                    // Control created in single place
                    pnlContactList.Height = 45;
                    if (int.TryParse(Preferences.GetValue("CurrentView.Contact_ListView.SplitSize"), NumberStyles.Integer, CultureInfo.InvariantCulture, out int listSize))
                    {
                        // With the default preference of "100", the strip is 100 pixels tall.
                        pnlContactList.Height = listSize;
                    }
                    pnlContactList.Dock = DockStyle.Top;
                    pnlContactList.BackColor = Color.White;

                    usrAIPanelContactList = new controls.usrLookupPanel(
                                        HostApplication,
                                        HostFramework,
                                        Preferences,
                                        ProductMode,
                                        RefreshRegistrationMode
                                    )
                    {
                        Name = "usrAIPanelContactList",
                        Dock = DockStyle.Fill,
                        Visible = shouldShow
                    };
                    pnlContactList.Controls.Add(usrAIPanelContactList);

                    // Bring the lookup panel to the front
                    pnlContactList.Controls.SetChildIndex(usrAIPanelContactList, 0);

                    pnlContactListSplitter.SplitterMoved += PnlContactListSplitter_SplitterMoved;
                    // The splitter is added before the panel, so the panel, added last, docks to
                    // the top edge first and the splitter lies directly beneath it.
                    pnlContactListView.Controls.Add(pnlContactListSplitter);
                    pnlContactListView.Controls.Add(pnlContactList);
                    pnlContactListSplitter.Visible = true;
                    pnlContactList.Visible = true;
                }
                Cursor.Current = Cursors.Default;
            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// Rebuilds the Reports submenu from the .repx files in the report preference folder. All
        /// existing subitems are removed first, so repeated runs do not stack duplicates, and then
        /// one item is added per file. Files are sorted by name without extension, ignoring case,
        /// so "b.repx" and "A.repx" appear as A then b. Each item's lambda captures its own file
        /// path, because foreach variables are per iteration, and passes it to
        /// MenuCommandDispatcher.
        /// </summary>
        private void ReportsBuildMenu(string str)
        {
            try
            {
                if (ProductMode == GallanexEnumorators.ProductMode.NotSet)
                {
                    return;
                }


                // STEP 1 — Remove previously added session items
                Act.UI.Core.CommandBarControl tools = HostApplication.Explorer.CommandBarCollection["Connected Menus"].ControlCollection["act-ui://com.act/application/menu/tools/GallanexAIUI/Reports"];
                if (tools != null)
                {
                    // Copied to a list first, because removing subitems while enumerating SubItems
                    // directly would change the collection being iterated.
                    var existingItems = tools.SubItems.Cast<Act.UI.Core.CommandBarControl>().ToList<Act.UI.Core.CommandBarControl>();

                    foreach (var item in existingItems)
                    {
                        tools.RemoveSubItem(item);
                    }
                }
                // Directory.GetFiles throws if the folder does not exist; the catch below then
                // shows the error dialog.
                var files = Directory.GetFiles(Preferences.PreferenceFolderActReports, "*.repx")
                   .OrderBy(f => Path.GetFileNameWithoutExtension(f), StringComparer.OrdinalIgnoreCase)
                   .ToList();
                // show files
                if (files.Count > 0)
                {
                    foreach (string file in files)
                    {
                        string menuItemName = Path.GetFileNameWithoutExtension(file);
                        helpers.HelpersACTAPPFunctions.AddSubMenuItem("act-ui://com.act/application/menu/tools/GallanexAIUI/Reports/" + menuItemName, menuItemName, (sender) => MenuCommandDispatcher(file), HostApplication, 0);
                    }
                }
            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// The two overloads let the same method name be attached to events declared with either
        /// handler signature. Both forward the requested index to OpenAbout. The EventArgs version
        /// casts, so it expects an OpenSettingsEventArgs instance.
        /// </summary>
        private void OpenSetting(object sender, OpenSettingsEventArgs e)
        {
            OpenAbout(e.index);
        }
        private void OpenSetting(object sender, EventArgs e)
        {
            OpenAbout(((OpenSettingsEventArgs)e).index);
        }
        /// <summary>
        /// The command string is ignored, and the dialog opens on index 0.
        /// </summary>
        public void OpenAbout(string str)
        {
            OpenAbout(0);
        }
        /// <summary>
        /// Shows the about/settings dialog modally, owned by the host window, on the index given by
        /// selectedIndex. After it closes, the view-change handler runs again, so panel visibility
        /// and toolbar buttons reflect anything the dialog changed.
        /// </summary>
        public void OpenAbout(int selectedIndex)
        {
            try
            {
                Cursor.Current = Cursors.WaitCursor;

                frmAbout frmAbout = new frmAbout(HostApplication, HostFramework, Registration, PluginMode, ProductMode, Preferences, selectedIndex);
                frmAbout.ShowDialog(HostApplication);

                // Rebuild menus to reflect any changes
                HostApplication_CurrentViewChanged(null, null);
            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }


        private void HostApplication_ViewUnLoaded(object sender, ViewEventArgs e)
        {
            if (!_isDatabaseSessionActive) return;

            try
            {
                if (ProductMode == GallanexEnumorators.ProductMode.NotSet)
                {
                    return;
                }

                switch (HostApplication.CurrentViewName)
                {
                    case "Act.UI.IContactDetailView":
                        break;

                    case "Act.UI.ICompanyDetailView":
                        break;

                    case "Act.UI.IGroupDetailView":
                        break;

                    case "Act.UI.IOpportunityDetailView":
                        break;

                    default:
                        break;
                }

            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// Adds the AI layout when a host view loads. The contact detail layout loads at most once
        /// per session because of ContactViewLoaded, while the contact list toolbars reload on
        /// every load of that view. Other view names fall through with no action.
        /// </summary>
        private void HostApplication_ViewLoaded(object sender, ViewEventArgs e)
        {
            if (!_isDatabaseSessionActive) return;
            try
            {
                if (ProductMode == GallanexEnumorators.ProductMode.NotSet)
                {
                    return;
                }

                switch (HostApplication.CurrentViewName)
                {
                    case "Act.UI.IContactDetailView":
                        // The flag is set before loading, so another ViewLoaded for this view
                        // during the load does not start a second load.
                        if (!ContactViewLoaded)
                        {
                            ContactViewLoaded = true;
                            LoadAILayoutContactDetails();
                        }
                        break;
                    case "Act.UI.IContactListView":
                        LoadAILayoutContactList();
                        break;

                    case "Act.UI.ICompanyDetailView":
                        break;

                    case "Act.UI.IGroupDetailView":
                        break;

                    case "Act.UI.IOpportunityDetailView":
                        break;

                    default:
                        break;
                }

            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        private void ACTAppState_LayoutChanged(LayoutFileInfo layoutFileInfo)
        {
            if (!_isDatabaseSessionActive) return;
            try
            {
            }
            catch (Exception ex)
            {

            }
        }
        private void ACTAppState_LayoutChanging(LayoutFileInfo layoutFileInfo, CancelEventArgs cea)
        {
            if (!_isDatabaseSessionActive) return;
            try
            {
                switch (HostApplication.CurrentViewName)
                {
                    case "Act.UI.IContactDetailView":
                        break;

                    case "Act.UI.ICompanyDetailView":
                        break;

                    case "Act.UI.IGroupDetailView":
                        break;

                    case "Act.UI.IOpportunityDetailView":
                        break;

                    default:
                        break;
                }
            }
            catch (Exception ex)
            {

            }
        }
        /// <summary>
        /// After the host loads a layout file, re-applies the AI layout for the current contact
        /// view. Unlike ViewLoaded it ignores ContactViewLoaded, so the detail layout is applied
        /// again on every layout load. The wait cursor is set before the checks and is not reset in
        /// this method.
        /// </summary>
        private void ACTAppState_LayoutLoaded(LayoutFileInfo layoutFileInfo)
        {
            if (!_isDatabaseSessionActive) return;
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (ProductMode == GallanexEnumorators.ProductMode.NotSet)
                {
                    return;
                }
                switch (HostApplication.CurrentViewName)
                {
                    case "Act.UI.IContactDetailView":
                        LoadAILayoutContactDetails();
                        break;
                    case "Act.UI.IContactListView":
                        LoadAILayoutContactList();
                        break;

                    case "Act.UI.ICompanyDetailView":
                        break;

                    case "Act.UI.IGroupDetailView":
                        break;

                    case "Act.UI.IOpportunityDetailView":
                        break;

                    default:
                        break;
                }


            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        private void ACTAppState_LayoutLoading(LayoutFileInfo layoutFileInfo)
        {
            if (!_isDatabaseSessionActive) return;
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;
            try
            {
            }
            catch (Exception ex)
            {
                frmAiError frmError = new frmAiError(ex);
                frmError.ShowDialog();
            }
        }
        /// <summary>
        /// This handler and Overlay_DesignerClosed work as a pair: the added layout is removed
        /// while the panel's designer is open and loaded again when it closes.
        /// </summary>
        private void Panel_DesignerClicked(object sender, EventArgs e)
        {
            RemoveAILayout();
        }
        private void Overlay_DesignerClosed(object sender, EventArgs e)
        {
            LoadAILayoutContactDetails();
        }

        /// <summary>
        /// Finds the host's ContactDetailView and its PanelDetail child, and returns silently if
        /// either is missing. In ACT plugin mode it loads buttons onto PanelDetail, toolbar items
        /// onto the Contact Detail Toolbar, and event hooks, all from the XML that Preferences
        /// points to. The open button is attached in every mode. Invalidate followed by Refresh
        /// makes the host repaint the new controls at once.
        /// </summary>
        public void LoadAILayoutContactDetails()
        {
            Control ctlContactDetailView = helpers.HelpersACTAPPFunctions.FindControl("ContactDetailView", HostApplication);
            if (ctlContactDetailView == null) return;

            Control panelDetails = helpers.HelpersACTAPPFunctions.FindControl("PanelDetail", ctlContactDetailView);
            if (panelDetails == null) return;

            if (PluginMode == GallanexEnumorators.PluginMode.ACT)
            {
                helpers.ActionsLayoutHelper.LoadButtonsFromXml(panelDetails, Preferences, HostApplication, HostFramework);
                helpers.ActionsLayoutHelper.LoadToolBarsFromXml(Preferences, "Contact Detail Toolbar", HostApplication, HostFramework);
                helpers.ActionsLayoutHelper.LoadEventsFromXml(Preferences, HostApplication, HostFramework);
            }

            AttachTheOpenButton(panelDetails);

            HostApplication.Invalidate();
            HostApplication.Refresh();
        }

        /// <summary>
        /// On the contact list view only toolbar items are loaded; no buttons or event hooks are
        /// added.
        /// </summary>
        public void LoadAILayoutContactList()
        {
            helpers.ActionsLayoutHelper.LoadToolBarsFromXml(Preferences, "Contact List Toolbar", HostApplication, HostFramework);
        }
        /// <summary>
        /// Finds the same two controls as LoadAILayoutContactDetails and hands PanelDetail to
        /// UnLoadAllFromXml. The open button is left in place; AiPanelTearDown removes it.
        /// </summary>
        public void RemoveAILayout()
        {
            Control ctlContactDetailView = helpers.HelpersACTAPPFunctions.FindControl("ContactDetailView", HostApplication);
            if (ctlContactDetailView == null) return;

            Control panelDetails = helpers.HelpersACTAPPFunctions.FindControl("PanelDetail", ctlContactDetailView);
            if (panelDetails == null) return;

            helpers.ActionsLayoutHelper.UnLoadAllFromXml(panelDetails, Preferences, HostApplication, HostFramework);
        }
        #endregion DECLARATIONS
    }
}
