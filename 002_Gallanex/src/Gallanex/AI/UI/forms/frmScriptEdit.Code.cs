using System;
using System.Drawing;
using System.Threading.Tasks;
using System.Windows.Forms;
using Act.Framework;
using Act.UI;
using CustomAIControls;
using Gallanex.AI.helpers;
using Gallanex.Compiler;
using static Gallanex.AI.Common.HelpersACTData;

namespace Gallanex.AI.UI.forms
{
    /// <summary>
    /// The rest of the script editor, which no folder holds: written from its callers (AIButtonHelper, which
    /// opens it for a button and reads the edits back, frmScriptEdit.cs and the handlers its InitializeComponent
    /// wires). The field, function, operator and action lists are those of Toolkit's formula editor
    /// (frmMathFunctionEdit), whose script editor this one is; the prompt goes to the AI managers
    /// (OpenAIScriptManager, OpenAICoachManager), a test run to AiCompiler.
    /// </summary>
    public partial class frmScriptEdit
    {
        private readonly ActApplication HostApplication;
        private readonly ActFramework HostFramework;
        private readonly ButtonAI button;
        private readonly Control hostControl;
        private readonly bool showCustomTables;
        private bool _awaitingSecondKey;
        private WindowsVoiceTypingHelper voiceTyping;

        /// <summary>The AI's preferences (the editor's zoom is kept there).</summary>
        internal PreferencesAI Preferences { get; }

        /// <summary>The table the button works on, and its entity's name.</summary>
        internal ACTTableName TableName { get; }
        internal string Entityname { get; }

        /// <summary>The edits, read by AIButtonHelper once the editor closes with OK (SaveChanges sets them).</summary>
        public string ScriptText { get; private set; }
        public bool isActive { get; private set; }
        public bool onNavigate { get; private set; }
        public bool isRunStartup { get; private set; }
        public bool isRunShutdown { get; private set; }
        public bool isActiveFieldChanged { get; private set; }
        public bool isActiveFormClose { get; private set; }
        public bool isActiveFormOpen { get; private set; }
        public bool isRunSchedule { get; private set; }
        public string isRunScheduleFileName { get; private set; }
        public int orderID { get; private set; }
        public Image btnImage { get; private set; }
        public string btnText { get; private set; }

        public frmScriptEdit(ActApplication hostApplication, ActFramework hostFramework, ACTTableName tableName, string entityName,
            PreferencesAI preferencesAI, bool showCustomTables, ButtonAI btn, bool savedPicture, PreferencesAI preferences, Control ctrl)
        {
            InitializeComponent();

            HostApplication = hostApplication;
            HostFramework = hostFramework;
            TableName = tableName;
            Entityname = entityName ?? string.Empty;
            Preferences = preferencesAI ?? preferences;
            this.showCustomTables = showCustomTables;
            button = btn;
            hostControl = ctrl;

            // The lists are filled from the table's fields; a double click pastes the field's GetValue/SetValue.
            lstFieldsGet.DoubleClick += lstFieldsGet_DoubleClick;
            lstFieldsSet.DoubleClick += lstFieldsSet_DoubleClick;
            TreeView2.DoubleClick += (s, e) => AddField();
            RichEditScript.KeyDown += richEditControl1_KeyDown;
            PopulateFieldLists();

            if (btn != null)
            {
                ReplaceScript(btn.ACTCodeSnippet);
                txtPrompt.Text = btn.OriginalPrompt ?? string.Empty;
                txtButtonText.Text = btn.ButtonName ?? btn.Text;
                chkActive.Checked = btn.IsActive;
                chkNavigate.Checked = btn.OnNavigate;
                chkRunStartup.Checked = btn.IsRunStartup;
                chkRunShutdown.Checked = btn.IsRunShutdown;
                chkActiveFieldChanged.Checked = btn.IsActiveFieldChanged;
                chkActiveFormClose.Checked = btn.IsActiveFormClose;
                chkActiveFormOpen.Checked = btn.IsActiveFormOpen;
                chkRunSchedule.Checked = btn.IsRunSchedule;
                isRunScheduleFileName = btn.IsRunScheduleFileName;
                spnOrder.Value = Math.Max(spnOrder.Minimum, Math.Min(spnOrder.Maximum, btn.OrderID));
                btnImage = btn.ImageOptions.Image;
            }
            pnlActive.Visible = chkActive.Checked;
            ShowScript(false);
        }

        /// <summary>Copies the editor's settings into the properties AIButtonHelper reads.</summary>
        internal bool SaveChanges()
        {
            try
            {
                ScriptText = RichEditScript.Text;
                btnText = txtButtonText.Text;
                isActive = chkActive.Checked;
                onNavigate = chkNavigate.Checked;
                isRunStartup = chkRunStartup.Checked;
                isRunShutdown = chkRunShutdown.Checked;
                isActiveFieldChanged = chkActiveFieldChanged.Checked;
                isActiveFormClose = chkActiveFormClose.Checked;
                isActiveFormOpen = chkActiveFormOpen.Checked;
                isRunSchedule = chkRunSchedule.Checked;
                orderID = (int)spnOrder.Value;
                if (button != null) button.OriginalPrompt = txtPrompt.Text;
                return true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
        }

        /// <summary>Sends the prompt to the AI and puts the script it writes in the editor (and the button's
        /// text it proposes, where the button has none).</summary>
        private async Task TrySend()
        {
            string prompt = txtPrompt.Text.Trim();
            if (prompt.Length == 0)
            {
                MessageBox.Show("Please describe what the script should do.", "Impact AI Studio");
                return;
            }
            await WithWaitCursor(async () =>
            {
                AiScriptResult result = await new OpenAIScriptManager().GenerateScriptAsync(HostFramework, prompt);
                ReplaceScript(result.Script);
                if (string.IsNullOrWhiteSpace(txtButtonText.Text) && !string.IsNullOrWhiteSpace(result.ButtonText))
                    txtButtonText.Text = result.ButtonText;
                ShowScript(true);
            });
        }

        /// <summary>Has the AI rework the current script along the prompt.</summary>
        private async Task UpdateScript()
        {
            if (RichEditScript.Text.Trim().Length == 0)
            {
                await TrySend();
                return;
            }
            await WithWaitCursor(async () =>
            {
                string repairPrompt = txtPrompt.Text.Trim() + "\r\n\r\n" + RichEditScript.Text;
                ReplaceScript(await new OpenAIScriptManager().RepairScriptAsync(HostFramework, repairPrompt));
                ShowScript(true);
            });
        }

        /// <summary>Has the AI coach rewrite the prompt into a better one.</summary>
        private async Task CoachPrompt()
        {
            if (txtPrompt.Text.Trim().Length == 0) return;
            await WithWaitCursor(async () =>
            {
                AiCoachResult result = await new OpenAICoachManager().GenerateCoachPromptAsync(txtPrompt.Text.Trim());
                if (!string.IsNullOrWhiteSpace(result.Prompt)) txtPrompt.Text = result.Prompt;
            });
        }

        /// <summary>Runs an AI call under the wait cursor; its failure is shown to the user.</summary>
        private async Task WithWaitCursor(Func<Task> work)
        {
            try
            {
                UseWaitCursor = true;
                await work();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                UseWaitCursor = false;
            }
        }

        private void ShowScript(bool show)
        {
            pnlScript.Visible = show;
            btnCodeToggle.Text = show ? "Hide Script" : "Show Script";
        }

        private void ToggleComment()
        {
            var doc = RichEditScript.Document;
            var paragraph = doc.Paragraphs.Get(doc.Selection.Start);
            if (paragraph != null && doc.GetText(paragraph.Range).StartsWith("//")) UncommentSelection();
            else CommentSelection();
        }

        // Handlers InitializeComponent wires.
        private void chkActive_CheckedChanged(object sender, EventArgs e) { pnlActive.Visible = chkActive.Checked; }

        private void btnTimer_Click(object sender, EventArgs e)
        {
            chkRunSchedule.Checked = !chkRunSchedule.Checked;
            chkRunonStartup_CheckedChanged(sender, e);
        }

        private void btnDictaionOpen_Click(object sender, EventArgs e)
        {
            try
            {
                if (voiceTyping == null) voiceTyping = new WindowsVoiceTypingHelper(txtPrompt, btnDictate, null, null);
                voiceTyping.Toggle();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private async void btnHelp_Click(object sender, EventArgs e) { await CoachPrompt(); }
        private async void btnCoach_Click(object sender, EventArgs e) { await CoachPrompt(); }
        private async void btnSend_Click(object sender, EventArgs e) { await TrySend(); }
        private async void btnGenerate_Click(object sender, EventArgs e) { await UpdateScript(); }

        private void btnCodeToggle_Click(object sender, EventArgs e) { ShowScript(!pnlScript.Visible); }

        private void spnOrder_EditValueChanged(object sender, EventArgs e) { orderID = (int)spnOrder.Value; }
        private void lblOrderApplied_Click(object sender, EventArgs e) { orderID = (int)spnOrder.Value; }

        /// <summary>Runs the editor's script once on the current record (as an action's button runs it).</summary>
        private void btnTestScript_Click(object sender, EventArgs e)
        {
            if (RichEditScript.Text.Trim().Length == 0)
            {
                MessageBox.Show("There is no script to run.", "Impact AI Studio");
                return;
            }
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                var errors = new AiCompiler(HostApplication, HostFramework, this).CompileAndRunCode(RichEditScript.Text, string.Empty, this, null, null);
                Cursor.Current = Cursors.Default;
                if (errors != null && errors.HasErrors)
                {
                    var text = new System.Text.StringBuilder();
                    foreach (System.CodeDom.Compiler.CompilerError error in errors)
                        text.AppendLine("Line " + error.Line + ": " + error.ErrorText);
                    MessageBox.Show(text.ToString(), "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            catch (Exception ex)
            {
                Cursor.Current = Cursors.Default;
                MessageBox.Show(ex.Message, "Impact AI Studio Execution Error");
            }
        }

        private void btnImageAdd_Click(object sender, EventArgs e)
        {
            using (var dialog = new OpenFileDialog { Filter = "Images|*.png;*.bmp;*.jpg;*.jpeg;*.gif;*.ico" })
            {
                if (dialog.ShowDialog(this) != DialogResult.OK) return;
                using (var image = Image.FromFile(dialog.FileName)) btnImage = new Bitmap(image);
            }
        }

        private void btnImageRemove_Click(object sender, EventArgs e) { btnImage = null; }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        /// <summary>Fills the Get and Set lists with the table's fields (name-and-field pairs, as AddGetValue/AddSetValue read them).</summary>
        private void PopulateFieldLists()
        {
            try
            {
                Act.Framework.MutableEntities.MutableEntityFieldDescriptor[] fields;
                switch (TableName)
                {
                    case ACTTableName.TBL_COMPANY: fields = HostFramework.Companies.GetFieldDescriptors(); break;
                    case ACTTableName.TBL_GROUP: fields = HostFramework.Groups.GetFieldDescriptors(); break;
                    case ACTTableName.TBL_OPPORTUNITY: fields = HostFramework.Opportunities.GetFieldDescriptors(); break;
                    default: fields = HostFramework.Contacts.GetFieldDescriptors(); break;
                }
                foreach (var field in fields)
                {
                    lstFieldsGet.Items.Add(new Objects.ObjectNamed(field, field.DisplayName));
                    lstFieldsSet.Items.Add(new Objects.ObjectNamed(field, field.DisplayName));
                }
            }
            catch (Exception ex)
            {
                Gallanex.Common.Utilities.LogError.Write(ex, "frmScriptEdit:PopulateFieldLists");
            }
        }

        // The lists of Toolkit's formula editor (frmMathFunctionEdit.5/.6), for the Type list's entries.
        internal void PopulateOperatorsList()
        {
            TreeView2.Nodes.Clear();
            string[,] operators =
            {
                { "+", "Plus  (+)" }, { "-", "Minus (-)" }, { "*", "Multiply (*)" }, { "/", "Divide (/)" },
                { "%", "Percentage (%)" }, { "|", "Bar (|)" }, { "&", "Ampersand (&)" }, { "==", "Equals (==)" },
                { "!=", "Not Equals (!=)" }, { "<", "Less Then (<)" }, { "<=", "Less Then or Equal (<=)" },
                { ">", "Greater Then (>)" }, { ">=", "Greater Then or Equal (>=)" }, { "In", "In (In)" },
                { "Between", "Between (Between)" }, { "And", "And (And)" }, { "Or", "Or (Or)" }, { "Not", "Not (Not)" }
            };
            for (int i = 0; i < operators.GetLength(0); i++) TreeView2.Nodes.Add("OPERATORS:" + operators[i, 0], operators[i, 1]);
        }

        internal void PopulateFunctionsList(string type)
        {
            TreeView2.Nodes.Clear();
            switch (type)
            {
                case "Math": PopulateFunctionMath(); break;
                case "DateTime": PopulateFunctionDateTime(); break;
                case "Logical": PopulateFunctionLogical(); break;
                case "String": PopulateFunctionString(); break;
                default:
                    PopulateFunctionMath();
                    PopulateFunctionDateTime();
                    PopulateFunctionLogical();
                    PopulateFunctionString();
                    break;
            }
        }

        private void AddNodes(string prefix, string[,] nodes)
        {
            for (int i = 0; i < nodes.GetLength(0); i++) TreeView2.Nodes.Add(prefix + nodes[i, 0], nodes[i, 1]);
        }

        private void PopulateFunctionMath()
        {
            AddNodes("FUNCTION:MATH:", new[,]
            {
                { "Value.Absolute(<NumberField1>)", "Absolute [NumberField]" },
                { "Value.Ceiling(<NumberField1>)", "Ceiling [NumberField]" },
                { "Value.ConvertToString(<NumberField1>)", "Convert To String [NumberField]" },
                { "Value.ConvertToNumber(<CharacterField1>)", "Convert To Whole Number [CharacterField]" },
                { "Value.ConvertToDecimal(<CharacterField1>)", "Convert To Decimal [CharacterField]" },
                { "Value.ConvertToDate(<CharacterField1>)", "Convert To Date [CharacterField]" },
                { "Value.Floor(<NumberField1>)", "Floor [NumberField]" },
                { "Value.Maximum(<NumberField1>, <Precision1>)", "Maximum [NumberField], [Precision]" },
                { "Value.Minimum(<NumberField1>, <Precision1>)", "Minimum [NumberField], [Precision]" },
                { "Value.Round(<NumberField1>)", "Round to whole number [NumberField]" },
                { "Value.Round(<NumberField1>, <Precision1>)", "Round to decimal [NumberField], [Precision]" }
            });
        }

        private void PopulateFunctionDateTime()
        {
            AddNodes("FUNCTION:MATH:", new[,]
            {
                { "Value.AddDays(<DateField1>, <Count1>)", "Add Days [DateField], [Count]" },
                { "Value.AddHours(<DateField1>, <Count1>)", "Add Hours [DateField], [Count]" },
                { "Value.AddMinutes(<DateField1>, <Count1>)", "Add Minutes [DateField], [Count]" },
                { "Value.AddMonths(<DateField1>, <Count1>)", "Add months [DateField], [Count]" },
                { "Value.AddYears(<DateField1>, <Count1>)", "Add AddYears [DateField], [Count]" },
                { "Value.DateDiffDay(<DateField1>, <DateField2>)", "Date Difference in days [DateField1], [DateField2]" },
                { "Value.DateDiffHour(<DateField1>, <DateField2>)", "Date Difference in hours [DateField1], [DateField2]" },
                { "Value.DateDiffMinute(<DateField1>, <DateField2>)", "Date Difference in minutes [DateField1], [DateField2)" },
                { "Value.DateDiffMonth(<DateField1>, <DateField2>)", "Date Difference in months [DateField1], [DateField2)" },
                { "Value.DateDiffYear(<DateField1>, <DateField2>)", "Date Difference in years [DateField1], [DateField2)" },
                { "Value.DateDiffYear(<DateField1>)", "Date field as day numeric [DateField1]" },
                { "Value.GetDayOfWeek(<DateField1>)", "Date field as day of week [DateField1]" },
                { "Value.GetDayOfMonth(<DateField1>)", "Date field as month [DateField1]" },
                { "Value.GetDayOfYear(<DateField1>)", "Date field as day of year [DateField1]" },
                { "Value.GetMonth(<DateField1>)", "Date field as month [DateField1]" },
                { "Value.GetHour(<DateField1>)", "Date field as hour [DateField1]" },
                { "Value.GetYear(<DateField1>)", "Date field as year [DateField1]" },
                { "Value.CurrentHour()", "Current Hour" },
                { "Value.CurrentMinute()", "Current Minute" },
                { "Value.CurrentMonth()", "Current Month" },
                { "Value.CurrentYear()", "Current Year" },
                { "Value.CurrentDate()", "Today as full date and time" },
                { "Value.CurrentDay()", "Today as date only" },
                { "Value.CurrentDateShort()", "Today as short date format" },
                { "Value.CurrentDateLong()", "Today as long date format" }
            });
        }

        private void PopulateFunctionLogical()
        {
            const string nl = "\r\n";
            string compare = "Int32 A = 3;" + nl + "Int32 B = 5;" + nl + "" + nl + "if (A == B)" + nl + "{" + nl + "  Console.WriteLine(\"A = B\");" + nl + "}" + nl
                + "else if (A > B) " + nl + "{" + nl + "  Console.WriteLine(\"A Is greater Then B\");" + nl + "}" + nl
                + "else if (A < B) " + nl + "{" + nl + "  Console.WriteLine(\"A Is less Then B\");" + nl + "}" + nl;
            string empty = "String A = \"FieldToCheck\" ;" + nl + "" + nl + "if ( String.IsNullOrEmpty(A) )" + nl + "{" + nl + "  Console.WriteLine(\" Field is empty\");" + nl + "}" + nl
                + "else " + nl + "{" + nl + "  Console.WriteLine(\"Field Has text\");" + nl + "}" + nl;
            string ask = "string message = \"Do you want to answer yes?\" ;" + nl + "string title = \"My Window\" ;" + nl + "MessageBoxButtons buttons = MessageBoxButtons.YesNo ;" + nl
                + "DialogResult result = MessageBox.Show(message, title, buttons) ;" + nl + "" + nl + "if (result == DialogResult.Yes)" + nl + "{" + nl + "  Console.WriteLine(\" User answered YES\");" + nl + "}" + nl
                + "else " + nl + "{" + nl + "  Console.WriteLine(\"User answered NO\");" + nl + "}" + nl;
            AddNodes("FUNCTION:MATH:", new[,]
            {
                { compare, "If a field equals another value" },
                { empty, "If a field is empy" },
                { empty, "If a value is between" },
                { "IsNull(value)", "Is Null" },
                { "IsNullOrEmpty(string)", "Is Null or Empty" },
                { "System.Windows.Forms.MessageBox.Show(\"Message here.\");", "Message box" },
                { "System.Diagnostics.Debugger.Break();", "Diagnostics" },
                { ask, "Ask a question" }
            });
        }

        private void PopulateFunctionString()
        {
            TreeView2.Nodes.Add("Function:Contact:<CharacterField1>.Contains(\"Value\")", "[Field] Contains this 'Value' ");
            AddNodes("FUNCTION:Contact:", new[,]
            {
                { "<CharacterField1>.EndsWith(\"Value\")", "[Field] EndsWith this 'Value' " },
                { "<CharacterField1>.StartsWith(\"Value\")", "[Field] StartsWith this 'Value' " },
                { "<CharacterField1>.ToUpper()", "[Field] to UPPERCASE" },
                { "<CharacterField1>.ToLower()", "[Field] to lowercase" },
                { "Value.ToProper(<CharacterField1>)", "[Field] to Proper Case" },
                { "<CharacterField1>.Trim()", "[Field] Remove Blank Spaces" },
                { "Value.Join(<CharacterField1>, <CharacterField2>)", "[Field1] + [Field2] Join two fields together " },
                { "<CharacterField1>.Replace(\"ValueToRemove\", \"ValueToAdd\")", "[Field] Replace <ValueToRemove> <ValueToAdd>" },
                { "Value.ConvertToString(<NumberField1>)", "[FieldNumeric] To String" }
            });
        }

        internal void PopulateActionsList()
        {
            TreeView2.Nodes.Clear();
            try
            {
                AddActions("Activity");
                AddActions("MENU");
                AddActions("Contact");
                AddActions("Company");
                AddActions("Group");
                AddActions("Opportunity");
                AddActions("History");
                AddActions("Note");
                AddActions("CUSTOM");
            }
            catch (Exception ex)
            {
                Gallanex.Common.Utilities.LogError.Write(ex, "frmScriptEdit:PopulateActionsList");
            }
        }

        private void AddActions(string actiontype)
        {
            string key = "ACTION:" + actiontype.ToUpper() + ":";
            switch (actiontype)
            {
                case "MENU":
                    TreeView2.Nodes.Add("act-ui://com.act/application/menu/file/synchronizenow", "act-ui://com.act/application/menu/file/synchronizenow");
                    break;
                case "Activity":
                    TreeView2.Nodes.Add(key + "CREATE:_EXTENDED", "Activity - Create _EXTENDED");
                    TreeView2.Nodes.Add(key + "CREATE:_WITHALARM", "Activity - Create _WITHALARM");
                    foreach (var activityType in HostFramework.Activities.GetActivityTypes())
                        TreeView2.Nodes.Add(key + "CREATE:" + activityType.Name, "Activity - Create " + activityType.Name);
                    break;
                case "Company":
                    AddNodes(key, new[,] { { "CREATE:COMPANY", "Company - Create" }, { "ATTACH:COMPANY", "Company - Attach" } });
                    break;
                case "Contact":
                    AddNodes(key, new[,] { { "CREATE:CONTACT", "Contact - Create" }, { "ATTACH:CONTACT", "Contact - Attach" }, { "DUPLICATE:CONTACT", "Contact - Duplicate" } });
                    break;
                case "Group":
                    AddNodes(key, new[,] { { "CREATE:GROUP", "Group - Create" }, { "ATTACH:GROUP", "Group - Attach" } });
                    break;
                case "Opportunity":
                    AddNodes(key, new[,]
                    {
                        { "ATTACH:OPPORTUNITY", "Opportunity - Attach" },
                        { "ATTACH:OPPORTUNITYCONTACTS", "Opportunity - Attach Contacts" },
                        { "ATTACH:OPPORTUNITYCOMPANIES", "Opportunity - Attach Companies" },
                        { "CREATENAMED:OPPORTUNITY", "Opportunity - Create  <Opportunity Name>  <Opportunity Stage>" },
                        { "CREATE:OPPORTUNITY", "Opportunity - Create" },
                        { "SHOW:OPPORTUNITY", "Opportunity - Show " },
                        { "ADD:OPPORTUNITYPRODUCT", "Opportunity - Add <Product>" },
                        { "ADD1:OPPORTUNITYPRODUCT", "Opportunity - Add <Product> <edit?>" },
                        { "ADDALL:OPPORTUNITYPRODUCT", "Opportunity - Add <Product> <quan> <cost> <price> <disc> <edit?>" }
                    });
                    break;
                case "History":
                    AddNodes(key, new[,] { { "CREATE:HISTORY", "History - Create" }, { "EDIT:HISTORY", "History - Create and Edit" } });
                    break;
                case "Note":
                    AddNodes(key, new[,] { { "CREATE:NOTE", "Note - Create" }, { "EDIT:NOTE", "Note - Create and Edit" } });
                    break;
                case "CUSTOM":
                    // The database's custom tables (the formula editor lists Impact's custom-table views).
                    if (!showCustomTables || HostFramework.CustomEntities == null) break;
                    foreach (var table in HostFramework.CustomEntities.GetCustomSubEntities())
                    {
                        TreeView2.Nodes.Add(key + "CREATE:TBL_CUSTOM-" + table.Name, table.DisplayName + " - Create");
                        TreeView2.Nodes.Add(key + "EDIT:TBL_CUSTOM-" + table.Name, table.DisplayName + " - Create and Edit");
                    }
                    break;
            }
        }
    }
}
