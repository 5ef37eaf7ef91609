/*
 * Builds a tabbed about-and-settings dialog for a host application, filling its pages from
 * registration data, preferences, an action layout file and a catalogue of report layout files.
 * The constructor stores the host objects, loads each page in a fixed order, then wires the grid,
 * tab and checkbox handlers and selects the requested page. Report data flows from .repx files in
 * the preferences report folder into an XML properties file, which RefreshReportsGrid rebuilds and
 * GetAiReportTable reads back to bind the reports grid. The Autorun state of a report comes from a
 * task of the same file name in the root folder of the Windows Task Scheduler.
 */
using System;
using System.Data;
using System.Drawing;
using Gallanex.AI.UI.helpers;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraTab;
using System.Diagnostics;
using DevExpress.XtraReports.UI;
using System.Collections.Generic;
using System.IO;
using DevExpress.XtraReports.ReportDesigner;
using System.Threading.Tasks;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraEditors.Controls;
using Gallanex.AI.Reports;

namespace Gallanex.AI.UI.forms
{
	public partial class frmAbout : Form
	{
		#region "Form Propperties"
		public event EventHandler ProductKeyActivated;
		/// <summary>
		/// Defaults to AddIn, but the constructor overwrites it with the caller's value.
		/// </summary>
		public GallanexEnumorators.PluginMode PluginMode { get; set; } = GallanexEnumorators.PluginMode.AddIn;
        internal Act.UI.ActApplication HostApplication;
		internal Act.Framework.ActFramework HostFramework;
		internal PreferencesAI Preferences;
		internal RegistrationAI Registration;
		/// <summary>
		/// Starts as NotSet and is replaced in the constructor. RefreshRegistration uses it for the
		/// serial label and activate buttons, and the constructor uses it to disable panels when it
		/// is Expired.
		/// </summary>
		internal GallanexEnumorators.ProductMode ProductMode = GallanexEnumorators.ProductMode.NotSet;
		internal string tmpSelectedFieldsContact, tmpSelectedFieldsCompany, tmpSelectedFieldsGroup, tmpSelectedFieldsOpportunity, tmpSelectedFieldsNotes, tmpSelectedFieldsHistory, tmpSelectedFieldsActivity;
		PromptRepository repo;
		/// <summary>
		/// These two fonts are created once and shared by all six tab buttons.
		/// XtraTabControl1_SelectedPageChanged swaps them so that only the button for the current
		/// page shows bold.
		/// </summary>
		private readonly Font tabFontRegular = new Font("Segoe UI", 8.25f, FontStyle.Regular);
		private readonly Font tabFontBold = new Font("Segoe UI", 8.25f, FontStyle.Bold);
		private System.ComponentModel.IContainer components = null;
		private Panel pnlTop;
		private DropDownButton btnCancel;
		private DropDownButton btnOK;
		private CheckEdit chkSendContact;
		private CheckEdit chkshareAttachedCompany;
		private CheckEdit chkShareContactNotes;
		private CheckEdit chkShareContactHistories;
		private CheckEdit chkShareContactActivities;
		private CheckEdit chkShareContactOpportunities;
		private Panel pnlContactOptions;
		private DropDownButton btnSelectFieldsContactOpportunities;
		private DropDownButton btnSelectFieldsAttachedCompany;
		private DropDownButton btnSelectFieldsContacts;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label7;
		private Panel pnlResearch;
        internal XtraTabControl XtraTabControl1;
        internal Panel pnlTables;
        internal XtraTabPage TabAbout;
		internal Panel pnlAbout;
        internal Panel Panel4;
		internal Panel Panel8;
		internal LabelControl LabelControl26;
		internal Panel Panel10;
		internal Panel Panel20;
		internal LabelControl LabelControl25;
		internal DropDownButton uibtnDiagnosticsSettings;
		internal Panel pnlHeader;
		internal System.Windows.Forms.Label lblProductNameBody;
		internal System.Windows.Forms.Label lblImpactVersion;
		internal System.Windows.Forms.LinkLabel Linkbuild;
		internal System.Windows.Forms.Label blbCloud;
		internal System.Windows.Forms.Label lblSerialNumber;
		internal System.Windows.Forms.Label lblemail;
		internal DropDownButton btnDeactivate;
		internal System.Windows.Forms.Label lblContact;
		internal DropDownButton btnActivate;
		internal XtraTabPage TabDesign;
		internal DropDownButton btnTabDesign;
        internal DropDownButton btnTabAbout;
        internal Panel pnlDesign;
        internal DropDownButton uiBtnApply;
        private XtraTabPage TabResearch;
		internal DropDownButton btnTabResearch;
        private DevExpress.XtraGrid.GridControl gridPrompts;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        private DevExpress.XtraGrid.Columns.GridColumn colIsActive;
        private DevExpress.XtraGrid.Columns.GridColumn colDisplay;
        private DevExpress.XtraGrid.Columns.GridColumn colFull;
        internal DropDownButton btnResearchDelete;
        internal DropDownButton btnResearchModify;
        private DropDownButton btnResearchNew;
        private TextEdit txtDefaultPrompt;
        private XtraTabPage TabPrompt;
		internal DropDownButton btnTabPrompt;
        internal Panel pnlPrompt;
        internal Panel panel7;
        internal Panel panel9;
        internal LabelControl labelControl2;
        internal Panel panel5;
        internal Panel panel6;
        internal LabelControl labelControl1;
        internal Panel panel13;
        internal LabelControl labelControl4;
        internal Panel panel11;
        internal Panel panel12;
        internal LabelControl labelControl3;
        internal Panel panel15;
        internal Panel panel16;
        internal LabelControl labelControl5;
        internal DropDownButton btnScriptDelete;
        private DevExpress.XtraGrid.GridControl gridEvents;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView2;
        private DevExpress.XtraGrid.Columns.GridColumn colButtonName;
        private DevExpress.XtraGrid.Columns.GridColumn colEventType;
        private DropDownButton btnScriptNew;
        internal DropDownButton btnScriptModify;
        private DevExpress.XtraGrid.Columns.GridColumn colMode;
        private CheckEdit chkIsVisibleStudio;
        internal Panel panel17;
        internal Panel panel18;
        internal LabelControl labelControl6;
        private ComboBoxEdit cboDaysNotes;
        private ComboBoxEdit cboDaysOpportunities;
        private ComboBoxEdit cboDaysActivities;
        private ComboBoxEdit cboDaysHistories;
        private XtraTabPage TabDictation;
        private DropDownButton btnSendSupportTicket;
        internal DropDownButton btnTabSupport;
        private DropDownButton btnSelectFieldsAttachedActivity;
        private DropDownButton btnSelectFieldsAttachedNotes;
        private DropDownButton btnSelectFieldsAttachedHistory;
        internal DropDownButton btnTabReports;
        private XtraTabPage TabReports;
        internal Panel panel19;
        internal LabelControl labelControl7;
        private TextEdit txtRole;
        internal Panel pnlReport;
        internal Panel panel22;
        internal Panel panel23;
        internal LabelControl labelControl8;
        internal DropDownButton btnReportDelete;
        private DropDownButton btnReportNew;
        internal DropDownButton btnReportModify;
        private DevExpress.XtraGrid.GridControl grdReports;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView3;
        private DevExpress.XtraGrid.Columns.GridColumn colReportName;
        private DevExpress.XtraGrid.Columns.GridColumn colScheduled;
        private DevExpress.XtraGrid.Columns.GridColumn colLastRun;
        private DevExpress.XtraGrid.Columns.GridColumn colNextRun;
        internal DropDownButton btnReportRefreh;
        private DropDownButton ddReportStyles;
        internal DropDownButton btnReportRun;
        private DevExpress.XtraGrid.Columns.GridColumn colLayoutName;
        private CheckEdit chkIsVisibleContactList;
        internal Panel panel1;
        internal Panel panel2;
        internal LabelControl labelControl9;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label3;
        private CheckEdit checkEdit1;
        private System.Windows.Forms.Label label1;

        #endregion
        public frmAbout(Act.UI.ActApplication hostApplication, Act.Framework.ActFramework hostFramework, RegistrationAI registration, GallanexEnumorators.PluginMode pluginMode, GallanexEnumorators.ProductMode productMode, PreferencesAI preferencesAI,int selectedTabIndex)
        {
            InitializeComponent();
            HostApplication = hostApplication;
      HostFramework = hostFramework;
      Preferences = preferencesAI;
      PluginMode = pluginMode;
      ProductMode = productMode;
      Registration = registration;

            // The tab control's own page headers are hidden, so the btnTab buttons act as the
            // visible tab markers.
            XtraTabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False;

			// The load steps run in this order, and any step without its own try block lets its
			// exception escape the constructor. RefreshRegistration, RefreshReports and
			// LoadReportGrid catch their errors and show a message instead.
			RefreshRegistration();
            LoadPreferencesProduct();
            LoadPreferencesResearch();
			LoadPreferencesEvents();
			LoadReportStyles();
			// Passing false keeps the existing properties file and only merges it with the report
			// folder. This call already binds the grid, and the LoadReportGrid call that follows
			// binds a freshly read table again.
			RefreshReports(false);
			LoadReportGrid();

			// In Expired mode the research, design, report and prompt panels are disabled, while
			// the About page stays usable.
			if (ProductMode == GallanexEnumorators.ProductMode.Expired)
			{
				pnlResearch.Enabled = false;
				pnlDesign.Enabled = false;
				pnlReport.Enabled = false;
				pnlPrompt.Enabled = false;
            }

			// The handlers are attached only after the load calls, so changes made while loading
			// do not raise them.
			gridView1.DoubleClick += GridView1_DoubleClick;
            XtraTabControl1.SelectedPageChanged += XtraTabControl1_SelectedPageChanged;
            chkSendContact.CheckedChanged += SendContact_CheckedChanged;

            // Set the TabControl to the correct page
            XtraTabControl1.SelectedTabPageIndex = 0; // temporarily set to 0 to force change.
            // SelectedPageChanged is raised only when the index actually changes. Moving from page
            // 0 to a nonzero selectedTabIndex therefore runs the handler and bolds the matching
            // button. When selectedTabIndex is 0, the bolding depends on whether the first
            // assignment was itself a change.
            XtraTabControl1.SelectedTabPageIndex = selectedTabIndex;
        }

        /// <summary>
        /// A double-click anywhere in the prompts grid view calls ResearchModify; the handler does
        /// not check which row or area was hit.
        /// </summary>
        private void GridView1_DoubleClick(object sender, EventArgs e)
        {
            ResearchModify();
        }
        /// <summary>
        /// Passing true deletes the properties file first. The rebuild then starts from an empty
        /// table, so every stored per-report setting is lost, and the AccessIn columns come back as
        /// "FALSE".
        /// </summary>
        private void RefreshReports(bool lResetFile)
		{
			try
			{
				Cursor.Current = Cursors.WaitCursor;

				if (lResetFile == true)
				{
					if (File.Exists(Preferences.ReportPropertiesFilename) == true)
					{
						File.Delete(Preferences.ReportPropertiesFilename);
					}

				}

				RefreshReportsGrid();
				LoadReportGrid();

				Cursor.Current = Cursors.Default;
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);

			}

		}
		/// <summary>
		/// Merges the stored report properties with the .repx files in the report folder and writes
		/// the result back over the properties file. For example, if the folder holds A.repx and
		/// B.repx and the XML lists A and C, the result keeps A's row with its saved settings, adds
		/// a row for B read from its layout, and drops C.
		/// </summary>
		private void RefreshReportsGrid()
		{
			try
			{
				
                // Define schema
                DataTable dtNew = new DataTable("CustomReports");
				// This schema matches the one in GetAiReportTable, so both methods read and write
				// the same XML columns. Edited is a string column, so the DateTime stored later is
				// kept in its string form.
				dtNew.Columns.Add("Dataset", typeof(bool));
				dtNew.Columns.Add("Category", typeof(string));
				dtNew.Columns.Add("ReportName", typeof(string));
				dtNew.Columns.Add("Description", typeof(string));
				dtNew.Columns.Add("Author", typeof(string));
				dtNew.Columns.Add("HideReportRunner", typeof(string));
				dtNew.Columns.Add("AccessInContacts", typeof(string));
				dtNew.Columns.Add("AccessInCompanies", typeof(string));
				dtNew.Columns.Add("AccessInGroups", typeof(string));
				dtNew.Columns.Add("AccessInOpportunities", typeof(string));
                    dtNew.Columns.Add("AccessInTaskList", typeof(string));
                dtNew.Columns.Add("AccessInCustom", typeof(string));
				dtNew.Columns.Add("CustomTableName", typeof(string));
				dtNew.Columns.Add("Security", typeof(string));
				dtNew.Columns.Add("Location", typeof(string));
				dtNew.Columns.Add("Edited", typeof(string));
				dtNew.Columns.Add("Autorun", typeof(bool));
				dtNew.Columns.Add("Language", typeof(string));
				dtNew.Columns.Add("Table", typeof(string));

				// Load existing file
				if (File.Exists(Preferences.ReportPropertiesFilename))
				{
                    // Rows read here carry the settings saved earlier, which is why a file already
                    // listed is skipped in the scan below instead of being reloaded.
                    dtNew.ReadXml(Preferences.ReportPropertiesFilename);
				}

				// Scan .repx files
				DirectoryInfo dirInfo = new DirectoryInfo(Preferences.PreferenceFolderActReports);
				// Without a search option, GetFiles looks only at the top level of the folder;
				// subfolders are not scanned.
				FileInfo[] files = dirInfo.GetFiles("*.repx");

				// A single report instance is reused for every new file, and each
				// LoadLayoutFromXml call replaces the previous layout.
				XtraReportAi report = new XtraReportAi();

				foreach (FileInfo file in files)
				{
					// Matching compares Location to the full path without regard to case, so a
					// path that differs only in letter case still counts as known. Each file is
					// checked against every row.
					bool isKnown = false;
					foreach (DataRow row in dtNew.Rows)
					{
						if (string.Equals(row["Location"]?.ToString(), file.FullName, StringComparison.OrdinalIgnoreCase))
						{
							isKnown = true;
							break;
						}
					}

					if (!isKnown)
					{
						try
						{
							// If opening or loading one file fails, only that file's row is
							// skipped. The error is shown and the scan continues with the next
							// file.
							using (var fs = new FileStream(file.FullName, FileMode.Open))
							{
								// Wrap the untrusted file deserialization
								DevExpress.Utils.DeserializationSettings.InvokeTrusted(() =>
								{
									report.LoadLayoutFromXml(fs, false);
								});
							}
							report.ReportPath = file.FullName;
							report.DBName = HostFramework.CurrentDatabase; // set DB name

							DataRow dr = dtNew.NewRow();
							dr["Category"] = report.Category;
							// ReportName is the file name without its extension. GetAiReportTable
							// later uses it to rebuild the workgroup path when a Location goes
							// missing.
							dr["ReportName"] = Path.GetFileNameWithoutExtension(file.Name);
							dr["Description"] = report.Description;
							dr["Author"] = report.Author;
							dr["Location"] = file.FullName;
							dr["Language"] = report.ScriptLanguage.ToString();
							dr["Table"] = "";
                            try
                            {
                                // The task is looked up by the file name with its extension, so a
                                // report file Sales.repx counts as autorun only if a root task
                                // named exactly Sales.repx exists.
                                dr["Autorun"] = CheckTask(file.Name);
							}
							catch
							{
								dr["Autorun"] = false;
							}
							dtNew.Rows.Add(dr);
						}
						catch (Exception ex)
						{
							MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
						}
					}
				}

				report.Dispose();

				// Drop orphaned rows
				List<DataRow> toDelete = new List<DataRow>();
				foreach (DataRow row in dtNew.Rows)
				{
					string loc = row["Location"]?.ToString();
					// An empty or null Location makes File.Exists return false, so such a row is
					// dropped as well.
					if (!File.Exists(loc))
					{
						toDelete.Add(row);
					}
					else
					{
						// Each surviving row has its Edited value refreshed from the file's last
						// write time on every run.
						row["Edited"] = File.GetLastWriteTime(loc);
					}
				}
				foreach (var row in toDelete)
				{
					dtNew.Rows.Remove(row);
				}

				foreach (DataRow sourceRow in dtNew.Rows)
				{
					// Empty access flags become the string "FALSE" and an empty CustomTableName
					// becomes "". This covers both the rows added by the scan above and older XML
					// rows that lack these elements.
					if (sourceRow["AccessInContacts"] == DBNull.Value) sourceRow["AccessInContacts"] ="FALSE"; 
					if (sourceRow["AccessInCompanies"] == DBNull.Value) sourceRow["AccessInCompanies"] ="FALSE";
					if (sourceRow["AccessInGroups"] == DBNull.Value) sourceRow["AccessInGroups"] ="FALSE";
					if (sourceRow["AccessInOpportunities"] == DBNull.Value) sourceRow["AccessInOpportunities"] ="FALSE";
					if (sourceRow["AccessInCustom"] == DBNull.Value) sourceRow["AccessInCustom"] ="FALSE";
					if (sourceRow["AccessInTaskList"] == DBNull.Value) sourceRow["AccessInTaskList"] ="FALSE";
					if (sourceRow["CustomTableName"] == DBNull.Value) sourceRow["CustomTableName"] ="";
					
				}
                dtNew.AcceptChanges();
                dtNew.WriteXml(Preferences.ReportPropertiesFilename);

			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}
        /// <summary>
        /// Connects to the local Task Scheduler and asks its root folder for the task. GetTask
        /// throws when the task is missing, and the inner catch turns that into false. A failure to
        /// connect shows the error and also returns false.
        /// </summary>
        private bool CheckTask(string taskName)
        {
            try
            {
                TaskScheduler.TaskScheduler scheduler = new TaskScheduler.TaskScheduler();
                scheduler.Connect();

                TaskScheduler.ITaskFolder folder = scheduler.GetFolder("\\");
                try
                {
                    TaskScheduler.IRegisteredTask task = folder.GetTask(taskName);
					return task != null;
				}
                catch
                {
                    return false; // Task not found

                }

               
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
				return false;
            }
        }
        /// <summary>
        /// Runs the named root-folder task with no parameters. If GetTask throws for a missing
        /// task, the outer catch shows the exception text; the explicit not-found message covers
        /// only a null result.
        /// </summary>
        private void RunTask(string taskName)
        {
            try
            {
				TaskScheduler.TaskScheduler scheduler = new TaskScheduler.TaskScheduler();
                scheduler.Connect();
                TaskScheduler.ITaskFolder folder = scheduler.GetFolder("\\");
                TaskScheduler.IRegisteredTask task = folder.GetTask(taskName);

                if (task != null)
                {
                    task.Run(null);
                }
                else
                {
                    MessageBox.Show("Task not found: " + taskName, "Impact AI Studio");
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        /// <summary>
        /// Deletes the named task from the root folder with flags set to 0. Any failure, including
        /// a missing task, is shown in a message box rather than rethrown.
        /// </summary>
        private void DeleteTask(string taskName)
        {
            try
            {
                TaskScheduler.TaskScheduler scheduler = new TaskScheduler.TaskScheduler();
                scheduler.Connect();

                TaskScheduler.ITaskFolder folder = scheduler.GetFolder("\\");
                folder.DeleteTask(taskName, 0);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        /// <summary>
        /// If GetAiReportTable fails, it has already shown its error and returns null, so the grid
        /// is bound to null and shows no rows.
        /// </summary>
        private void LoadReportGrid()
		{
			try
			{
				grdReports.DataSource = GetAiReportTable();
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}
		/// <summary>
		/// Reads the properties file into the shared report schema without dropping any rows. If
		/// the file does not exist, the empty table is written first so that later reads find it.
		/// When a row's Location is missing, the method looks for a file of the same report name in
		/// the workgroup's Gallanex\ReportsX folder; for example, ReportName Sales becomes
		/// &lt;workgroup&gt;\Gallanex\ReportsX\Sales.repx. If that file exists, Location is updated
		/// and the file is rewritten immediately, once for each relocated row.
		/// </summary>
		private DataTable GetAiReportTable()
		{
			try
			{
				DataTable dt = new DataTable("CustomReports");
				dt.Columns.Add("Dataset", typeof(System.Boolean));
				dt.Columns.Add("Category", typeof(System.String));
				dt.Columns.Add("ReportName", typeof(System.String));
				dt.Columns.Add("Description", typeof(System.String));
				dt.Columns.Add("Author", typeof(System.String));
				dt.Columns.Add("HideReportRunner", typeof(System.String));
				dt.Columns.Add("AccessInContacts", typeof(System.String));
				dt.Columns.Add("AccessInCompanies", typeof(System.String));
				dt.Columns.Add("AccessInGroups", typeof(System.String));
				dt.Columns.Add("AccessInOpportunities", typeof(System.String));
				dt.Columns.Add("AccessInTaskList", typeof(System.String));
				dt.Columns.Add("AccessInCustom", typeof(System.String));
				dt.Columns.Add("CustomTableName", typeof(System.String));
				dt.Columns.Add("Security", typeof(System.String));
				dt.Columns.Add("Location", typeof(System.String));
				dt.Columns.Add("Edited", typeof(System.String));
				dt.Columns.Add("Autorun", typeof(System.Boolean));
				dt.Columns.Add("Language", typeof(System.String));
				dt.Columns.Add("Table", typeof(System.String));
				

				if (File.Exists(Preferences.ReportPropertiesFilename)) dt.ReadXml(Preferences.ReportPropertiesFilename); else dt.WriteXml(Preferences.ReportPropertiesFilename);

				foreach (DataRow iniRow in dt.Rows)
				{
					string loc = iniRow["Location"]?.ToString();
					if (!File.Exists(loc))
					{
						string workgroupReport = Path.Combine(HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), "Gallanex\\ReportsX\\" + iniRow["ReportName"]?.ToString() + ".repx");
						if(File.Exists(workgroupReport))
						{
							iniRow["Location"] = workgroupReport;
							dt.WriteXml(Preferences.ReportPropertiesFilename);
						}
					}
				}

				return dt;
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
				return null;
			}
		}
        /// <summary>
        /// All six tab buttons are reset to regular before one is bolded. The Dictation page bolds
        /// btnTabSupport, and a page not listed here leaves every button regular.
        /// </summary>
        private void XtraTabControl1_SelectedPageChanged(object sender, EventArgs e)
        {
            btnTabAbout.Font = tabFontRegular;
            btnTabResearch.Font = tabFontRegular;
            btnTabDesign.Font = tabFontRegular;
            btnTabPrompt.Font = tabFontRegular;
            btnTabSupport.Font = tabFontRegular;
            btnTabReports.Font = tabFontRegular;

            if (XtraTabControl1.SelectedTabPage == TabAbout)
            {
                btnTabAbout.Font = tabFontBold;
            }
            else if (XtraTabControl1.SelectedTabPage == TabResearch)
            {
                btnTabResearch.Font = tabFontBold;
            }
            else if (XtraTabControl1.SelectedTabPage == TabDesign)
            {
                btnTabDesign.Font = tabFontBold;
            }
            else if (XtraTabControl1.SelectedTabPage == TabPrompt)
            {
                btnTabPrompt.Font = tabFontBold;
            }
            else if (XtraTabControl1.SelectedTabPage == TabDictation)
            {
                btnTabSupport.Font = tabFontBold;
            }
            else if (XtraTabControl1.SelectedTabPage == TabReports)
            {
                btnTabReports.Font = tabFontBold;
            }

        }
        #region "Preference Templates"

        /// <summary>
        /// Fills the About page from the file version of the calling assembly and the first row of
        /// the registration table. The serial, contact and email labels are set only when their
        /// fields are non-null.
        /// </summary>
        private void RefreshRegistration()
		{
			try
			{
                lblImpactVersion.Text = System.Diagnostics.FileVersionInfo.GetVersionInfo(Assembly.GetCallingAssembly().Location).FileVersion.ToString();

				//hide the version for SNAGIT
				bool isSnagit = File.Exists("c:\\GallanexSnagit.txt");
				// The existence of a marker file at a fixed local path hides the version label.
				if (isSnagit)
				{
					lblImpactVersion.Visible = false;
				}

                if (Registration != null && Registration.RegDataTable != null && Registration.RegDataTable.Rows.Count > 0)
				{
					var dr = Registration.RegDataTable.Rows[0];

					if (dr["SerialNumber"] != DBNull.Value)
					{
						lblSerialNumber.Text = Convert.ToString(dr["SerialNumber"]);
					}

					if (dr["Contact"] != DBNull.Value)
					{
						lblContact.Text = Convert.ToString(dr["Contact"]);
					}

					if (dr["Email"] != DBNull.Value)
					{
						lblemail.Text = Convert.ToString(dr["Email"]);
					}
				}

				if (ProductMode == GallanexEnumorators.ProductMode.Licensed)
				{
					// Once licensed, an ImageIndex of -1 removes the activate button's image, and
					// activation is disabled in favour of the deactivate button.
					btnActivate.ImageIndex = -1;
					btnActivate.Enabled = false;
					btnDeactivate.Enabled = true;
					btnDeactivate.Visible = true;
				}
				else
				{
					btnActivate.ImageIndex = 4;
					btnActivate.Enabled = true;
					btnDeactivate.Enabled = false;
					btnDeactivate.Visible = false;
                    // In any mode other than Licensed, a stored serial is cleared so that the
                    // switch below replaces it with a status text.
                    lblSerialNumber.Text = string.Empty;
				}

				// Only a Licensed product with a blank serial reaches the "Registered" case,
				// because every other mode has just cleared the label.
				if (string.IsNullOrEmpty(lblSerialNumber.Text))
				{
					switch (ProductMode)
					{
						case GallanexEnumorators.ProductMode.NotSet:
							lblSerialNumber.Text = "Unregistered";
							break;
						case GallanexEnumorators.ProductMode.Expired:
							lblSerialNumber.Text = "Trial Expired";
							break;
						case GallanexEnumorators.ProductMode.Trial:
							lblSerialNumber.Text = "TRIAL MODE";
							break;
						case GallanexEnumorators.ProductMode.Licensed:
							lblSerialNumber.Text = "Registered";
							break;
						default:
							lblSerialNumber.Text = " < Unknown >";
							break;
					}
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Appends the minor version of the calling assembly when it is nonzero; for example,
		/// version 3.2 gives "Impact Studio.2" and 3.0 gives "Impact Studio". Any exception is
		/// swallowed, leaving the label as already set.
		/// </summary>
		private void LoadPreferencesProduct()
		{
			try
			{
				Version v = Assembly.GetCallingAssembly().GetName().Version;
				string productName = "Impact Studio";
				lblProductNameBody.Text = productName;
				if (v.Minor != 0)
				{
					lblProductNameBody.Text = lblProductNameBody.Text + "." + v.Minor.ToString();
				}
			}
			catch
			{
			}
		}

		/// <summary>
		/// Builds a popup menu with one item per ReportStyle value and stores each value in the
		/// item's Tag for ReportStyle_ItemClick. The BarManager is bound to this form so the menu
		/// can show from the drop-down button. The stored REPORT.STYLE preference then replaces the
		/// literal caption set just before it.
		/// </summary>
		private void LoadReportStyles()
		{
			var barManager = new DevExpress.XtraBars.BarManager();
			barManager.Form = this;
			var menu = new PopupMenu(barManager);

			// Bind each enum value to a BarButtonItem
			foreach (Enumerators.ReportStyle style in System.Enum.GetValues(typeof(Enumerators.ReportStyle)))
			{
				var item = new DevExpress.XtraBars.BarButtonItem(barManager, style.ToString());
				item.Tag = style; // Store the enum in the item's Tag
				item.ItemClick += ReportStyle_ItemClick;
				menu.AddItem(item);
			}

			// Set the popup control to the dropdown button
			ddReportStyles.DropDownControl = menu;
			ddReportStyles.Text = "ModernMinimal";
			ddReportStyles.Text = Preferences.GetValue("REPORT.STYLE");
        }
        /// <summary>
        /// Takes the file name of the host's current standard view menu layout and appends ".ai",
        /// so a fileName X becomes X.ai. The action table read from that file is bound to the
        /// events grid. There is no try block here, so a failure escapes to the constructor.
        /// </summary>
        private void LoadPreferencesEvents()
        {

            string layoutFile = HostApplication.UILayoutDesignerManager.GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.StandardViewMenu).fileName;
            layoutFile += ".ai";
            gridEvents.DataSource = ActionsLayoutHelper.GetActionTable(layoutFile);
        }
        #endregion
    }
}
