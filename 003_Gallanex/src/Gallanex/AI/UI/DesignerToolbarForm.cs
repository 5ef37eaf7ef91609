/*
 * A floating designer palette that lets the user drag new buttons, toolbars and events onto a
 * hosting designer and edit the item the host has selected. Three visible "Add" controls each
 * start a drag whose payload is a hidden template control created in Load, stored under the
 * typeof(ButtonAI) key, with a cursor drawn from that template. The host passes in the selected
 * control through SetSelectedButton, and the properties panel then edits that control's text,
 * image and script in place. Close, drag, edit and remove actions are relayed to the host through
 * public events rather than handled here. Closing is funnelled through one confirmation path, and
 * _closingInternally marks the closes that must not ask again.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Act.Framework;
using Act.UI;
using CustomAIControls;
using DevExpress.XtraBars;
using static Gallanex.AI.Common.HelpersDesigner;
using Gallanex.AI.UI.helpers;
using Gallanex.Shared.SearchResultsEx;
using static Gallanex.AI.Common.HelpersACTData;
using static Gallanex.UI.Common.DocumentImportForm;
using System.Drawing.Printing;
using Gallanex.AI.Common;

namespace Gallanex.AI.UI
{
    public partial class DesignerToolbarForm : Form
    {
        #region Private/Public Variables

        /// <summary>
        /// Hidden templates created in Load and never added to Controls; each is the drag payload
        /// and cursor source for its type, and ButtonTemplate_Click copies a chosen layout onto
        /// them.
        /// </summary>
        private ButtonButton dragButtonTemplate;
        private ButtonEvent dragEventTemplate;
        private ButtonToolbar dragToolBarTemplate;
        /// <summary>
        /// Set just before a confirmed or host-requested Close so that OnFormClosing lets the close
        /// through instead of turning it into a cancel prompt.
        /// </summary>
        private bool _closingInternally = false;

        internal DevExpress.XtraEditors.DropDownButton btnClose;
        internal DevExpress.XtraEditors.DropDownButton btnCancel;
        internal ButtonButton btnToDrag;
        internal DevExpress.XtraEditors.DropDownButton btnEditScript;

        private ActFramework HostFramework;
        private ActApplication HostApplication;
        private ACTTableName TableName;
        private string Entityname;
        private PreferencesAI PreferencesAI;
        private DevExpress.XtraBars.PopupMenu buttonMenubtn;
        private DevExpress.XtraBars.PopupMenu buttonMenuevt;
        private DevExpress.XtraBars.PopupMenu buttonMenutb;
        private DevExpress.XtraBars.BarManager barManagerbtn;
        private DevExpress.XtraBars.BarManager barManagertb;
        private DevExpress.XtraBars.BarManager barManagerevt;
        /// <summary>
        /// Shared by all three drags: built on mouse-down, then applied on every GiveFeedback until
        /// the drop ends.
        /// </summary>
        private Cursor dragCursor;
        private DevExpress.XtraEditors.DropDownButton btnImageRemove;
        private DevExpress.XtraEditors.DropDownButton btnImageAdd;
        internal DevExpress.XtraEditors.LabelControl labelControl2;
        internal Panel panel1;
        internal Panel panel2;
        internal DevExpress.XtraEditors.LabelControl labelControl1;
        private Panel pnlProperties;
        internal DevExpress.XtraEditors.TextEdit txtButtonText;
        /// <summary>
        /// Target of every property editor on this form; null means nothing is selected and the
        /// properties panel is disabled.
        /// </summary>
        private CustomAIControls.ButtonAI selectedButton;
        internal DevExpress.XtraEditors.LabelControl labelControl3;
        public bool ImpactDesignMode = true;

        private System.ComponentModel.IContainer components = null;
        private DevExpress.XtraEditors.DropDownButton btnToDragDD;
        private DevExpress.XtraEditors.DropDownButton tbToDragDD;
        private DevExpress.XtraEditors.DropDownButton btnRemoveButton;
        private PictureBox pictureBox1;
        private PictureBox pictureBox2;
        private ButtonEvent evtToDrag;
        private DevExpress.XtraEditors.DropDownButton evtToDragDD;
        internal Panel panel3;
        internal DevExpress.XtraEditors.LabelControl labelControl4;
        internal Panel panel4;
        private PictureBox pictureBox3;
        internal DevExpress.XtraEditors.LabelControl labelControl5;
        private DevExpress.XtraEditors.DropDownButton dropDownButton1;
        internal ButtonButton tbToDrag;
        internal Panel panel5;
        internal Panel panel6;
        internal DevExpress.XtraEditors.LabelControl labelControl6;
        #endregion Private/Public Variables

        #region Public Properties + Methods

        /// <summary>
        /// Called by the host whenever the selection changes; null clears the panel. Buttons show
        /// ButtonName and toolbars or events show EventName, which is the same split used when
        /// editing, templating and drawing cursors.
        /// </summary>
        public void SetSelectedButton(CustomAIControls.ButtonAI btn)
        {
            selectedButton = btn;

            pnlProperties.Enabled = selectedButton != null;
            btnRemoveButton.Enabled = selectedButton != null;

            // Unhooked while the box is filled so that loading the selection's name does not write
            // it straight back into the control via txtButtonText_TextChanged.
            txtButtonText.TextChanged -= txtButtonText_TextChanged;

            if (selectedButton == null)
            {
                txtButtonText.Text = "";
            }
            else { 
            
                selectedButton.IsSelected = true;
                
                if(btn.EventType == Enumerators.AiDesignMode.Button)
                {
                    txtButtonText.Text = selectedButton.ButtonName;
                }
                else { 
                    txtButtonText.Text = selectedButton.EventName;
                }   
            }

            txtButtonText.TextChanged += txtButtonText_TextChanged;

        }

        #endregion Public Properties + Methods

        #region Public Event Handlers

        /// <summary>
        /// Raised for the host to act on; this form only reports the action and does not add,
        /// remove or save items itself.
        /// </summary>
        public event EventHandler CloseClicked;
        public event EventHandler CancelClicked;
        public event EventHandler DragClicked;
        public event EventHandler EditClicked;
        public event EventHandler TestClicked;
        public event EventHandler RemoveClicked;

        #endregion Public Event Handlers

        #region Constructors

        /// <summary>
        /// InitializeComponent must run first because the lines below configure and subscribe to
        /// the controls it creates.
        /// </summary>
        public DesignerToolbarForm(ActApplication hostApplication, ActFramework hostFramework, ACTTableName tableName, string sEntityname, PreferencesAI preferencesAI)
        {

            InitializeComponent();

            HostApplication = hostApplication;
            HostFramework = hostFramework;
            TableName = tableName;
            Entityname = sEntityname;

            this.PreferencesAI = preferencesAI;

            // Runs after InitializeComponent, so this tool-window border replaces the FixedDialog
            // style set there.
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.StartPosition = FormStartPosition.Manual;
            this.TopMost = false;
            this.ShowInTaskbar = false;

            btnEditScript.ImageOptions.Image = ResourceLoader.GetBitmap("icon-Script-edit-16");
            btnRemoveButton.ImageOptions.Image = ResourceLoader.GetBitmap("icon-delete-16");

            // btnEditScript also has btnEditScript_Click attached in InitializeComponent, which
            // subscribed first, so a Modify click runs the in-form edit and then raises
            // EditClicked.
            btnClose.Click += (s, e) => CloseClicked?.Invoke(this, EventArgs.Empty);
            btnToDrag.Click += (s, e) => DragClicked?.Invoke(this, EventArgs.Empty);
            tbToDrag.Click += (s, e) => DragClicked?.Invoke(this, EventArgs.Empty);
            btnEditScript.Click += (s, e) => EditClicked?.Invoke(this, EventArgs.Empty);
            // Cancel does not raise CancelClicked directly; it goes through the same Yes/No
            // confirmation used when the user closes the window.
            btnCancel.Click += (s, e) => CancelDesignerFromButton();

            btnToDrag.MouseDown += btnToDrag_MouseDown;
            btnToDrag.GiveFeedback += btnToDrag_GiveFeedback;

            tbToDrag.MouseDown += tbToDrag_MouseDown;
            tbToDrag.GiveFeedback += tbToDrag_GiveFeedback;

            evtToDrag.MouseDown += evtToDrag_MouseDown;
            evtToDrag.GiveFeedback += evtToDrag_GiveFeedback;

            txtButtonText.TextChanged += txtButtonText_TextChanged;

            this.Controls.Add(btnClose);
            this.Controls.Add(btnCancel);
        }

        /// <summary>
        /// Re-entry guard: a second request that arrives while the confirmation or the cancel is
        /// being processed returns at once instead of showing another prompt.
        /// </summary>
        private bool _cancelInProgress = false;
        private void CancelDesignerFromButton()
        {
            if (_cancelInProgress) return;
            _cancelInProgress = true;

            try
            {
                var jRResult = MessageBox.Show(
                    "Are you sure you want to cancel the designer?\n\nAll changes will be lost.",
                    "Impact AI Studio",
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Question);

                // Any answer other than Yes leaves the form open with _closingInternally still
                // false.
                if (jRResult != DialogResult.Yes)
                    return;

                // Must be set before Close below, or OnFormClosing would see a user close, cancel
                // it and prompt again.
                _closingInternally = true;

                // Notify hosting form
                CancelClicked?.Invoke(this, EventArgs.Empty);

                // Safety guard
                if (!this.IsDisposed)
                    this.Close();
            }
            finally
            {
                // Reset in finally so a later cancel still works after a No answer or an exception
                // from a CancelClicked handler.
                _cancelInProgress = false;
            }
        }

        #endregion Constructors

        #region InitializeComponent

        /// <summary>
        /// Lays out the palette. The three drag controls are preset to Button, Toolbar and Event
        /// types, and the properties panel and Remove start disabled until SetSelectedButton
        /// supplies a selection.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnClose = new DevExpress.XtraEditors.DropDownButton();
            this.btnCancel = new DevExpress.XtraEditors.DropDownButton();
            this.btnEditScript = new DevExpress.XtraEditors.DropDownButton();
            this.btnImageRemove = new DevExpress.XtraEditors.DropDownButton();
            this.btnImageAdd = new DevExpress.XtraEditors.DropDownButton();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.panel1 = new System.Windows.Forms.Panel();
            this.panel2 = new System.Windows.Forms.Panel();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.pnlProperties = new System.Windows.Forms.Panel();
            this.txtButtonText = new DevExpress.XtraEditors.TextEdit();
            this.btnRemoveButton = new DevExpress.XtraEditors.DropDownButton();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.btnToDragDD = new DevExpress.XtraEditors.DropDownButton();
            this.tbToDragDD = new DevExpress.XtraEditors.DropDownButton();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.pictureBox2 = new System.Windows.Forms.PictureBox();
            this.evtToDragDD = new DevExpress.XtraEditors.DropDownButton();
            this.panel3 = new System.Windows.Forms.Panel();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.panel4 = new System.Windows.Forms.Panel();
            this.evtToDrag = new CustomAIControls.ButtonEvent();
            this.btnToDrag = new CustomAIControls.ButtonButton();
            this.pictureBox3 = new System.Windows.Forms.PictureBox();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.dropDownButton1 = new DevExpress.XtraEditors.DropDownButton();
            this.tbToDrag = new CustomAIControls.ButtonButton();
            this.panel5 = new System.Windows.Forms.Panel();
            this.panel6 = new System.Windows.Forms.Panel();
            this.labelControl6 = new DevExpress.XtraEditors.LabelControl();
            this.panel1.SuspendLayout();
            this.pnlProperties.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox2)).BeginInit();
            this.panel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox3)).BeginInit();
            this.panel5.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnClose
            // 
            this.btnClose.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnClose.Location = new System.Drawing.Point(23, 18);
            this.btnClose.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnClose.LookAndFeel.UseWindowsXPTheme = true;
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(140, 40);
            this.btnClose.TabIndex = 1;
            this.btnClose.Text = "Close Designer";
            // 
            // btnCancel
            // 
            this.btnCancel.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnCancel.ImageOptions.ImageIndex = 7;
            this.btnCancel.Location = new System.Drawing.Point(23, 64);
            this.btnCancel.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnCancel.LookAndFeel.UseWindowsXPTheme = true;
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnCancel.Size = new System.Drawing.Size(140, 40);
            this.btnCancel.TabIndex = 2;
            this.btnCancel.Text = "Cancel Changes";
            // 
            // btnEditScript
            // 
            this.btnEditScript.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnEditScript.ImageOptions.ImageIndex = 7;
            this.btnEditScript.Location = new System.Drawing.Point(25, 152);
            this.btnEditScript.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnEditScript.LookAndFeel.UseWindowsXPTheme = true;
            this.btnEditScript.Name = "btnEditScript";
            this.btnEditScript.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnEditScript.Size = new System.Drawing.Size(140, 40);
            this.btnEditScript.TabIndex = 3;
            this.btnEditScript.Text = "Modify";
            this.btnEditScript.Click += new System.EventHandler(this.btnEditScript_Click);
            // 
            // btnImageRemove
            // 
            this.btnImageRemove.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnImageRemove.Location = new System.Drawing.Point(70, 42);
            this.btnImageRemove.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnImageRemove.LookAndFeel.UseWindowsXPTheme = true;
            this.btnImageRemove.Name = "btnImageRemove";
            this.btnImageRemove.Size = new System.Drawing.Size(70, 26);
            this.btnImageRemove.TabIndex = 2;
            this.btnImageRemove.Text = "- Image";
            this.btnImageRemove.Click += new System.EventHandler(this.btnImageRemove_Click);
            // 
            // btnImageAdd
            // 
            this.btnImageAdd.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnImageAdd.Location = new System.Drawing.Point(0, 42);
            this.btnImageAdd.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnImageAdd.LookAndFeel.UseWindowsXPTheme = true;
            this.btnImageAdd.Name = "btnImageAdd";
            this.btnImageAdd.Size = new System.Drawing.Size(67, 26);
            this.btnImageAdd.TabIndex = 1;
            this.btnImageAdd.Text = "+ Image";
            this.btnImageAdd.Click += new System.EventHandler(this.btnImageAdd_Click);
            // 
            // labelControl2
            // 
            this.labelControl2.Appearance.BackColor = System.Drawing.Color.White;
            this.labelControl2.Appearance.Options.UseBackColor = true;
            this.labelControl2.Location = new System.Drawing.Point(30, 385);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(80, 13);
            this.labelControl2.TabIndex = 6;
            this.labelControl2.Text = "Drag Add Button";
            // 
            // panel1
            // 
            this.panel1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.panel1.Controls.Add(this.panel2);
            this.panel1.Controls.Add(this.labelControl1);
            this.panel1.Location = new System.Drawing.Point(0, 532);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(186, 24);
            this.panel1.TabIndex = 10;
            // 
            // panel2
            // 
            this.panel2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(247)))), ((int)(((byte)(142)))), ((int)(((byte)(54)))));
            this.panel2.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel2.Location = new System.Drawing.Point(0, 22);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(186, 2);
            this.panel2.TabIndex = 1;
            // 
            // labelControl1
            // 
            this.labelControl1.Appearance.BackColor = System.Drawing.Color.White;
            this.labelControl1.Appearance.Options.UseBackColor = true;
            this.labelControl1.Location = new System.Drawing.Point(23, 6);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(49, 13);
            this.labelControl1.TabIndex = 0;
            this.labelControl1.Text = "Properties";
            // 
            // pnlProperties
            // 
            this.pnlProperties.Controls.Add(this.txtButtonText);
            this.pnlProperties.Controls.Add(this.btnImageAdd);
            this.pnlProperties.Controls.Add(this.btnImageRemove);
            this.pnlProperties.Enabled = false;
            this.pnlProperties.Location = new System.Drawing.Point(23, 557);
            this.pnlProperties.Name = "pnlProperties";
            this.pnlProperties.Size = new System.Drawing.Size(140, 147);
            this.pnlProperties.TabIndex = 0;
            // 
            // txtButtonText
            // 
            this.txtButtonText.Font = new System.Drawing.Font("Segoe UI", 8.25F);
            this.txtButtonText.Location = new System.Drawing.Point(0, 11);
            this.txtButtonText.Name = "txtButtonText";
            this.txtButtonText.Padding = new System.Windows.Forms.Padding(5, 2, 5, 2);
            this.txtButtonText.SelectionLength = 0;
            this.txtButtonText.SelectionStart = 0;
            this.txtButtonText.Size = new System.Drawing.Size(140, 22);
            this.txtButtonText.TabIndex = 0;
            // 
            // btnRemoveButton
            // 
            this.btnRemoveButton.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnRemoveButton.Enabled = false;
            this.btnRemoveButton.Location = new System.Drawing.Point(25, 198);
            this.btnRemoveButton.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnRemoveButton.LookAndFeel.UseWindowsXPTheme = true;
            this.btnRemoveButton.Name = "btnRemoveButton";
            this.btnRemoveButton.Size = new System.Drawing.Size(140, 40);
            this.btnRemoveButton.TabIndex = 4;
            this.btnRemoveButton.Text = "Remove";
            this.btnRemoveButton.Click += new System.EventHandler(this.button1_Click);
            // 
            // labelControl3
            // 
            this.labelControl3.Appearance.BackColor = System.Drawing.Color.White;
            this.labelControl3.Appearance.Options.UseBackColor = true;
            this.labelControl3.Location = new System.Drawing.Point(30, 458);
            this.labelControl3.Name = "labelControl3";
            this.labelControl3.Size = new System.Drawing.Size(76, 13);
            this.labelControl3.TabIndex = 8;
            this.labelControl3.Text = "Drag Add Event";
            // 
            // btnToDragDD
            // 
            this.btnToDragDD.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.SplitButton;
            this.btnToDragDD.Location = new System.Drawing.Point(144, 401);
            this.btnToDragDD.Name = "btnToDragDD";
            this.btnToDragDD.Size = new System.Drawing.Size(19, 37);
            this.btnToDragDD.TabIndex = 5;
            // 
            // tbToDragDD
            // 
            this.tbToDragDD.Location = new System.Drawing.Point(0, 0);
            this.tbToDragDD.Name = "tbToDragDD";
            this.tbToDragDD.Size = new System.Drawing.Size(135, 23);
            this.tbToDragDD.TabIndex = 0;
            // 
            // pictureBox1
            // 
            this.pictureBox1.Location = new System.Drawing.Point(8, 415);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(11, 14);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.pictureBox1.TabIndex = 319;
            this.pictureBox1.TabStop = false;
            // 
            // pictureBox2
            // 
            this.pictureBox2.Location = new System.Drawing.Point(8, 482);
            this.pictureBox2.Name = "pictureBox2";
            this.pictureBox2.Size = new System.Drawing.Size(11, 14);
            this.pictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.pictureBox2.TabIndex = 320;
            this.pictureBox2.TabStop = false;
            // 
            // evtToDragDD
            // 
            this.evtToDragDD.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.SplitButton;
            this.evtToDragDD.Location = new System.Drawing.Point(146, 414);
            this.evtToDragDD.Name = "evtToDragDD";
            this.evtToDragDD.Size = new System.Drawing.Size(19, 37);
            this.evtToDragDD.TabIndex = 9;
            // 
            // panel3
            // 
            this.panel3.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.panel3.Controls.Add(this.labelControl4);
            this.panel3.Controls.Add(this.panel4);
            this.panel3.Location = new System.Drawing.Point(0, 278);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(186, 23);
            this.panel3.TabIndex = 3;
            // 
            // labelControl4
            // 
            this.labelControl4.Appearance.BackColor = System.Drawing.Color.White;
            this.labelControl4.Appearance.Options.UseBackColor = true;
            this.labelControl4.Location = new System.Drawing.Point(23, 6);
            this.labelControl4.Name = "labelControl4";
            this.labelControl4.Size = new System.Drawing.Size(37, 13);
            this.labelControl4.TabIndex = 1;
            this.labelControl4.Text = "Buttons";
            // 
            // panel4
            // 
            this.panel4.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(247)))), ((int)(((byte)(142)))), ((int)(((byte)(54)))));
            this.panel4.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel4.Location = new System.Drawing.Point(0, 21);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(186, 2);
            this.panel4.TabIndex = 0;
            // 
            // evtToDrag
            // 
            this.evtToDrag.ACTCodeSnippet = "";
            this.evtToDrag.ACTField = "";
            this.evtToDrag.AIEnabled = false;
            this.evtToDrag.ButtonEnabled = true;
            this.evtToDrag.ButtonName = "";
            this.evtToDrag.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.evtToDrag.Create_Date = new System.DateTime(((long)(0)));
            this.evtToDrag.Cursor = System.Windows.Forms.Cursors.Hand;
            this.evtToDrag.DatabaseName = null;
            this.evtToDrag.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.evtToDrag.Edit_Date = new System.DateTime(((long)(0)));
            this.evtToDrag.EntityBindingSource = null;
            this.evtToDrag.EntityManager = null;
            this.evtToDrag.EntityName = "CONTACT";
            this.evtToDrag.EntityType = null;
            this.evtToDrag.EventName = "Event Name";
            this.evtToDrag.EventType = Enumerators.AiDesignMode.Event;
            this.evtToDrag.FormulaText = null;
            this.evtToDrag.FunctionText = null;
            this.evtToDrag.HostApplication = null;
            this.evtToDrag.HostFramework = null;
            this.evtToDrag.ID = new System.Guid("00000000-0000-0000-0000-000000000000");
            this.evtToDrag.IsActive = false;
            this.evtToDrag.IsActiveFieldChanged = false;
            this.evtToDrag.IsActiveFormClose = false;
            this.evtToDrag.IsActiveFormOpen = false;
            this.evtToDrag.IsRunSchedule = false;
            this.evtToDrag.IsRunScheduleFileName = null;
            this.evtToDrag.IsRunShutdown = false;
            this.evtToDrag.IsRunStartup = false;
            this.evtToDrag.IsSelected = false;
            this.evtToDrag.LayoutName = "";
            this.evtToDrag.Location = new System.Drawing.Point(25, 474);
            this.evtToDrag.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat;
            this.evtToDrag.Name = "evtToDrag";
            this.evtToDrag.OnNavigate = false;
            this.evtToDrag.OrderID = 0;
            this.evtToDrag.OriginalPrompt = "";
            this.evtToDrag.OverrideFieldText = null;
            this.evtToDrag.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.evtToDrag.ResultsFieldText = null;
            this.evtToDrag.RuleAction = null;
            this.evtToDrag.RuleCondition = null;
            this.evtToDrag.RunWizard = true;
            this.evtToDrag.Size = new System.Drawing.Size(115, 37);
            this.evtToDrag.TabIndex = 7;
            this.evtToDrag.TableName = null;
            this.evtToDrag.Text = "Add Event";
            this.evtToDrag.TriggerFieldName = null;
            this.evtToDrag.UserID = new System.Guid("00000000-0000-0000-0000-000000000000");
            this.evtToDrag.Click += new System.EventHandler(this.dropDownButton1_Click);
            // 
            // btnToDrag
            // 
            this.btnToDrag.ACTCodeSnippet = "";
            this.btnToDrag.ACTField = null;
            this.btnToDrag.AIEnabled = false;
            this.btnToDrag.AllowDrop = true;
            this.btnToDrag.Appearance.Options.UseTextOptions = true;
            this.btnToDrag.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            this.btnToDrag.ButtonEnabled = true;
            this.btnToDrag.ButtonName = "";
            this.btnToDrag.Create_Date = new System.DateTime(((long)(0)));
            this.btnToDrag.Cursor = System.Windows.Forms.Cursors.SizeAll;
            this.btnToDrag.DatabaseName = null;
            this.btnToDrag.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnToDrag.Edit_Date = new System.DateTime(((long)(0)));
            this.btnToDrag.EntityBindingSource = null;
            this.btnToDrag.EntityManager = null;
            this.btnToDrag.EntityName = "CONTACT";
            this.btnToDrag.EntityType = null;
            this.btnToDrag.EventName = "Button Text";
            this.btnToDrag.EventType = Enumerators.AiDesignMode.Button;
            this.btnToDrag.FormulaText = null;
            this.btnToDrag.FunctionText = null;
            this.btnToDrag.HostApplication = null;
            this.btnToDrag.HostFramework = null;
            this.btnToDrag.ID = new System.Guid("00000000-0000-0000-0000-000000000000");
            this.btnToDrag.ImageOptions.ImageIndex = 7;
            this.btnToDrag.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnToDrag.IsActive = false;
            this.btnToDrag.IsActiveFieldChanged = false;
            this.btnToDrag.IsActiveFormClose = false;
            this.btnToDrag.IsActiveFormOpen = false;
            this.btnToDrag.IsRunSchedule = false;
            this.btnToDrag.IsRunScheduleFileName = null;
            this.btnToDrag.IsRunShutdown = false;
            this.btnToDrag.IsRunStartup = false;
            this.btnToDrag.IsSelected = false;
            this.btnToDrag.LayoutName = "";
            this.btnToDrag.Location = new System.Drawing.Point(23, 401);
            this.btnToDrag.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnToDrag.LookAndFeel.UseWindowsXPTheme = true;
            this.btnToDrag.Name = "btnToDrag";
            this.btnToDrag.OnNavigate = false;
            this.btnToDrag.OrderID = 0;
            this.btnToDrag.OriginalPrompt = "";
            this.btnToDrag.OverrideFieldText = null;
            this.btnToDrag.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnToDrag.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light;
            this.btnToDrag.ResultsFieldText = null;
            this.btnToDrag.RuleAction = null;
            this.btnToDrag.RuleCondition = null;
            this.btnToDrag.RunWizard = true;
            this.btnToDrag.Size = new System.Drawing.Size(117, 40);
            this.btnToDrag.TabIndex = 4;
            this.btnToDrag.TableName = null;
            this.btnToDrag.Text = "Add Button";
            this.btnToDrag.TriggerFieldName = null;
            this.btnToDrag.UserID = new System.Guid("00000000-0000-0000-0000-000000000000");
            // 
            // pictureBox3
            // 
            this.pictureBox3.Location = new System.Drawing.Point(8, 340);
            this.pictureBox3.Name = "pictureBox3";
            this.pictureBox3.Size = new System.Drawing.Size(11, 14);
            this.pictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.pictureBox3.TabIndex = 324;
            this.pictureBox3.TabStop = false;
            // 
            // labelControl5
            // 
            this.labelControl5.Appearance.BackColor = System.Drawing.Color.White;
            this.labelControl5.Appearance.Options.UseBackColor = true;
            this.labelControl5.Location = new System.Drawing.Point(30, 316);
            this.labelControl5.Name = "labelControl5";
            this.labelControl5.Size = new System.Drawing.Size(84, 13);
            this.labelControl5.TabIndex = 323;
            this.labelControl5.Text = "Drag Add Toolbar";
            // 
            // dropDownButton1
            // 
            this.dropDownButton1.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.SplitButton;
            this.dropDownButton1.Location = new System.Drawing.Point(144, 332);
            this.dropDownButton1.Name = "dropDownButton1";
            this.dropDownButton1.Size = new System.Drawing.Size(19, 23);
            this.dropDownButton1.TabIndex = 322;
            // 
            // tbToDrag
            // 
            this.tbToDrag.ACTCodeSnippet = "";
            this.tbToDrag.ACTField = null;
            this.tbToDrag.AIEnabled = false;
            this.tbToDrag.AllowDrop = true;
            this.tbToDrag.Appearance.Options.UseTextOptions = true;
            this.tbToDrag.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            this.tbToDrag.ButtonEnabled = true;
            this.tbToDrag.ButtonName = "";
            this.tbToDrag.Create_Date = new System.DateTime(((long)(0)));
            this.tbToDrag.Cursor = System.Windows.Forms.Cursors.SizeAll;
            this.tbToDrag.DatabaseName = null;
            this.tbToDrag.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.tbToDrag.Edit_Date = new System.DateTime(((long)(0)));
            this.tbToDrag.EntityBindingSource = null;
            this.tbToDrag.EntityManager = null;
            this.tbToDrag.EntityName = "CONTACT";
            this.tbToDrag.EntityType = null;
            this.tbToDrag.EventName = "Toolbar Text";
            this.tbToDrag.EventType = Enumerators.AiDesignMode.Toolbar;
            this.tbToDrag.FormulaText = null;
            this.tbToDrag.FunctionText = null;
            this.tbToDrag.HostApplication = null;
            this.tbToDrag.HostFramework = null;
            this.tbToDrag.ID = new System.Guid("00000000-0000-0000-0000-000000000000");
            this.tbToDrag.ImageOptions.ImageIndex = 7;
            this.tbToDrag.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.tbToDrag.IsActive = false;
            this.tbToDrag.IsActiveFieldChanged = false;
            this.tbToDrag.IsActiveFormClose = false;
            this.tbToDrag.IsActiveFormOpen = false;
            this.tbToDrag.IsRunSchedule = false;
            this.tbToDrag.IsRunScheduleFileName = null;
            this.tbToDrag.IsRunShutdown = false;
            this.tbToDrag.IsRunStartup = false;
            this.tbToDrag.IsSelected = false;
            this.tbToDrag.LayoutName = "";
            this.tbToDrag.Location = new System.Drawing.Point(23, 332);
            this.tbToDrag.LookAndFeel.UseDefaultLookAndFeel = false;
            this.tbToDrag.LookAndFeel.UseWindowsXPTheme = true;
            this.tbToDrag.Name = "tbToDrag";
            this.tbToDrag.OnNavigate = false;
            this.tbToDrag.OrderID = 0;
            this.tbToDrag.OriginalPrompt = "";
            this.tbToDrag.OverrideFieldText = null;
            this.tbToDrag.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.tbToDrag.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light;
            this.tbToDrag.ResultsFieldText = null;
            this.tbToDrag.RuleAction = null;
            this.tbToDrag.RuleCondition = null;
            this.tbToDrag.RunWizard = true;
            this.tbToDrag.Size = new System.Drawing.Size(117, 27);
            this.tbToDrag.TabIndex = 321;
            this.tbToDrag.TableName = null;
            this.tbToDrag.Text = "Add Toolbar";
            this.tbToDrag.TriggerFieldName = null;
            this.tbToDrag.UserID = new System.Guid("00000000-0000-0000-0000-000000000000");
            // 
            // panel5
            // 
            this.panel5.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.panel5.Controls.Add(this.panel6);
            this.panel5.Controls.Add(this.labelControl6);
            this.panel5.Location = new System.Drawing.Point(0, 119);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(186, 24);
            this.panel5.TabIndex = 325;
            // 
            // panel6
            // 
            this.panel6.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(247)))), ((int)(((byte)(142)))), ((int)(((byte)(54)))));
            this.panel6.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel6.Location = new System.Drawing.Point(0, 22);
            this.panel6.Name = "panel6";
            this.panel6.Size = new System.Drawing.Size(186, 2);
            this.panel6.TabIndex = 1;
            // 
            // labelControl6
            // 
            this.labelControl6.Appearance.BackColor = System.Drawing.Color.White;
            this.labelControl6.Appearance.Options.UseBackColor = true;
            this.labelControl6.Location = new System.Drawing.Point(23, 6);
            this.labelControl6.Name = "labelControl6";
            this.labelControl6.Size = new System.Drawing.Size(72, 13);
            this.labelControl6.TabIndex = 0;
            this.labelControl6.Text = "Button Options";
            // 
            // DesignerToolbarForm
            // 
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(186, 250);
            this.Controls.Add(this.panel5);
            this.Controls.Add(this.pictureBox3);
            this.Controls.Add(this.btnEditScript);
            this.Controls.Add(this.labelControl5);
            this.Controls.Add(this.dropDownButton1);
            this.Controls.Add(this.btnRemoveButton);
            this.Controls.Add(this.tbToDrag);
            this.Controls.Add(this.panel3);
            this.Controls.Add(this.evtToDragDD);
            this.Controls.Add(this.evtToDrag);
            this.Controls.Add(this.pictureBox1);
            this.Controls.Add(this.pictureBox2);
            this.Controls.Add(this.labelControl2);
            this.Controls.Add(this.labelControl3);
            this.Controls.Add(this.btnToDragDD);
            this.Controls.Add(this.pnlProperties);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.btnToDrag);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnClose);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DesignerToolbarForm";
            this.Text = "Designer";
            this.Load += new System.EventHandler(this.DesignerToolbarForm_Load);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.pnlProperties.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox2)).EndInit();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox3)).EndInit();
            this.panel5.ResumeLayout(false);
            this.panel5.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion InitializeComponent

        #region Event Handlers

        /// <summary>
        /// Creates one BarManager and popup menu per drag type and the hidden templates; the drag
        /// handlers depend on these templates, so a drag has a payload only after Load has run.
        /// </summary>
        private void DesignerToolbarForm_Load(object sender, EventArgs e)
        {
            barManagertb = new BarManager();
            barManagertb.Form = this;


            barManagerbtn = new BarManager();
            barManagerbtn.Form = this;

            barManagerevt = new BarManager();
            barManagerevt.Form = this;

            buttonMenubtn = new PopupMenu(barManagerbtn);
            btnToDragDD.DropDownControl = buttonMenubtn;

            buttonMenutb = new PopupMenu(barManagertb);
            tbToDragDD.DropDownControl = buttonMenubtn;

            buttonMenuevt = new PopupMenu(barManagerevt);
            evtToDragDD.DropDownControl = buttonMenuevt;


            dragToolBarTemplate = new ButtonToolbar();
            dragButtonTemplate = new ButtonButton();
            dragEventTemplate = new ButtonEvent();

            // Templates exist only to carry data and render a cursor, so they are never shown.
            dragToolBarTemplate.Visible = false;
            dragButtonTemplate.Visible = false;
            dragEventTemplate.Visible = false;

            PopulateButtonDropdown();
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            if (_closingInternally)
            {
                base.OnFormClosing(e);
                return;
            }

            // Clicking the window's close box is cancelled and routed to the confirmation; other
            // close reasons, such as an owner or system close, proceed normally.
            if (e.CloseReason == CloseReason.UserClosing)
            {
                e.Cancel = true;
                CancelDesignerFromButton();
                return;
            }

            base.OnFormClosing(e);
        }

        /// <summary>
        /// Host-driven close with no confirmation; it returns early if the form is already
        /// disposed.
        /// </summary>
        public void CloseToolbarFromDesigner()
        {
            if (this.IsDisposed)
                return;

            _closingInternally = true;
            this.Close();
        } 
       
        private void PopulateButtonDropdown()
        {
            
           
        }

        /// <summary>
        /// Handles a popup item whose Tag is a ButtonLayoutInfo. The layout is copied onto both the
        /// visible palette control and the hidden drag template of the same type, so the caption,
        /// cursor and dropped payload all match. Items without that Tag, or of another type, change
        /// nothing.
        /// </summary>
        private void ButtonTemplate_Click(object sender, ItemClickEventArgs e)
        {
            var info = e.Item.Tag as ButtonLayoutInfo;
            if (info == null) return;

            if (info.EventType == Enumerators.AiDesignMode.Button)
            {
                ApplyTemplateToButton(info, btnToDrag);
                ApplyTemplateToButton(info, dragButtonTemplate);
            }
            else if (info.EventType == Enumerators.AiDesignMode.Toolbar)
            {
                ApplyTemplateToButton(info, tbToDrag);
                ApplyTemplateToButton(info, dragToolBarTemplate);
            }
            else if (info.EventType == Enumerators.AiDesignMode.Event)
            {
                ApplyTemplateToButton(info, evtToDrag);
                ApplyTemplateToButton(info, dragEventTemplate);
            }
        }

        /// <summary>
        /// Copies a saved layout onto a control. The caption comes from ButtonName for buttons and
        /// from EventName otherwise.
        /// </summary>
        private void ApplyTemplateToButton(ButtonLayoutInfo info, CustomAIControls.ButtonAI btn)
        {
            if (info == null || btn == null) return;

            btn.ButtonName = info.ButtonName;
            btn.ACTCodeSnippet = info.ACTCodeSnippet;
            btn.ACTField = info.ACTField;
            
            btn.AIEnabled = info.AIEnabled;

            if (info.EventType == Enumerators.AiDesignMode.Button)
            {
                btn.Text = info.ButtonName;
            }
            else {
                btn.Text = info.EventName;
            }
            
            btn.EventName = info.EventName;
            btn.EventType = info.EventType;
            btn.LayoutName = info.LayoutName;
            btn.DatabaseName = info.DatabaseName;
            btn.UserID = info.UserID;
            btn.Edit_Date = info.Edit_Date;

            // ButtonImage takes priority; PreviewImage is the fallback, and the image becomes null
            // when both are null.
            btn.ImageOptions.Image = info.ButtonImage ?? info.PreviewImage;

            // Keeps the source layout reachable from the control for later use.
            btn.Tag = info;
        }

        /// <summary>
        /// Opens the shared edit dialog for the selected control. A non-null result copies back the
        /// script, prompt, navigation flag, activation and trigger flags, schedule settings and
        /// order; name, caption and image are left as they are.
        /// </summary>
        private void btnEditScript_Click(object sender, EventArgs e)
        {

            var btn = AIButtonHelper.EditButton(HostApplication, HostFramework, ACTTableName.CONTACT, "CONTACT", this.PreferencesAI, true, selectedButton, false,null, this.Parent);

            if (btn != null)
            {
                selectedButton.ACTCodeSnippet = btn.ACTCodeSnippet;
                selectedButton.OriginalPrompt = btn.OriginalPrompt;

                selectedButton.OnNavigate = btn.OnNavigate;

                selectedButton.IsActive = btn.IsActive;
                selectedButton.IsRunStartup = btn.IsRunStartup;
                selectedButton.IsRunShutdown = btn.IsRunShutdown;

                selectedButton.IsActiveFieldChanged = btn.IsActiveFieldChanged;
                selectedButton.IsActiveFormClose = btn.IsActiveFormClose;
                selectedButton.IsActiveFormOpen = btn.IsActiveFormOpen;
                selectedButton.IsRunSchedule = btn.IsRunSchedule;
                selectedButton.IsRunScheduleFileName = btn.IsRunScheduleFileName;

                selectedButton.OrderID = btn.OrderID;
            }

        }

        private void btnImageRemove_Click(object sender, EventArgs e)
        {

            DialogResult result = MessageBox.Show("You want to remove the image.",
                                                  "Impact AI Studio",
                                                      MessageBoxButtons.YesNo,
                                                      MessageBoxIcon.Question);

            // Only a Yes answer clears the image; the control keeps its other properties.
            if (result == DialogResult.Yes)
            {
                selectedButton.ImageOptions.Image = null;
            }

        }

        private void btnImageAdd_Click(object sender, EventArgs e)
        {
            try
            {
                // The file dialog starts in the plugin icon folder under the application's startup
                // path.
                string sFolder = System.Windows.Forms.Application.StartupPath + @"\Plugins\Gallanex Computing\CustomViewIcons\";

                OpenFileDialog OD = new OpenFileDialog
                {
                    Filter = "Image Files (*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG",
                    InitialDirectory = sFolder,
                    Title = "Impact Studio"
                };

                
                if (OD.ShowDialog() != DialogResult.OK) return;

                // Checked in order: file size first, then pixel dimensions, and each failure
                // returns without changing the selection.
                const int WARN_KB = 100;   // 100KB
                const int WARN_W = 128;
                const int WARN_H = 128;

                System.IO.FileInfo fi = new System.IO.FileInfo(OD.FileName);
                // 100 KB is 102,400 bytes, so a 150 KB file (153,600 bytes) is rejected before it
                // is decoded.
                if (fi.Length > (WARN_KB * 1024))
                {
                    MessageBox.Show(
                        $"Image file is too large.\n\nMaximum size: {WARN_KB} KB",
                        "Impact AI Studio",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning);
                    return;
                }

                using (var temp = Image.FromFile(OD.FileName))
                {
                    // Either side over 128 rejects the image: a 64 x 200 image fails on height
                    // alone.
                    if (temp.Width > WARN_W || temp.Height > WARN_H)
                    {
                        MessageBox.Show(
                            $"Image is too large.\n\nMaximum size: {WARN_W} x {WARN_H}",
                            "Impact AI Studio",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning);
                        return;
                    }

                    // Copies the pixels into a new Bitmap because Image.FromFile keeps the file
                    // locked until temp is disposed at the end of the using block.
                    selectedButton.ImageOptions.Image = new Bitmap(temp);
                }

            }
            catch (Exception error)
            {
                throw error;
            }
        }

        /// <summary>
        /// Left button only. The payload is the hidden template instance itself, keyed by
        /// typeof(ButtonAI), so a drop target must request data with that same type key.
        /// </summary>
        private void evtToDrag_MouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left) return;

            dragCursor = CreateCursorFromControl(dragEventTemplate);

            DataObject dataObject = new DataObject();
            dataObject.SetData(typeof(ButtonAI), dragEventTemplate);

            // DoDragDrop blocks until the drop or cancel. Because btnToDrag starts every drag,
            // GiveFeedback is raised on btnToDrag; all three feedback handlers apply the same
            // shared dragCursor.
            btnToDrag.DoDragDrop(dataObject, DragDropEffects.Copy);
        }
        private void btnToDrag_MouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left) return;

            dragCursor = CreateCursorFromControl(dragButtonTemplate);

            DataObject dataObject = new DataObject();
            dataObject.SetData(typeof(ButtonAI), dragButtonTemplate);

            btnToDrag.DoDragDrop(dataObject, DragDropEffects.Copy);
        }

        private void tbToDrag_MouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left) return;

            dragCursor = CreateCursorFromControl(dragToolBarTemplate);

            DataObject dataObject = new DataObject();
            dataObject.SetData(typeof(ButtonAI), dragToolBarTemplate);

            btnToDrag.DoDragDrop(dataObject, DragDropEffects.Copy);
        }
        /// <summary>
        /// Raised repeatedly during a drag; turning off default cursors lets the rendered template
        /// image replace the standard copy cursor.
        /// </summary>
        private void evtToDrag_GiveFeedback(object sender, GiveFeedbackEventArgs e)
        {
            e.UseDefaultCursors = false;
            Cursor.Current = dragCursor;
        }

        private void btnToDrag_GiveFeedback(object sender, GiveFeedbackEventArgs e)
        {
            e.UseDefaultCursors = false;
            Cursor.Current = dragCursor;
        }

        private void tbToDrag_GiveFeedback(object sender, GiveFeedbackEventArgs e)
        {
            e.UseDefaultCursors = false;
            Cursor.Current = dragCursor;
        }

        /// <summary>
        /// Builds a drag cursor that looks like the item being added. The template is never
        /// parented, so CreateControl gives it a handle before DrawToBitmap renders it at its
        /// current size. Toolbars use a copy of their assigned image instead of a rendering. The
        /// bitmap becomes an icon handle through GetHicon and is wrapped as a Cursor, and a null
        /// control yields a null cursor.
        /// </summary>
        private Cursor CreateCursorFromControl(CustomAIControls.ButtonAI ctrl)
        {
            if (ctrl == null) return null;

            // The caption is refreshed from the stored name first so that the rendered cursor
            // shows the current text.
            if (ctrl.EventType == Enumerators.AiDesignMode.Button)
            {
                ctrl.Text = ctrl.ButtonName;
            } else {
                ctrl.Text = ctrl.EventName;
            }

            ctrl.CreateControl();

            var bmp = new Bitmap(ctrl.Width, ctrl.Height);

            if(ctrl.EventType == Enumerators.AiDesignMode.Toolbar)
            {               
                bmp = new Bitmap((ctrl.ImageOptions.Image as Bitmap));
            }
            else { 
                ctrl.DrawToBitmap(bmp, new Rectangle(Point.Empty, ctrl.Size));
            }
            

            IntPtr icoPtr = bmp.GetHicon();

            var cursor = new Cursor(icoPtr);

            return cursor;
        }

        /// <summary>
        /// Writes edits live into the selected control: the caption, plus ButtonName for buttons or
        /// EventName for toolbars and events.
        /// </summary>
        private void txtButtonText_TextChanged(object sender, EventArgs e)
        {
            if (selectedButton == null) return;
            // Assigned only when it differs, which avoids a redundant change and repaint on the
            // control.
            if (selectedButton.Text != txtButtonText.Text) selectedButton.Text = txtButtonText.Text;

            if (selectedButton.EventType == Enumerators.AiDesignMode.Button)
            {
                selectedButton.ButtonName = txtButtonText.Text;
            }
            else
            {
                selectedButton.EventName = txtButtonText.Text;
            }
        }

        /// <summary>
        /// The Remove button asks the host to delete the selection; RemoveClicked is raised with
        /// null event args only when something is selected. Exceptions from its handlers are
        /// swallowed here.
        /// </summary>
        private void button1_Click(object sender, EventArgs e)
        {
            try
            {
                if (selectedButton == null)
                    return;

                RemoveClicked?.Invoke(this, null);
            }
            catch { }
        }

        #endregion Event Handlers

        #region Private Properties + Methods

        [DllImport("user32.dll")]
        private static extern bool DestroyIcon(IntPtr handle);

        /// <summary>
        /// Attached to evtToDrag.Click in InitializeComponent, so clicking the Add Event template
        /// empties its caption.
        /// </summary>
        private void dropDownButton1_Click(object sender, EventArgs e)
        {
            evtToDrag.Text = "";
        }

        #endregion Private Properties + Methods
         
    }
}
