/*
 * Shows an AI or general exception in a fixed dialog and can turn it into a plain-text support
 * report. Each constructor stores either exai or ex, plus optional diagnostics, then calls
 * LoadFromAIException or LoadFromException to fill the label, the docs link and the suggestion
 * combo. For AI errors, UiBody is read as JSON for an assistantMessage string and a
 * suggestedPrompts array; any parse failure falls back to showing UiBody as-is. The copy button
 * builds the report from the same fields, puts it on the clipboard and opens a new mail item
 * through late-bound COM calls.
 */
using System;
using System.Drawing;
using System.Media;
using System.Text;
using System.Windows.Forms;
using System.Diagnostics;
using Gallanex.UI.Common.forms;
using Gallanex.AI.UI.helpers;
using Gallanex.AI.Managers;
using System.Net.Http;
using Newtonsoft.Json.Linq;
using Newtonsoft.Json;
using System.Reflection;
using System.Runtime.InteropServices;

namespace Gallanex.AI.UI.forms
{
    public partial class frmAiError : Form
    {
        /// <summary>
        /// Each constructor sets only one of these two; which one is non-null decides both what the
        /// dialog shows and which branch BuildClipboardText writes.
        /// </summary>
        OpenAiException exai = null;
        private Exception ex = null;

        /// <summary>
        /// The diagnostics are used only in the support report, never in the visible dialog, and
        /// stay null when the two-argument constructors are used.
        /// </summary>
        private object diagnosticObject = null;
        private string diagnosticTitle = null;
        private string diagnosticSql = null;
        private string diagnosticPrompt = null;

        public frmAiError(OpenAiException execpt)
        {
            InitializeComponent();
            pictureBox1.Image = ResourceLoader.GetBitmap("Ai_Error");
            // With an inner exception, the Yes button is hidden and the No button is relabelled
            // OK, leaving one button that closes the dialog. The diagnostic overload below does
            // not do this.
            if (execpt.InnerException != null)
            {
                btnOK.Visible = false;
                btnNo.Text = "OK";
            }
            exai = execpt;
            LoadFromAIException();
        }

        public frmAiError(Exception execpt)
        {
            InitializeComponent();
            pictureBox1.Image =  ResourceLoader.GetBitmap("Ai_Error");
            ex = execpt;
            LoadFromException();
        }
        public frmAiError(OpenAiException execpt, object diagnosticObject, string diagnosticSql = null, string diagnosticPrompt = null, string diagnosticTitle = "AiResult")
        {
            InitializeComponent();
            pictureBox1.Image = ResourceLoader.GetBitmap("Ai_Error");
            exai = execpt;

            this.diagnosticObject = diagnosticObject;
            this.diagnosticSql = diagnosticSql;
            this.diagnosticPrompt = diagnosticPrompt;
            this.diagnosticTitle = diagnosticTitle;

            LoadFromAIException();
        }

        /// <summary>
        /// diagnosticTitle becomes the heading above the serialized diagnosticObject in the report;
        /// it defaults to "AiResult".
        /// </summary>
        public frmAiError(Exception execpt, object diagnosticObject, string diagnosticSql = null, string diagnosticPrompt = null, string diagnosticTitle = "AiResult")
        {
            InitializeComponent();
            pictureBox1.Image = ResourceLoader.GetBitmap("Ai_Error");
            ex = execpt;

            this.diagnosticObject = diagnosticObject;
            this.diagnosticSql = diagnosticSql;
            this.diagnosticPrompt = diagnosticPrompt;
            this.diagnosticTitle = diagnosticTitle;

            LoadFromException();
        }


        private void frmAiError_Load(object sender, EventArgs e)
        {

        }
   

        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            // Plays the system error sound each time the dialog is shown, after the base OnShown
            // has run.
            SystemSounds.Hand.Play();
        }

        public string GetSuggestion
        {
            get
            {
                // Returns the combo's current text, or an empty string when nothing is selected,
                // for example when UiBody held no suggestions.
                return cboSuggestions.EditValue == null ? string.Empty : cboSuggestions.EditValue.ToString();
            }
        }
        private void LoadFromException()
        {
            // A null exception is accepted and shows a generic message. The docs link is hidden in
            // both cases because a plain Exception has no UiUrl.
            if (ex != null)
            {
                lblMessage.Text = ex.Message;
                linkDocs.Visible = false;
            }
            else
            {
                lblMessage.Text = "Unknown error.";
                linkDocs.Visible = false;
            }
        }
        private void LoadFromAIException()
        {
            if (exai == null)
            {
                lblMessage.Text = "Unknown AI Studio error.";
                linkDocs.Visible = false;
            }
            else
            {
                // An assistantMessage in the JSON body takes priority; otherwise the raw UiBody
                // text, JSON included, is shown as the message.
                string assistantMessage = TryGetAssistantMessage(exai.UiBody);

                lblMessage.Text = !string.IsNullOrWhiteSpace(assistantMessage)
                    ? assistantMessage
                    : exai.UiBody;

                LoadSuggestedPrompts(exai.UiBody);

                if (!string.IsNullOrWhiteSpace(exai.UiUrl))
                {
                    linkDocs.Text = exai.UiUrl;
                    linkDocs.Links.Clear();
                    // Making the whole link text the link and storing the URL as LinkData is what
                    // lets linkDocs_LinkClicked read the target back from e.Link.
                    linkDocs.Links.Add(0, exai.UiUrl.Length, exai.UiUrl);
                    linkDocs.Visible = true;
                }
                else
                {
                    linkDocs.Visible = false;
                }
            }
        }

        /// <summary>
        /// Returns the trimmed value of one top-level property, or null for a blank body, a missing
        /// or blank property, or text that is not a JSON object. Example: body {"code":" 42 "} with
        /// "code" returns "42".
        /// </summary>
        private string TryGetStringFromUiBody(string uiBody, string propertyName)
        {
            if (string.IsNullOrWhiteSpace(uiBody))
                return null;

            try
            {
                JObject obj = JObject.Parse(uiBody);

                string value = obj[propertyName]?.ToString();

                return string.IsNullOrWhiteSpace(value)
                    ? null
                    : value.Trim();
            }
            catch
            {
                return null;
            }
        }

        private void LoadSuggestedPrompts(string uiBody)
        {
            // The combo is cleared and hidden first, so it becomes visible only when at least one
            // usable suggestion is found.
            cboSuggestions.Properties.Items.Clear();
            cboSuggestions.EditValue = null;
            cboSuggestions.Visible = false;

            if (string.IsNullOrWhiteSpace(uiBody))
                return;

            try
            {
                JObject obj = JObject.Parse(uiBody);
                // The as cast yields null when suggestedPrompts is missing or is not an array, so
                // a single string value is treated as no suggestions.
                JArray suggestions = obj["suggestedPrompts"] as JArray;

                if (suggestions == null || suggestions.Count == 0)
                    return;

                foreach (JToken token in suggestions)
                {
                    // Non-string tokens are kept as their JSON text; blank entries are dropped and
                    // the others are trimmed. For example, ["  a ", "", "b"] yields two items, "a"
                    // and "b".
                    string text = token != null ? token.ToString() : null;
                    if (!string.IsNullOrWhiteSpace(text))
                    {
                        cboSuggestions.Properties.Items.Add(text.Trim());
                    }
                }
                if (cboSuggestions.Properties.Items.Count > 0)
                {
                    cboSuggestions.Visible = true;
                    // Preselects the first suggestion so GetSuggestion returns it even if the user
                    // never opens the list.
                    cboSuggestions.SelectedIndex = 0;
                   
                }
            }
            catch
            {
                cboSuggestions.Visible = false;
            }

            // This shrink step runs only when control reaches the end, that is when the array held
            // only blank entries or parsing threw. The early returns above leave the panel and
            // label sizes as set in the designer.
            if (cboSuggestions.Properties.Items.Count == 0)
            {
                lblMessage.Height = 140;
                pnlSuggestions.Visible = false;
            }
        }

        private string TryGetAssistantMessage(string uiBody)
        {
            if (string.IsNullOrWhiteSpace(uiBody))
                return null;

            try
            {
                JObject obj = JObject.Parse(uiBody);

                // Prefer explicit AI-generated user message
                JToken msgToken = obj["assistantMessage"];
                // A string token gives its raw text; an object or array token would give its JSON
                // text instead.
                if (msgToken != null)
                {
                    string msg = msgToken.ToString();
                    if (!string.IsNullOrWhiteSpace(msg))
                        return msg.Trim();
                }



                return null;
            }
            catch
            {
                // Not JSON or parsing failed
                return null;
            }
        }
        private void linkDocs_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            // LinkData is the URL stored by LoadFromAIException; the null-conditional guards a
            // link added without data.
            string url = e.Link.LinkData?.ToString();
            if (!string.IsNullOrEmpty(url))
            {
                // UseShellExecute makes the shell open the URL with the default handler rather
                // than treating it as an executable path.
                Process.Start(new ProcessStartInfo
                {
                    FileName = url,
                    UseShellExecute = true
                });
            }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnCopy_Click(object sender, EventArgs e)
        {
            string report = BuildClipboardText();

            // Clipboard.SetText rejects empty text, hence the guard; the mail item is created
            // whether or not the clipboard was set.
            if (!string.IsNullOrWhiteSpace(report))
            {
                Clipboard.SetText(report);
            }
            CreateOutlookSupportEmail("support@helpdesk.example", "Ai Support", report);

        }

        /// <summary>
        /// All Outlook access is late-bound through reflection, so no interop assembly is
        /// referenced. Any failure, including Outlook being absent, ends in an error message box
        /// and is not rethrown.
        /// </summary>
        private static void CreateOutlookSupportEmail(string to, string subject, string body)
        {
            object outlook = null;
            object mail = null;

            try
            {
                outlook = GetOutlookApplication();
                if (outlook == null)
                    throw new InvalidOperationException("Microsoft Outlook could not be started.");

                // Item type 0 is passed straight to CreateItem; the returned object is then given
                // recipient, subject and body as COM properties.
                mail = InvokeComMethod(outlook, "CreateItem", 0);

                SetComProperty(mail, "To", to);
                SetComProperty(mail, "Subject", subject);
                SetComProperty(mail, "Body", body);

                // false = show the message window without blocking
                InvokeComMethod(mail, "Display", false);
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
        /// Sets a property by name through the COM dispatch binder and throws ArgumentNullException
        /// when there is no target.
        /// </summary>
        static void SetComProperty(object target, string propertyName, object value)
        {
            if (target == null) throw new ArgumentNullException(nameof(target));

            target.GetType().InvokeMember(
                propertyName,
                BindingFlags.SetProperty,
                binder: null,
                target: target,
                args: new object[] { value });
        }
        private static object GetOutlookApplication()
        {
            // Prefer attaching to an existing Outlook instance
            try
            {
                // GetActiveObject attaches to an Outlook that is already running and throws when
                // none is registered as active. The empty catch turns that into the fallback
                // below.
                return Marshal.GetActiveObject("Outlook.Application");
            }
            catch
            {
                // Fall through and try creating it
            }

            Type outlookType = Type.GetTypeFromProgID("Outlook.Application");
            if (outlookType == null)
                throw new InvalidOperationException("Microsoft Outlook is not installed or is not registered correctly.");

            // Reached only when no running instance was found; it starts a new Outlook process
            // from its registered ProgID.
            return Activator.CreateInstance(outlookType);
        }

        /// <summary>
        /// Because args is a params array, a call such as InvokeComMethod(mail, "Display", false)
        /// passes a single boolean argument.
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
        /// Reads a property by name through the same dispatch binder, passing no arguments.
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
        /// Writes a fixed header with time, machine, user and OS, then one exception section, then
        /// the diagnostics. The AI branch is checked first and returns early, so at most one
        /// exception section appears.
        /// </summary>
        private string BuildClipboardText()
        {
            StringBuilder sb = new StringBuilder();

            sb.AppendLine("Impact AI Studio Error Report");
            sb.AppendLine(new string('=', 80));
            sb.AppendLine("Timestamp: " + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"));
            sb.AppendLine("Machine: " + Environment.MachineName);
            sb.AppendLine("User: " + Environment.UserName);
            sb.AppendLine("OS: " + Environment.OSVersion.ToString());

            try
            {
                // GetExecutingAssembly is the assembly containing this form, so the version
                // reported is that assembly's version, not necessarily the host executable's.
                Assembly asm = Assembly.GetExecutingAssembly();
                if (asm != null)
                {
                    AssemblyName name = asm.GetName();

                    if (name != null && name.Version != null)
                    {
                        sb.AppendLine("App Version: " + name.Version.ToString());
                    }
                }
            }
            catch
            {
                // Ignore version lookup issues
            }

            sb.AppendLine();

            // Each AI field is written under its own heading, with null printed as an empty line,
            // so the layout stays the same however many fields are set.
            if (exai != null)
            {
                sb.AppendLine("Exception Kind: OpenAiException");
                sb.AppendLine();

                sb.AppendLine("Message:");
                sb.AppendLine(exai.Message ?? "");
                sb.AppendLine();

                sb.AppendLine("UiMessage:");
                sb.AppendLine(exai.UiMessage ?? "");
                sb.AppendLine();

                sb.AppendLine("UiBody:");
                sb.AppendLine(exai.UiBody ?? "");
                sb.AppendLine();

                sb.AppendLine("UiCode:");
                sb.AppendLine(exai.UiCode ?? "");
                sb.AppendLine();

                sb.AppendLine("UiUrl:");
                sb.AppendLine(exai.UiUrl ?? "");
                sb.AppendLine();

                sb.AppendLine("DiagnosticDetails:");
                sb.AppendLine(exai.DiagnosticDetails ?? "");
                sb.AppendLine();

                sb.AppendLine("GeneratedJson:");
                sb.AppendLine(exai.GeneratedJson ?? "");
                sb.AppendLine();

                sb.AppendLine("RawMessage:");
                sb.AppendLine(exai.RawMessage ?? "");
                sb.AppendLine();

                sb.AppendLine("OpenAiException.ToString():");
                sb.AppendLine(exai.ToString());
                sb.AppendLine();

                if (exai.InnerException != null)
                {
                    sb.AppendLine("Inner Exception:");
                    sb.AppendLine(exai.InnerException.ToString());
                    sb.AppendLine();
                }

                AppendDiagnostics(sb);

                return sb.ToString();
            }

            if (ex != null)
            {
                // The full type name stands in for the fixed "OpenAiException" label used in the
                // AI branch.
                sb.AppendLine("Exception Kind: " + ex.GetType().FullName);
                sb.AppendLine();

                sb.AppendLine("Message:");
                sb.AppendLine(ex.Message ?? "");
                sb.AppendLine();

                sb.AppendLine("Exception Details:");
                sb.AppendLine(ex.ToString());
                sb.AppendLine();

                if (ex.InnerException != null)
                {
                    sb.AppendLine("Inner Exception:");
                    sb.AppendLine(ex.InnerException.ToString());
                    sb.AppendLine();
                }

                AppendDiagnostics(sb);

                return sb.ToString();
            }

            // Last-resort fallback if somehow nothing is present
            sb.AppendLine("No exception information was available.");
            sb.AppendLine();
            // Reached when a constructor was given a null exception; the diagnostics are still
            // appended so the prompt and SQL survive.
            AppendDiagnostics(sb);

            return sb.ToString();
        }

        private void AppendDiagnostics(StringBuilder sb)
        {
            // Sections are written in a fixed order: prompt, then SQL, then the object. Blank
            // prompt or SQL text is skipped entirely.
            if (!string.IsNullOrWhiteSpace(diagnosticPrompt))
            {
                sb.AppendLine("Prompt:");
                sb.AppendLine(diagnosticPrompt);
                sb.AppendLine();
            }

            if (!string.IsNullOrWhiteSpace(diagnosticSql))
            {
                sb.AppendLine("SQL:");
                sb.AppendLine(diagnosticSql);
                sb.AppendLine();
            }

            if (diagnosticObject != null)
            {
                sb.AppendLine(diagnosticTitle ?? "Diagnostic Object");
                sb.AppendLine(new string('-', 80));

                try
                {
                    // The object is serialized as indented JSON. If serialization throws, the
                    // error and the object's ToString output are written instead, so the report is
                    // still produced.
                    string json = JsonConvert.SerializeObject(
                        diagnosticObject,
                        Formatting.Indented);

                    sb.AppendLine(json);
                }
                catch (Exception ex2)
                {
                    sb.AppendLine("Unable to serialize diagnostic object.");
                    sb.AppendLine(ex2.ToString());
                    sb.AppendLine();
                    sb.AppendLine("Diagnostic Object ToString():");
                    sb.AppendLine(diagnosticObject.ToString());
                }

                sb.AppendLine();
            }
        }
    }
}
