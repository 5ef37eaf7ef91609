/*
 * Restores research-sharing preferences into the dialog's controls, lets the user edit them and
 * the prompt list, and writes everything back to Preferences on OK or Apply. Field selections from
 * frmResearchFields are held in the tmpSelectedFields* members between load and save, so a field
 * dialog alone changes nothing stored. Prompts live in a PromptRepository bound to gridPrompts:
 * add, modify and delete change its items in memory, and SaveChanges saves the repository. Other
 * handlers switch tab pages, drive the report grid through the Report helper, and build a support
 * email in Outlook through late-bound COM calls.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Xml.Linq;
using Act.Framework;
using Act.UI;
using Act.UI.Core;
using Act.UI.LayoutDesigner;
using static Gallanex.AI.Common.HelpersACTData;
using Gallanex.AI.UI.helpers;
using Microsoft.Win32;
using Newtonsoft.Json;
using DevExpress.XtraEditors;
using DevExpress.XtraRichEdit;
using DevExpress.XtraGrid.Views.Grid;

namespace Gallanex.AI.UI.forms
{
    public partial class frmAbout : Form
    {
        /// <summary>
        /// True only around the restore of chkSendContact in LoadPreferencesResearch, so the
        /// consent message appears when the user checks the box and not when a stored TRUE is
        /// loaded.
        /// </summary>
        private bool suppressSendContactPrompt;

        /// <summary>
        /// Reads each research preference into its control and the tmpSelectedFields* members, then
        /// opens the prompt repository at Preferences.PromptFileNameAndPath. All steps run in order
        /// inside one try, so a failure at any step leaves the remaining controls in their designer
        /// state and shows no message.
        /// </summary>
        private void LoadPreferencesResearch()
        {
            try
            {
                txtRole.Text = Preferences.GetValue("RESEARCH.ROLE");


                // Each combo is filled with the DaysInPast members before RestoreValue runs,
                // because restoring selects among items that are already bound. Each key joins a
                // table-name constant and a suffix, and SaveChanges writes the same four keys as
                // the day count in text form.
                EnumUIHelper.BindEnumToComboBox<Enumerators.DaysInPast>(cboDaysNotes);
                EnumUIHelper.RestoreValue<Enumerators.DaysInPast>(cboDaysNotes, Preferences.GetValue(ACTTableName.CONTACTNOTES + ".SEND.ATTACHED.NOTES.DAYSINPAST"));

                EnumUIHelper.BindEnumToComboBox<Enumerators.DaysInPast>(cboDaysHistories);
                EnumUIHelper.RestoreValue<Enumerators.DaysInPast>(cboDaysHistories, Preferences.GetValue(ACTTableName.HISTORY + ".SEND.ATTACHED.HISTORIES.DAYSINPAST"));

                EnumUIHelper.BindEnumToComboBox<Enumerators.DaysInPast>(cboDaysActivities);
                EnumUIHelper.RestoreValue<Enumerators.DaysInPast>(cboDaysActivities, Preferences.GetValue(ACTTableName.ACTIVITY + ".SEND.ATTACHED.ACTIVITIES.DAYSINPAST"));

                EnumUIHelper.BindEnumToComboBox<Enumerators.DaysInPast>(cboDaysOpportunities);
                EnumUIHelper.RestoreValue<Enumerators.DaysInPast>(cboDaysOpportunities, Preferences.GetValue(ACTTableName.OPPORTUNITY + ".SEND.ATTACHED.OPPORTUNITIES.DAYSINPAST"));

                // Booleans are stored as the text "TRUE" or "FALSE" (see SaveChanges). Because the
                // comparison is exact, a missing key, an empty value or any other text loads as
                // unchecked.
                chkIsVisibleStudio.Checked = (Preferences.GetValue("CurrentView.Contact_DetailView.Visible") == "TRUE");
                chkIsVisibleContactList.Checked = (Preferences.GetValue("CurrentView.Contact_ListView.Visible") == "TRUE");

                // Setting Checked here raises SendContact_CheckedChanged, which skips the consent
                // prompt while the stored value is restored.
                suppressSendContactPrompt = true;
                // The finally resets the flag even when reading the preference throws, so later
                // clicks by the user still get the consent prompt.
                try
                {
                    chkSendContact.Checked = (Preferences.GetValue(ACTTableName.CONTACT + ".SEND.CONTACT") == "TRUE");
                }
                finally
                {
                    suppressSendContactPrompt = false;
                }
                chkshareAttachedCompany.Checked = (Preferences.GetValue(ACTTableName.COMPANY + ".SEND.ATTACHED.COMPANY") == "TRUE");
                chkShareContactNotes.Checked = (Preferences.GetValue(ACTTableName.CONTACTNOTES + ".SEND.ATTACHED.NOTES") == "TRUE");
                chkShareContactHistories.Checked = (Preferences.GetValue(ACTTableName.HISTORY + ".SEND.ATTACHED.HISTORIES") == "TRUE");
                chkShareContactActivities.Checked = (Preferences.GetValue(ACTTableName.ACTIVITY + ".SEND.ATTACHED.ACTIVITIES") == "TRUE");
                chkShareContactOpportunities.Checked = (Preferences.GetValue(ACTTableName.OPPORTUNITY + ".SEND.ATTACHED.OPPORTUNITIES") == "TRUE");
                txtDefaultPrompt.Text = Preferences.GetValue("RESEARCH.DEFAULT.PROMPT");
                
                // The shared-field lists go into members rather than controls. The field dialogs
                // start from these values and replace them, and SaveChanges writes them back.
                tmpSelectedFieldsContact = Preferences.GetValue(ACTTableName.CONTACT + ".FIELDS.SHARED");
                tmpSelectedFieldsCompany = Preferences.GetValue(ACTTableName.COMPANY + ".FIELDS.SHARED");
                tmpSelectedFieldsGroup = Preferences.GetValue(ACTTableName.CONTACTGROUP + ".FIELDS.SHARED");
                tmpSelectedFieldsNotes = Preferences.GetValue(ACTTableName.CONTACTNOTES + ".FIELDS.SHARED");
                tmpSelectedFieldsHistory = Preferences.GetValue(ACTTableName.HISTORY + ".FIELDS.SHARED");
                tmpSelectedFieldsActivity = Preferences.GetValue(ACTTableName.ACTIVITY + ".FIELDS.SHARED");
                tmpSelectedFieldsOpportunity = Preferences.GetValue(ACTTableName.OPPORTUNITY + ".FIELDS.SHARED");

                // The grid is bound to the repository's Prompts collection, so cell edits and the
                // add, modify and delete handlers all act on the same PromptItem objects that
                // repo.Save later writes.
                repo = new PromptRepository(Preferences.PromptFileNameAndPath);
                gridPrompts.DataSource = repo.Prompts;
            }
            catch
            {                
            }
        }

        /// <summary>
        /// SaveChanges reports its own errors and returns normally, so the form closes with OK
        /// after any save attempt.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            SaveChanges();

            DialogResult = DialogResult.OK;
            Close();
        }

        /// <summary>
        /// Runs the same save as OK but leaves the dialog open.
        /// </summary>
        private void uiBtnApply_Click(object sender, EventArgs e)
        {
            SaveChanges();
        }

        /// <summary>
        /// Saves the prompt repository first, then every preference key, then raises
        /// PreferencesChanged. An exception stops the sequence where it happens: earlier steps stay
        /// done, later keys stay unwritten, no change event is raised, and the message is shown.
        /// </summary>
        private void SaveChanges()
        {
            try
            {
                // CloseEditor and UpdateCurrentRow push a cell that is still being edited into its
                // PromptItem. Without them the last value typed in the grid would not reach
                // repo.Save.
                gridView1.CloseEditor();
                gridView1.UpdateCurrentRow();
                repo.Save();

                Preferences.SetValue("RESEARCH.ROLE", txtRole.Text);
                Preferences.SetValue("REPORT.STYLE", ddReportStyles.Text);
                Preferences.SetValue("RESEARCH.DEFAULT.PROMPT", txtDefaultPrompt.Text);

                // Checked.ToString().ToUpper() turns true into "TRUE" and false into "FALSE",
                // which is the form LoadPreferencesResearch compares against.
                Preferences.SetValue("CurrentView.Contact_DetailView.Visible",
                                                                chkIsVisibleStudio.Checked.ToString().ToUpper());

                Preferences.SetValue("CurrentView.Contact_ListView.Visible",
                                                                chkIsVisibleContactList.Checked.ToString().ToUpper());

                Preferences.SetValue(ACTTableName.CONTACT + ".SEND.CONTACT",
                                                                chkSendContact.Checked.ToString().ToUpper());

                Preferences.SetValue(ACTTableName.COMPANY + ".SEND.ATTACHED.COMPANY",
                                                                chkshareAttachedCompany.Checked.ToString().ToUpper());

                Preferences.SetValue(ACTTableName.CONTACTNOTES + ".SEND.ATTACHED.NOTES",
                                                                chkShareContactNotes.Checked.ToString().ToUpper());

                Preferences.SetValue(ACTTableName.HISTORY + ".SEND.ATTACHED.HISTORIES",
                                                                chkShareContactHistories.Checked.ToString().ToUpper());

                Preferences.SetValue(ACTTableName.ACTIVITY + ".SEND.ATTACHED.ACTIVITIES",
                                                                chkShareContactActivities.Checked.ToString().ToUpper());

                Preferences.SetValue(ACTTableName.OPPORTUNITY + ".SEND.ATTACHED.OPPORTUNITIES",
                                                                chkShareContactOpportunities.Checked.ToString().ToUpper());

                Preferences.SetValue(ACTTableName.CONTACT + ".FIELDS.SHARED", tmpSelectedFieldsContact);
                Preferences.SetValue(ACTTableName.COMPANY + ".FIELDS.SHARED", tmpSelectedFieldsCompany);
                Preferences.SetValue(ACTTableName.CONTACTNOTES + ".FIELDS.SHARED", tmpSelectedFieldsNotes);
                Preferences.SetValue(ACTTableName.HISTORY + ".FIELDS.SHARED", tmpSelectedFieldsHistory);
                Preferences.SetValue(ACTTableName.ACTIVITY + ".FIELDS.SHARED", tmpSelectedFieldsActivity);
                Preferences.SetValue(ACTTableName.OPPORTUNITY + ".FIELDS.SHARED", tmpSelectedFieldsOpportunity);

                // GetDaysValueFromCombo returns the selected day count as an int. For example, 30
                // would be stored as "30"; ToUpper leaves digits unchanged.
                int daysNotes = EnumUIHelper.GetDaysValueFromCombo<Enumerators.DaysInPast>(cboDaysNotes);
                Preferences.SetValue(ACTTableName.CONTACTNOTES + ".SEND.ATTACHED.NOTES.DAYSINPAST", daysNotes.ToString().ToUpper());

                int daysHistories = EnumUIHelper.GetDaysValueFromCombo<Enumerators.DaysInPast>(cboDaysHistories);
                Preferences.SetValue(ACTTableName.HISTORY + ".SEND.ATTACHED.HISTORIES.DAYSINPAST", daysHistories.ToString().ToUpper());

                int daysActivities = EnumUIHelper.GetDaysValueFromCombo<Enumerators.DaysInPast>(cboDaysActivities);
                Preferences.SetValue(ACTTableName.ACTIVITY + ".SEND.ATTACHED.ACTIVITIES.DAYSINPAST", daysActivities.ToString().ToUpper());

                int daysOpportunities = EnumUIHelper.GetDaysValueFromCombo<Enumerators.DaysInPast>(cboDaysOpportunities);
                Preferences.SetValue(ACTTableName.OPPORTUNITY + ".SEND.ATTACHED.OPPORTUNITIES.DAYSINPAST", daysOpportunities.ToString().ToUpper());

                // Raised only after every write has succeeded, so listeners that read Preferences
                // see the complete set.
                AIAU.PreferencesEvents.RaisePreferencesChanged();
            }
            catch (Exception ex)
            { 
                MessageBox.Show(ex.Message, "SaveChanges", MessageBoxButtons.OK, MessageBoxIcon.Stop);
            }
        }

        /// <summary>
        /// Shows the consent message when the box becomes checked outside a restore; unchecking
        /// never prompts. If the user does not press OK, setting Checked to false re-enters this
        /// handler. That nested call skips the prompt and disables the panel and button, and then
        /// the outer call returns.
        /// </summary>
        private void SendContact_CheckedChanged(object sender, EventArgs e)
        {
            if (chkSendContact.Checked && !suppressSendContactPrompt)
            {
                var results = MessageBox.Show(
                    "Impact Studio can use information from the current ACT! contact record to provide more accurate AI responses.\n\n" +
                    "By enabling this option, you are allowing Impact Studio to send the selected contact fields to the AI service when needed.\n\n" +
                    "Only the fields you have selected under Shared Fields will be included.\n\n" +
                    "Do you want to allow contact data to be shared with AI?" +
                    "\n\nRestart Required.",
                    "Allow Contact Data to be Shared with AI?",
                    MessageBoxButtons.OKCancel,
                    MessageBoxIcon.Asterisk);

                if (results != DialogResult.OK)
                {
                    chkSendContact.Checked = false;
                    return;
                }
            }

            // Reached on restore, on unchecking and after consent, so the contact options and the
            // field button follow the box's state.
            pnlContactOptions.Enabled = chkSendContact.Checked;
            btnSelectFieldsContacts.Enabled = chkSendContact.Checked;
        }

        /// <summary>
        /// Opens the field picker seeded with the current contact list. Only OK replaces
        /// tmpSelectedFieldsContact, and nothing is stored until SaveChanges. The using statement
        /// wraps the if, so the dialog is disposed whatever the result.
        /// </summary>
        private void btnSelectFieldsContacts_Click(object sender, EventArgs e)
        {
            using (var f = new frmResearchFields(HostApplication, HostFramework, tmpSelectedFieldsContact, ACTTableName.CONTACT))
            if (f.ShowDialog() == DialogResult.OK)
            {
                tmpSelectedFieldsContact = f.SelectedFields;
            }
        }

        /// <summary>
        /// Same pattern as the contact picker, applied to the company field list.
        /// </summary>
        private void btnSelectFieldsAttachedCompany_Click(object sender, EventArgs e)
        {
            using (var f = new frmResearchFields(HostApplication, HostFramework, tmpSelectedFieldsCompany, ACTTableName.COMPANY))
            if (f.ShowDialog() == DialogResult.OK)
            {
                tmpSelectedFieldsCompany = f.SelectedFields;
            }
        }

        /// <summary>
        /// Same pattern, applied to the notes field list.
        /// </summary>
        private void btnSelectFieldsContactNotes_Click(object sender, EventArgs e)
        {
            using (var f = new frmResearchFields(HostApplication, HostFramework, tmpSelectedFieldsNotes, ACTTableName.CONTACTNOTES))
            if (f.ShowDialog() == DialogResult.OK)
            {
                tmpSelectedFieldsNotes = f.SelectedFields;
            }
        }

        /// <summary>
        /// Same pattern, applied to the history field list.
        /// </summary>
        private void btnSelectFieldsContactHistories_Click(object sender, EventArgs e)
        {
            using (var f = new frmResearchFields(HostApplication, HostFramework, tmpSelectedFieldsHistory, ACTTableName.HISTORY))
            if (f.ShowDialog() == DialogResult.OK)
            {
                tmpSelectedFieldsHistory = f.SelectedFields;
            }
        }

        /// <summary>
        /// Same pattern, applied to the activity field list.
        /// </summary>
        private void btnSelectFieldsContactActivities_Click(object sender, EventArgs e)
        {
            using (var f = new frmResearchFields(HostApplication, HostFramework, tmpSelectedFieldsActivity, ACTTableName.ACTIVITY))
            if (f.ShowDialog() == DialogResult.OK)
            {
                tmpSelectedFieldsActivity = f.SelectedFields;
            }
        }

        /// <summary>
        /// Same pattern, applied to the opportunity field list.
        /// </summary>
        private void btnSelectFieldsContactOpportunities_Click(object sender, EventArgs e)
        {
            using (var f = new frmResearchFields(HostApplication, HostFramework, tmpSelectedFieldsOpportunity, ACTTableName.OPPORTUNITY))
            if (f.ShowDialog() == DialogResult.OK)
            {
                tmpSelectedFieldsOpportunity = f.SelectedFields;
            }
        }

        /// <summary>
        /// Keeps the company field button usable only while company sharing is checked.
        /// </summary>
        private void chkshareAttachedCompany_CheckedChanged(object sender, EventArgs e)
        {
            btnSelectFieldsAttachedCompany.Enabled = chkshareAttachedCompany.Checked;
        }

        /// <summary>
        /// Keeps the opportunity field button usable only while opportunity sharing is checked.
        /// </summary>
        private void chkShareContactOpportunities_CheckedChanged(object sender, EventArgs e)
        {
            btnSelectFieldsContactOpportunities.Enabled = chkShareContactOpportunities.Checked;
        }

        private void btnActivate_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Asks the user before leaving the application. On Yes, Process.Start passes the account
        /// page address to the shell.
        /// </summary>
        private void btnDeactivate_Click(object sender, EventArgs e)
        {
            DialogResult res = MessageBox.Show("Do you want to log in to your online account to unregister?", "Impact AI Studio", MessageBoxButtons.YesNo, MessageBoxIcon.Question);

            if (res == DialogResult.Yes)
                Process.Start("https://www.vendor.example/ProfileLogon.aspx");
        }

        /// <summary>
        /// Shows the diagnostics-level dialog modally with this form as owner, then disposes it.
        /// Its result is not read here.
        /// </summary>
        private void uibtnDiagnosticsSettings_Click(object sender, EventArgs e)
        {
            using (var f = new frmDiagLevel())
            {
                f.ShowDialog(this);
            }
        }

        /// <summary>
        /// Each tab button selects one page directly. As written, the scripting button shows
        /// TabDesign and the support button shows TabDictation.
        /// </summary>
        private void btnTabABout_Click(object sender, EventArgs e)
        {
            XtraTabControl1.SelectedTabPage = TabAbout;
        }

        private void btnTabResearch_Click(object sender, EventArgs e)
        {
            XtraTabControl1.SelectedTabPage = TabResearch;
        }

        private void btnTabScripting_Click(object sender, EventArgs e)
        {
            XtraTabControl1.SelectedTabPage = TabDesign;
        }

        /// <summary>
        /// Setting DialogResult on a form shown with ShowDialog closes it, so no Close call is
        /// needed. Nothing is saved here, though Apply may already have saved.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
        }

        /// <summary>
        /// Selects the same research page as btnTabResearch.
        /// </summary>
        private void dropDownButton1_Click(object sender, EventArgs e)
        {
            XtraTabControl1.SelectedTabPage = TabResearch;
        }

        private void btnTabSupport_Click(object sender, EventArgs e)
        {
            XtraTabControl1.SelectedTabPage = TabDictation;
        }

        private void btnTabPrompt_Click(object sender, EventArgs e)
        {
            XtraTabControl1.SelectedTabPage = TabPrompt;
        }

        private void btnTabReports_Click(object sender, EventArgs e)
        {
            XtraTabControl1.SelectedTabPage = TabReports;
        }

        private void btnResearchNew_Click(object sender, EventArgs e)
        {
            ResearchAdd();
        }

        private void btnResearchModify_Click(object sender, EventArgs e)
        {
            ResearchModify();
        }

        /// <summary>
        /// Asks before removing the focused prompt. The item is removed from repo.Prompts in
        /// memory, and SaveChanges later saves the repository.
        /// </summary>
        private void btnResearchDelete_Click(object sender, EventArgs e)
        {
            var item = gridView1.GetFocusedRow() as PromptRepository.PromptItem;
            if (item == null)
            {
                MessageBox.Show("Please select a row.", "Impact AI Studio");
                return;
            }

            var result = MessageBox.Show(
                $"Delete prompt '{item.PromptText}'?",
                "Impact AI Studio",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Warning);

            if (result == DialogResult.Yes)
            {
                repo.Prompts.Remove(item);
            }
        }

        /// <summary>
        /// Copies the focused item into the editor and copies the values back only on OK, so Cancel
        /// leaves the item untouched.
        /// </summary>
        private void ResearchModify()
        {
            var item = gridView1.GetFocusedRow() as PromptRepository.PromptItem;
            if (item == null)
            {
                MessageBox.Show("Please select a row.", "Impact AI Studio");
                return;
            }

            using (var dlg = new frmPromptEditor())
            {
                // Allow editing
                dlg.Mode = item.Mode;
                dlg.PromptText = item.PromptText;
                dlg.FullText = item.FullText;
                dlg.IsActive = item.IsActive;

                if (dlg.ShowDialog() == DialogResult.OK)
                {
                    // The four values are written straight onto the bound object, and the focused
                    // row is then redrawn by RefreshRow.
                    item.Mode = dlg.Mode;
                    item.PromptText = dlg.PromptText;
                    item.FullText = dlg.FullText;
                    item.IsActive = dlg.IsActive;

                    // ensure grid refresh display
                    gridView1.RefreshRow(gridView1.FocusedRowHandle);
                }
            }
        }

        /// <summary>
        /// New prompts start in Web mode, with empty texts and marked active. An item is created
        /// and appended to repo.Prompts only when the editor returns OK.
        /// </summary>
        private void ResearchAdd()
        {
            using (var dlg = new frmPromptEditor())
            {
                dlg.Mode = Enumerators.AiMode.Web;
                dlg.PromptText = "";
                dlg.FullText = "";
                dlg.IsActive = true;

                if (dlg.ShowDialog() == DialogResult.OK)
                {
                    var promptItem = new PromptRepository.PromptItem()
                    {
                        Mode = dlg.Mode,
                        PromptText = dlg.PromptText,
                        FullText = dlg.FullText,
                        IsActive = dlg.IsActive
                    };

                    repo.Prompts.Add(promptItem);
                }
            }
        }

        /// <summary>
        /// Builds a support email in Outlook with a template body signed with the current user's
        /// first name. It attaches the main-form layout path with ".ai" appended, the prompt file
        /// and the preference configuration file.
        /// </summary>
        private void btnSendSupportTicket_Click(object sender, EventArgs e)
        {
            string myFirstName = "";
            // A missing host object, or any exception while reading the user's own record, leaves
            // the signature empty rather than stopping the email.
            try
            {
                if (HostFramework != null &&
                    HostFramework.Contacts != null &&
                    HostFramework.Contacts.GetMyRecord() != null)
                {
                    myFirstName = HostFramework.Contacts.GetMyRecord().FirstName ?? "";
                }
            }
            catch
            {
                myFirstName = "";
            }

            string ticketBody =
                "Support, " + Environment.NewLine +
                "Attached are my preferences files.  Below please describe your issue. " + Environment.NewLine + Environment.NewLine +
                "ENTER ISSUE HERE " + Environment.NewLine + Environment.NewLine +
                "Thanks, " + Environment.NewLine + Environment.NewLine +
                myFirstName + Environment.NewLine + Environment.NewLine +
                "DEV NOTE: No client data is attached in these preference files!" + Environment.NewLine;

            // The layout path comes from the host's current main-form layout; for a layout file
            // name x, the attached path is x.ai. Files that do not exist are skipped later, in
            // CreateOutlookSupportEmail.
            string uiDocFileName = HostApplication.UILayoutDesignerManager.GetCurrentLayout(LayoutType.MainForm).fileName;
            uiDocFileName = uiDocFileName + ".ai";

            CreateOutlookSupportEmail(
                "support@vendor.example",
                "Ai Support Request",
                ticketBody,
                new[]
                {
                    uiDocFileName,
                    Preferences.PromptFileNameAndPath,
                    Preferences.PreferenceConfigFile
                });
        }

        /// <summary>
        /// Drives Outlook through late-bound COM calls made by reflection, so no Outlook types are
        /// referenced at compile time. It creates a mail item, fills in To, Subject and Body, adds
        /// each existing attachment, then shows the draft for the user to send. Any exception,
        /// including Outlook being unavailable, ends in one error message box.
        /// </summary>
        private static void CreateOutlookSupportEmail(string to, string subject, string body, string[] attachmentFileNames)
        {
            object outlookApp = null;
            object mailItem = null;
            object attachments = null;

            try
            {
                outlookApp = GetOutlookApplication();
                if (outlookApp == null)
                    throw new InvalidOperationException("Microsoft Outlook could not be started.");

                // 0 = olMailItem
                mailItem = InvokeComMethod(outlookApp, "CreateItem", 0);

                SetComProperty(mailItem, "To", to);
                SetComProperty(mailItem, "Subject", subject);
                SetComProperty(mailItem, "Body", body);

                attachments = GetComProperty(mailItem, "Attachments");

                // Blank paths and paths whose file is missing are skipped without notice.
                // Path.GetFullPath resolves relative paths against the current directory and
                // throws on malformed paths; that exception reaches the catch and stops the whole
                // email.
                if (attachmentFileNames != null)
                {
                    foreach (var path in attachmentFileNames)
                    {
                        if (string.IsNullOrWhiteSpace(path))
                            continue;

                        var fullPath = System.IO.Path.GetFullPath(path);
                        if (!System.IO.File.Exists(fullPath))
                            continue;

                        InvokeComMethod(attachments, "Add", fullPath);
                    }
                }

                // false = non-modal draft window
                InvokeComMethod(mailItem, "Display", false);
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    "Unable to create the Outlook support email.\r\n\r\n" + ex.Message,
                    "Impact AI Studio",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Prefers a running Outlook found by Marshal.GetActiveObject, which throws when no active
        /// instance is registered. Only then does it look up the ProgID and start a new instance.
        /// </summary>
        private static object GetOutlookApplication()
        {
            Type outlookType;

            try
            {
                return Marshal.GetActiveObject("Outlook.Application");
            }
            catch
            {
                // Outlook is not already running; create a new instance.
            }

            // A null type means the ProgID is not registered on this machine.
            outlookType = Type.GetTypeFromProgID("Outlook.Application");
            if (outlookType == null)
                throw new InvalidOperationException("Microsoft Outlook is not installed or is not registered correctly.");

            return Activator.CreateInstance(outlookType);
        }

        /// <summary>
        /// InvokeMember on a COM object's runtime type dispatches by name at run time, with the
        /// arguments passed as given, such as the int 0 for CreateItem. A null target, for example
        /// a null Attachments object, throws before any call and ends up in the caller's catch.
        /// </summary>
        private static object InvokeComMethod(object target, string methodName, params object[] args)
        {
            if (target == null)
                throw new ArgumentNullException(nameof(target));

            return target.GetType().InvokeMember(
                methodName,
                BindingFlags.InvokeMethod,
                null,
                target,
                args);
        }

        /// <summary>
        /// Reads a named property through the same late binding, passing no arguments.
        /// </summary>
        private static object GetComProperty(object target, string propertyName)
        {
            if (target == null)
                throw new ArgumentNullException(nameof(target));

            return target.GetType().InvokeMember(
                propertyName,
                BindingFlags.GetProperty,
                null,
                target,
                null);
        }

        /// <summary>
        /// Wraps the single value in an argument array, which is the form SetProperty expects.
        /// </summary>
        private static void SetComProperty(object target, string propertyName, object value)
        {
            if (target == null)
                throw new ArgumentNullException(nameof(target));

            target.GetType().InvokeMember(
                propertyName,
                BindingFlags.SetProperty,
                null,
                target,
                new object[] { value });
        }

        /// <summary>
        /// Behaves like btnSelectFieldsContactNotes_Click. Both update tmpSelectedFieldsNotes, so
        /// whichever runs last decides what SaveChanges stores.
        /// </summary>
        private void btnSelectFieldsAttachedNotes_Click(object sender, EventArgs e)
        {
            using (var f = new frmResearchFields(HostApplication, HostFramework, tmpSelectedFieldsNotes, ACTTableName.CONTACTNOTES))
            if (f.ShowDialog() == DialogResult.OK)
            {
                tmpSelectedFieldsNotes = f.SelectedFields;
            }
        }

        /// <summary>
        /// Behaves like the history picker above and updates the same member.
        /// </summary>
        private void btnSelectFieldsAttachedHistory_Click(object sender, EventArgs e)
        {
            using (var f = new frmResearchFields(HostApplication, HostFramework, tmpSelectedFieldsHistory, ACTTableName.HISTORY))
            if (f.ShowDialog() == DialogResult.OK)
            {
                tmpSelectedFieldsHistory = f.SelectedFields;
            }
        }

        /// <summary>
        /// Behaves like the activity picker above and updates the same member.
        /// </summary>
        private void btnSelectFieldsAttachedActivity_Click(object sender, EventArgs e)
        {
            using (var f = new frmResearchFields(HostApplication, HostFramework, tmpSelectedFieldsActivity, ACTTableName.ACTIVITY))
            if (f.ShowDialog() == DialogResult.OK)
            {
                tmpSelectedFieldsActivity = f.SelectedFields;
            }
        }

        /// <summary>
        /// Reports are not created here; the message points the user to the prompt instead.
        /// </summary>
        private void btnReportNew_Click(object sender, EventArgs e)
        {
            MessageBox.Show("Please use the Ai Studio prompt to create new reports", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>
        /// The report grid is bound to data rows, and the focused row's Location column supplies
        /// the report path passed to the Report helper. If there is no selection, or MainView is
        /// not a GridView, the selection message is shown; helper exceptions are shown with their
        /// message.
        /// </summary>
        private void btnReportModify_Click(object sender, EventArgs e)
        {
            try
            {
                var gridView = grdReports.MainView as GridView;
                var row = gridView?.GetFocusedRow() as DataRowView;
                if (row == null)
                {
                    MessageBox.Show("Please select a report to modify.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }

                Gallanex.AI.UI.helpers.Report.Modify(HostApplication, HostFramework, Preferences, row.Row["Location"].ToString());
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Stop);
            }
        }

        /// <summary>
        /// Applies the same selection rule as modify, then the Report helper runs the report at
        /// that path.
        /// </summary>
        private void btnReportRun_Click(object sender, EventArgs e)
        {
            try
            {
                var gridView = grdReports.MainView as GridView;
                var row = gridView?.GetFocusedRow() as DataRowView;
                if (row == null)
                {
                    MessageBox.Show("Please select a report to run.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }

                Gallanex.AI.UI.helpers.Report.Run(HostApplication, HostFramework, Preferences, row.Row["Location"].ToString());
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Stop);
            }
        }

        /// <summary>
        /// Refreshes the list only when Report.Delete returns true. A DBNull Location becomes an
        /// empty string through ToString, since ?. guards only against null.
        /// </summary>
        private void btnReportDelete_Click(object sender, EventArgs e)
        {
            try
            {
                var gridView = grdReports.MainView as GridView;
                var row = gridView?.GetFocusedRow() as DataRowView;
                if (row == null)
                {
                    MessageBox.Show("Please select a report to delete.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }

                var fileName = row.Row["Location"]?.ToString();
                if (Gallanex.AI.UI.helpers.Report.Delete(fileName)) RefreshReports(false);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impacy AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Stop);
            }
        }

        /// <summary>
        /// The refresh button passes true, while a successful delete passes false.
        /// </summary>
        private void btnReportRefreh_Click(object sender, EventArgs e)
        {
            RefreshReports(true);
        }

        private void ddReportStyles_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// The clicked item's Tag must hold a boxed ReportStyle; any other tag makes the cast
        /// throw. The combo text becomes the enum member name, which SaveChanges stores under
        /// REPORT.STYLE.
        /// </summary>
        private void ReportStyle_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var selected = (Enumerators.ReportStyle)e.Item.Tag;
            ddReportStyles.Text = selected.ToString();
        }
    }
}
