namespace Gallanex.AI.UI.forms
{
    public partial class frmScriptEdit : System.Windows.Forms.Form
    {
        private void InitializeComponent()
        {
            DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions imageListBoxItemImageOptions1 = new DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions();
            DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions imageListBoxItemImageOptions2 = new DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions();
            DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions imageListBoxItemImageOptions3 = new DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions();
            DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions imageListBoxItemImageOptions5 = new DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions();
            DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions imageListBoxItemImageOptions6 = new DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions();
            DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions imageListBoxItemImageOptions7 = new DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions();
            DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions imageListBoxItemImageOptions16 = new DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions();
            DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions imageListBoxItemImageOptions17 = new DevExpress.XtraEditors.Controls.ImageListBoxItemImageOptions();
            this.lstFieldsGet = new DevExpress.XtraEditors.ListBoxControl();
            this.lstFieldsSet = new DevExpress.XtraEditors.ListBoxControl();
            this.pnlRightTop = new System.Windows.Forms.Panel();
            this.lstType = new DevExpress.XtraEditors.ImageListBoxControl();
            this.panel4 = new System.Windows.Forms.Panel();
            this.label8 = new System.Windows.Forms.Label();
            this.pnlRight = new System.Windows.Forms.Panel();
            this.pnlRightBottom = new System.Windows.Forms.Panel();
            this.TreeView2 = new System.Windows.Forms.TreeView();
            this.panel3 = new System.Windows.Forms.Panel();
            this.label9 = new System.Windows.Forms.Label();
            this.RichEditScript = new DevExpress.XtraRichEdit.RichEditControl();
            this.chkRunShutdown = new DevExpress.XtraEditors.CheckEdit();
            this.chkRunStartup = new DevExpress.XtraEditors.CheckEdit();
            this.chkRunSchedule = new DevExpress.XtraEditors.CheckEdit();
            this.chkActive = new DevExpress.XtraEditors.CheckEdit();
            this.chkActiveFormClose = new DevExpress.XtraEditors.CheckEdit();
            this.chkActiveFieldChanged = new DevExpress.XtraEditors.CheckEdit();
            this.pnlButtons = new System.Windows.Forms.Panel();
            this.btnTimer = new DevExpress.XtraEditors.DropDownButton();
            this.btnDictaionOpen = new DevExpress.XtraEditors.DropDownButton();
            this.btnAskCoach = new DevExpress.XtraEditors.DropDownButton();
            this.btnCodeToggle = new DevExpress.XtraEditors.DropDownButton();
            this.pnlActive = new System.Windows.Forms.Panel();
            this.cboContactFieldsLogical = new System.Windows.Forms.ComboBox();
            this.Label4 = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.spnOrder = new DevExpress.XtraEditors.SpinEdit();
            this.cboContactFields = new System.Windows.Forms.ComboBox();
            this.chkNavigate = new DevExpress.XtraEditors.CheckEdit();
            this.lblOrderApplied = new System.Windows.Forms.Label();
            this.chkActiveFormOpen = new DevExpress.XtraEditors.CheckEdit();
            this.btnTestScript = new DevExpress.XtraEditors.DropDownButton();
            this.btnUpdate = new DevExpress.XtraEditors.DropDownButton();
            this.bbAdd = new DevExpress.XtraBars.BarButtonItem();
            this.bbSave = new DevExpress.XtraBars.BarButtonItem();
            this.pnlAll = new System.Windows.Forms.Panel();
            this.pnlScript = new System.Windows.Forms.Panel();
            this.pnlPrompt = new System.Windows.Forms.Panel();
            this.btnCoach = new DevExpress.XtraEditors.SimpleButton();
            this.btnSend = new DevExpress.XtraEditors.SimpleButton();
            this.btnDictate = new DevExpress.XtraEditors.SimpleButton();
            this.txtPrompt = new Impact.UI.Controls.TextBoxAI();
            this.pnlTopProperties = new System.Windows.Forms.Panel();
            this.txtButtonText = new Impact.UI.Controls.TextBoxAI();
            this.btnImageAdd = new DevExpress.XtraEditors.DropDownButton();
            this.btnImageRemove = new DevExpress.XtraEditors.DropDownButton();
            this.label3 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.pnlTop = new System.Windows.Forms.Panel();
            this.panel7 = new System.Windows.Forms.Panel();
            this.btnCancel = new DevExpress.XtraEditors.DropDownButton();
            this.btnOK = new DevExpress.XtraEditors.DropDownButton();
            ((System.ComponentModel.ISupportInitialize)(this.lstFieldsGet)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lstFieldsSet)).BeginInit();
            this.pnlRightTop.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lstType)).BeginInit();
            this.panel4.SuspendLayout();
            this.pnlRight.SuspendLayout();
            this.pnlRightBottom.SuspendLayout();
            this.panel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkRunShutdown.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRunStartup.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRunSchedule.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActive.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActiveFormClose.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActiveFieldChanged.Properties)).BeginInit();
            this.pnlButtons.SuspendLayout();
            this.pnlActive.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.spnOrder.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkNavigate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActiveFormOpen.Properties)).BeginInit();
            this.pnlAll.SuspendLayout();
            this.pnlScript.SuspendLayout();
            this.pnlPrompt.SuspendLayout();
            this.pnlTopProperties.SuspendLayout();
            this.pnlTop.SuspendLayout();
            this.SuspendLayout();
            // 
            // lstFieldsGet
            // 
            this.lstFieldsGet.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.lstFieldsGet.IncrementalSearch = true;
            this.lstFieldsGet.Location = new System.Drawing.Point(9, 97);
            this.lstFieldsGet.Name = "lstFieldsGet";
            this.lstFieldsGet.Size = new System.Drawing.Size(179, 80);
            this.lstFieldsGet.TabIndex = 1;
            // 
            // lstFieldsSet
            // 
            this.lstFieldsSet.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.lstFieldsSet.IncrementalSearch = true;
            this.lstFieldsSet.Location = new System.Drawing.Point(9, 183);
            this.lstFieldsSet.Name = "lstFieldsSet";
            this.lstFieldsSet.Size = new System.Drawing.Size(163, 66);
            this.lstFieldsSet.TabIndex = 2;
            // 
            // pnlRightTop
            // 
            this.pnlRightTop.Controls.Add(this.lstType);
            this.pnlRightTop.Controls.Add(this.panel4);
            this.pnlRightTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlRightTop.Location = new System.Drawing.Point(0, 0);
            this.pnlRightTop.Name = "pnlRightTop";
            this.pnlRightTop.Size = new System.Drawing.Size(200, 188);
            this.pnlRightTop.TabIndex = 263;
            // 
            // lstType
            // 
            this.lstType.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.lstType.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lstType.Items.AddRange(new DevExpress.XtraEditors.Controls.ImageListBoxItem[] {
            new DevExpress.XtraEditors.Controls.ImageListBoxItem(null, "Script - Set Value", imageListBoxItemImageOptions1, null),
            new DevExpress.XtraEditors.Controls.ImageListBoxItem(null, "Script - Get Value", imageListBoxItemImageOptions2, null),
            new DevExpress.XtraEditors.Controls.ImageListBoxItem(null, "Script - Actions", imageListBoxItemImageOptions3, null),
            new DevExpress.XtraEditors.Controls.ImageListBoxItem(null, "Functions - if/else conditions", imageListBoxItemImageOptions5, null),
            new DevExpress.XtraEditors.Controls.ImageListBoxItem(null, "Functions - Operators ", imageListBoxItemImageOptions6, null),
            new DevExpress.XtraEditors.Controls.ImageListBoxItem(null, "Functions - DateTime", imageListBoxItemImageOptions7, null),
            new DevExpress.XtraEditors.Controls.ImageListBoxItem(null, "Functions - Convert Data", imageListBoxItemImageOptions16, null),
            new DevExpress.XtraEditors.Controls.ImageListBoxItem(null, "Functions - String", imageListBoxItemImageOptions17, null)});
            this.lstType.Location = new System.Drawing.Point(0, 20);
            this.lstType.Name = "lstType";
            this.lstType.Size = new System.Drawing.Size(200, 168);
            this.lstType.TabIndex = 0;
            this.lstType.SelectedIndexChanged += new System.EventHandler(this.imageListBoxControl1_SelectedIndexChanged);
            // 
            // panel4
            // 
            this.panel4.BackColor = System.Drawing.SystemColors.Control;
            this.panel4.Controls.Add(this.label8);
            this.panel4.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel4.Location = new System.Drawing.Point(0, 0);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(200, 20);
            this.panel4.TabIndex = 0;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(3, 3);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(34, 13);
            this.label8.TabIndex = 0;
            this.label8.Text = "Type:";
            // 
            // pnlRight
            // 
            this.pnlRight.Controls.Add(this.pnlRightBottom);
            this.pnlRight.Controls.Add(this.panel3);
            this.pnlRight.Controls.Add(this.pnlRightTop);
            this.pnlRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.pnlRight.Location = new System.Drawing.Point(252, 0);
            this.pnlRight.Name = "pnlRight";
            this.pnlRight.Size = new System.Drawing.Size(200, 372);
            this.pnlRight.TabIndex = 12;
            // 
            // pnlRightBottom
            // 
            this.pnlRightBottom.BackColor = System.Drawing.SystemColors.Control;
            this.pnlRightBottom.Controls.Add(this.TreeView2);
            this.pnlRightBottom.Controls.Add(this.lstFieldsGet);
            this.pnlRightBottom.Controls.Add(this.lstFieldsSet);
            this.pnlRightBottom.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlRightBottom.Location = new System.Drawing.Point(0, 208);
            this.pnlRightBottom.Name = "pnlRightBottom";
            this.pnlRightBottom.Size = new System.Drawing.Size(200, 164);
            this.pnlRightBottom.TabIndex = 273;
            // 
            // TreeView2
            // 
            this.TreeView2.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.TreeView2.FullRowSelect = true;
            this.TreeView2.HideSelection = false;
            this.TreeView2.Location = new System.Drawing.Point(9, 18);
            this.TreeView2.Name = "TreeView2";
            this.TreeView2.ShowLines = false;
            this.TreeView2.Size = new System.Drawing.Size(169, 73);
            this.TreeView2.TabIndex = 0;
            // 
            // panel3
            // 
            this.panel3.BackColor = System.Drawing.SystemColors.Control;
            this.panel3.Controls.Add(this.label9);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel3.Location = new System.Drawing.Point(0, 188);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(200, 20);
            this.panel3.TabIndex = 272;
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(3, 4);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(102, 13);
            this.label9.TabIndex = 264;
            this.label9.Text = "Double click to add:";
            // 
            // RichEditScript
            // 
            this.RichEditScript.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple;
            this.RichEditScript.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.RichEditScript.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RichEditScript.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel;
            this.RichEditScript.Location = new System.Drawing.Point(20, 0);
            this.RichEditScript.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat;
            this.RichEditScript.LookAndFeel.UseDefaultLookAndFeel = false;
            this.RichEditScript.LookAndFeel.UseWindowsXPTheme = true;
            this.RichEditScript.Name = "RichEditScript";
            this.RichEditScript.Options.AutoCorrect.DetectUrls = false;
            this.RichEditScript.Options.AutoCorrect.ReplaceTextAsYouType = false;
            this.RichEditScript.Options.DocumentCapabilities.Bookmarks = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.CharacterStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.HeadersFooters = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.Hyperlinks = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.InlinePictures = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.Numbering.Bulleted = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.Numbering.MultiLevel = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.ParagraphFormatting = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.Paragraphs = DevExpress.XtraRichEdit.DocumentCapability.Enabled;
            this.RichEditScript.Options.DocumentCapabilities.ParagraphStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.Sections = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.Tables = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentCapabilities.TableStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled;
            this.RichEditScript.Options.DocumentSaveOptions.CurrentFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText;
            this.RichEditScript.Options.DocumentSaveOptions.DefaultFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText;
            this.RichEditScript.Options.HorizontalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden;
            this.RichEditScript.Size = new System.Drawing.Size(232, 372);
            this.RichEditScript.TabIndex = 0;
            this.RichEditScript.Views.DraftView.AllowDisplayLineNumbers = true;
            this.RichEditScript.Views.DraftView.Padding = new DevExpress.Portable.PortablePadding(60, 4, 0, 0);
            this.RichEditScript.Views.PrintLayoutView.AdjustColorsToSkins = true;
            this.RichEditScript.Views.SimpleView.AllowDisplayLineNumbers = true;
            this.RichEditScript.Views.SimpleView.Padding = new DevExpress.Portable.PortablePadding(20, 4, 4, 0);
            // 
            // chkRunShutdown
            // 
            this.chkRunShutdown.Location = new System.Drawing.Point(234, 69);
            this.chkRunShutdown.Name = "chkRunShutdown";
            this.chkRunShutdown.Size = new System.Drawing.Size(89, 20);
            this.chkRunShutdown.TabIndex = 29;
            this.chkRunShutdown.Visible = false;
            // 
            // chkRunStartup
            // 
            this.chkRunStartup.Location = new System.Drawing.Point(87, 68);
            this.chkRunStartup.Name = "chkRunStartup";
            this.chkRunStartup.Size = new System.Drawing.Size(90, 20);
            this.chkRunStartup.TabIndex = 28;
            this.chkRunStartup.Visible = false;
            // 
            // chkRunSchedule
            // 
            this.chkRunSchedule.Location = new System.Drawing.Point(15, 70);
            this.chkRunSchedule.Name = "chkRunSchedule";
            this.chkRunSchedule.Size = new System.Drawing.Size(120, 20);
            this.chkRunSchedule.TabIndex = 25;
            this.chkRunSchedule.Visible = false;
            // 
            // chkActive
            // 
            this.chkActive.Location = new System.Drawing.Point(22, 9);
            this.chkActive.Name = "chkActive";
            this.chkActive.Size = new System.Drawing.Size(56, 20);
            this.chkActive.TabIndex = 19;
            this.chkActive.CheckedChanged += new System.EventHandler(this.chkActive_CheckedChanged);
            // 
            // chkActiveFormClose
            // 
            this.chkActiveFormClose.Location = new System.Drawing.Point(234, 70);
            this.chkActiveFormClose.Name = "chkActiveFormClose";
            this.chkActiveFormClose.Size = new System.Drawing.Size(194, 20);
            this.chkActiveFormClose.TabIndex = 24;
            this.chkActiveFormClose.Visible = false;
            // 
            // chkActiveFieldChanged
            // 
            this.chkActiveFieldChanged.Location = new System.Drawing.Point(131, 9);
            this.chkActiveFieldChanged.Name = "chkActiveFieldChanged";
            this.chkActiveFieldChanged.Size = new System.Drawing.Size(117, 20);
            this.chkActiveFieldChanged.TabIndex = 20;
            // 
            // pnlButtons
            // 
            this.pnlButtons.BackColor = System.Drawing.Color.Transparent;
            this.pnlButtons.Controls.Add(this.btnTimer);
            this.pnlButtons.Controls.Add(this.btnDictaionOpen);
            this.pnlButtons.Controls.Add(this.btnAskCoach);
            this.pnlButtons.Controls.Add(this.btnCodeToggle);
            this.pnlButtons.Controls.Add(this.pnlActive);
            this.pnlButtons.Controls.Add(this.btnTestScript);
            this.pnlButtons.Controls.Add(this.btnUpdate);
            this.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlButtons.Location = new System.Drawing.Point(0, 510);
            this.pnlButtons.Name = "pnlButtons";
            this.pnlButtons.Size = new System.Drawing.Size(1075, 67);
            this.pnlButtons.TabIndex = 3;
            // 
            // btnTimer
            // 
            this.btnTimer.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            this.btnTimer.ImageOptions.ImageIndex = 7;
            this.btnTimer.Location = new System.Drawing.Point(757, 9);
            this.btnTimer.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnTimer.LookAndFeel.UseWindowsXPTheme = true;
            this.btnTimer.Name = "btnTimer";
            this.btnTimer.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnTimer.Size = new System.Drawing.Size(140, 40);
            this.btnTimer.TabIndex = 5;
            this.btnTimer.Text = "Set Timer";
            this.btnTimer.Click += new System.EventHandler(this.btnTimer_Click);
            // 
            // btnDictaionOpen
            // 
            this.btnDictaionOpen.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            this.btnDictaionOpen.Location = new System.Drawing.Point(465, 9);
            this.btnDictaionOpen.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnDictaionOpen.LookAndFeel.UseWindowsXPTheme = true;
            this.btnDictaionOpen.Name = "btnDictaionOpen";
            this.btnDictaionOpen.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnDictaionOpen.Size = new System.Drawing.Size(140, 40);
            this.btnDictaionOpen.TabIndex = 3;
            this.btnDictaionOpen.Text = "Dictation";
            this.btnDictaionOpen.Click += new System.EventHandler(this.btnDictaionOpen_Click);
            // 
            // btnAskCoach
            // 
            this.btnAskCoach.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            this.btnAskCoach.Location = new System.Drawing.Point(611, 9);
            this.btnAskCoach.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnAskCoach.LookAndFeel.UseWindowsXPTheme = true;
            this.btnAskCoach.Name = "btnAskCoach";
            this.btnAskCoach.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnAskCoach.Size = new System.Drawing.Size(140, 40);
            this.btnAskCoach.TabIndex = 4;
            this.btnAskCoach.Text = "Ask Coach";
            this.btnAskCoach.Click += new System.EventHandler(this.btnHelp_Click);
            // 
            // btnCodeToggle
            // 
            this.btnCodeToggle.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            this.btnCodeToggle.ImageOptions.ImageIndex = 7;
            this.btnCodeToggle.Location = new System.Drawing.Point(19, 9);
            this.btnCodeToggle.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnCodeToggle.LookAndFeel.UseWindowsXPTheme = true;
            this.btnCodeToggle.Name = "btnCodeToggle";
            this.btnCodeToggle.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnCodeToggle.Size = new System.Drawing.Size(123, 40);
            this.btnCodeToggle.TabIndex = 0;
            this.btnCodeToggle.Text = "Show Script";
            this.btnCodeToggle.Click += new System.EventHandler(this.btnCodeToggle_Click);
            // 
            // pnlActive
            // 
            this.pnlActive.Controls.Add(this.cboContactFieldsLogical);
            this.pnlActive.Controls.Add(this.Label4);
            this.pnlActive.Controls.Add(this.Label1);
            this.pnlActive.Controls.Add(this.spnOrder);
            this.pnlActive.Controls.Add(this.cboContactFields);
            this.pnlActive.Controls.Add(this.chkNavigate);
            this.pnlActive.Controls.Add(this.lblOrderApplied);
            this.pnlActive.Controls.Add(this.chkActiveFormOpen);
            this.pnlActive.Enabled = false;
            this.pnlActive.Location = new System.Drawing.Point(970, 40);
            this.pnlActive.Name = "pnlActive";
            this.pnlActive.Size = new System.Drawing.Size(323, 157);
            this.pnlActive.TabIndex = 5;
            this.pnlActive.Visible = false;
            // 
            // cboContactFieldsLogical
            // 
            this.cboContactFieldsLogical.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboContactFieldsLogical.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.cboContactFieldsLogical.FormattingEnabled = true;
            this.cboContactFieldsLogical.Location = new System.Drawing.Point(191, 98);
            this.cboContactFieldsLogical.Name = "cboContactFieldsLogical";
            this.cboContactFieldsLogical.Size = new System.Drawing.Size(127, 25);
            this.cboContactFieldsLogical.TabIndex = 2;
            // 
            // Label4
            // 
            this.Label4.AutoSize = true;
            this.Label4.BackColor = System.Drawing.Color.Transparent;
            this.Label4.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label4.Location = new System.Drawing.Point(41, 102);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(146, 17);
            this.Label4.TabIndex = 11;
            this.Label4.Text = "If field \'true\' do not run:";
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.BackColor = System.Drawing.Color.Transparent;
            this.Label1.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label1.Location = new System.Drawing.Point(107, 133);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(77, 17);
            this.Label1.TabIndex = 4;
            this.Label1.Text = "Result Field:";
            this.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // spnOrder
            // 
            this.spnOrder.EditValue = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.spnOrder.Location = new System.Drawing.Point(101, 69);
            this.spnOrder.Name = "spnOrder";
            this.spnOrder.Size = new System.Drawing.Size(40, 20);
            this.spnOrder.TabIndex = 31;
            this.spnOrder.EditValueChanged += new System.EventHandler(this.spnOrder_EditValueChanged);
            // 
            // cboContactFields
            // 
            this.cboContactFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboContactFields.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.cboContactFields.FormattingEnabled = true;
            this.cboContactFields.Location = new System.Drawing.Point(191, 129);
            this.cboContactFields.Name = "cboContactFields";
            this.cboContactFields.Size = new System.Drawing.Size(127, 25);
            this.cboContactFields.TabIndex = 1;
            // 
            // chkNavigate
            // 
            this.chkNavigate.Location = new System.Drawing.Point(24, 9);
            this.chkNavigate.Name = "chkNavigate";
            this.chkNavigate.Properties.Caption = "Run on Navigate";
            this.chkNavigate.Size = new System.Drawing.Size(133, 20);
            this.chkNavigate.TabIndex = 30;
            // 
            // lblOrderApplied
            // 
            this.lblOrderApplied.AutoSize = true;
            this.lblOrderApplied.BackColor = System.Drawing.Color.Transparent;
            this.lblOrderApplied.Font = new System.Drawing.Font("Segoe UI", 8.25F);
            this.lblOrderApplied.Location = new System.Drawing.Point(32, 72);
            this.lblOrderApplied.Name = "lblOrderApplied";
            this.lblOrderApplied.Size = new System.Drawing.Size(67, 13);
            this.lblOrderApplied.TabIndex = 16;
            this.lblOrderApplied.Text = "Apply order";
            this.lblOrderApplied.Click += new System.EventHandler(this.lblOrderApplied_Click);
            // 
            // chkActiveFormOpen
            // 
            this.chkActiveFormOpen.Location = new System.Drawing.Point(24, 31);
            this.chkActiveFormOpen.Name = "chkActiveFormOpen";
            this.chkActiveFormOpen.Properties.Caption = "Run when form is opened";
            this.chkActiveFormOpen.Size = new System.Drawing.Size(193, 20);
            this.chkActiveFormOpen.TabIndex = 0;
            this.chkActiveFormOpen.Visible = false;
            // 
            // btnTestScript
            // 
            this.btnTestScript.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            this.btnTestScript.ImageOptions.ImageIndex = 7;
            this.btnTestScript.Location = new System.Drawing.Point(148, 9);
            this.btnTestScript.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnTestScript.LookAndFeel.UseWindowsXPTheme = true;
            this.btnTestScript.Name = "btnTestScript";
            this.btnTestScript.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnTestScript.Size = new System.Drawing.Size(123, 40);
            this.btnTestScript.TabIndex = 1;
            this.btnTestScript.Text = "Test Script";
            this.btnTestScript.Click += new System.EventHandler(this.btnTestScript_Click);
            // 
            // btnUpdate
            // 
            this.btnUpdate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            this.btnUpdate.Enabled = false;
            this.btnUpdate.Location = new System.Drawing.Point(319, 9);
            this.btnUpdate.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnUpdate.LookAndFeel.UseWindowsXPTheme = true;
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnUpdate.Size = new System.Drawing.Size(140, 40);
            this.btnUpdate.TabIndex = 2;
            this.btnUpdate.Text = "Update Script";
            this.btnUpdate.Click += new System.EventHandler(this.btnGenerate_Click);
            // 
            // bbAdd
            // 
            this.bbAdd.Caption = "Add Selected Code";
            this.bbAdd.Id = 4;
            this.bbAdd.Name = "bbAdd";
            // 
            // bbSave
            // 
            this.bbSave.Caption = "Save";
            this.bbSave.Id = 1;
            this.bbSave.Name = "bbSave";
            // 
            // pnlAll
            // 
            this.pnlAll.BackColor = System.Drawing.Color.White;
            this.pnlAll.Controls.Add(this.pnlButtons);
            this.pnlAll.Controls.Add(this.pnlScript);
            this.pnlAll.Controls.Add(this.pnlPrompt);
            this.pnlAll.Controls.Add(this.pnlTopProperties);
            this.pnlAll.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlAll.Location = new System.Drawing.Point(0, 0);
            this.pnlAll.Name = "pnlAll";
            this.pnlAll.Size = new System.Drawing.Size(1075, 577);
            this.pnlAll.TabIndex = 0;
            // 
            // pnlScript
            // 
            this.pnlScript.Controls.Add(this.RichEditScript);
            this.pnlScript.Controls.Add(this.pnlRight);
            this.pnlScript.Location = new System.Drawing.Point(551, 105);
            this.pnlScript.Name = "pnlScript";
            this.pnlScript.Padding = new System.Windows.Forms.Padding(20, 0, 20, 0);
            this.pnlScript.Size = new System.Drawing.Size(472, 372);
            this.pnlScript.TabIndex = 2;
            // 
            // pnlPrompt
            // 
            this.pnlPrompt.Controls.Add(this.btnCoach);
            this.pnlPrompt.Controls.Add(this.btnSend);
            this.pnlPrompt.Controls.Add(this.btnDictate);
            this.pnlPrompt.Controls.Add(this.txtPrompt);
            this.pnlPrompt.Location = new System.Drawing.Point(50, 90);
            this.pnlPrompt.Name = "pnlPrompt";
            this.pnlPrompt.Padding = new System.Windows.Forms.Padding(20, 0, 80, 0);
            this.pnlPrompt.Size = new System.Drawing.Size(432, 409);
            this.pnlPrompt.TabIndex = 1;
            // 
            // btnCoach
            // 
            this.btnCoach.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCoach.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.btnCoach.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnCoach.ImageOptions.ImageIndex = 7;
            this.btnCoach.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnCoach.Location = new System.Drawing.Point(382, 35);
            this.btnCoach.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnCoach.LookAndFeel.UseWindowsXPTheme = true;
            this.btnCoach.Name = "btnCoach";
            this.btnCoach.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnCoach.Size = new System.Drawing.Size(20, 20);
            this.btnCoach.TabIndex = 3;
            this.btnCoach.Text = "C";
            this.btnCoach.Click += new System.EventHandler(this.btnCoach_Click);
            // 
            // btnSend
            // 
            this.btnSend.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSend.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.btnSend.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnSend.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnSend.Location = new System.Drawing.Point(336, 35);
            this.btnSend.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnSend.LookAndFeel.UseWindowsXPTheme = true;
            this.btnSend.Name = "btnSend";
            this.btnSend.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnSend.Size = new System.Drawing.Size(20, 20);
            this.btnSend.TabIndex = 1;
            this.btnSend.Text = "Send";
            this.btnSend.Click += new System.EventHandler(this.btnSend_Click);
            // 
            // btnDictate
            // 
            this.btnDictate.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnDictate.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.btnDictate.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnDictate.ImageOptions.ImageIndex = 7;
            this.btnDictate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnDictate.Location = new System.Drawing.Point(358, 35);
            this.btnDictate.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnDictate.LookAndFeel.UseWindowsXPTheme = true;
            this.btnDictate.Name = "btnDictate";
            this.btnDictate.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.btnDictate.Size = new System.Drawing.Size(20, 20);
            this.btnDictate.TabIndex = 2;
            this.btnDictate.Text = "V";
            // 
            // txtPrompt
            // 
            this.txtPrompt.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPrompt.BackColor = System.Drawing.Color.White;
            this.txtPrompt.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            this.txtPrompt.Lines = new string[0];
            this.txtPrompt.Location = new System.Drawing.Point(20, 27);
            this.txtPrompt.Modified = false;
            this.txtPrompt.Multiline = true;
            this.txtPrompt.Name = "txtPrompt";
            this.txtPrompt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtPrompt.SelectedText = "";
            this.txtPrompt.SelectionLength = 0;
            this.txtPrompt.SelectionStart = 0;
            this.txtPrompt.Size = new System.Drawing.Size(412, 374);
            this.txtPrompt.TabIndex = 0;
            // 
            // pnlTopProperties
            // 
            this.pnlTopProperties.Controls.Add(this.txtButtonText);
            this.pnlTopProperties.Controls.Add(this.btnImageAdd);
            this.pnlTopProperties.Controls.Add(this.btnImageRemove);
            this.pnlTopProperties.Controls.Add(this.label3);
            this.pnlTopProperties.Controls.Add(this.label2);
            this.pnlTopProperties.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlTopProperties.Location = new System.Drawing.Point(0, 0);
            this.pnlTopProperties.Name = "pnlTopProperties";
            this.pnlTopProperties.Size = new System.Drawing.Size(1075, 80);
            this.pnlTopProperties.TabIndex = 0;
            // 
            // txtButtonText
            // 
            this.txtButtonText.BackColor = System.Drawing.Color.White;
            this.txtButtonText.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtButtonText.Lines = new string[0];
            this.txtButtonText.Location = new System.Drawing.Point(245, 39);
            this.txtButtonText.Modified = false;
            this.txtButtonText.Name = "txtButtonText";
            this.txtButtonText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtButtonText.SelectedText = "";
            this.txtButtonText.SelectionLength = 0;
            this.txtButtonText.SelectionStart = 0;
            this.txtButtonText.Size = new System.Drawing.Size(240, 26);
            this.txtButtonText.TabIndex = 0;
            // 
            // btnImageAdd
            // 
            this.btnImageAdd.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            this.btnImageAdd.Location = new System.Drawing.Point(534, 39);
            this.btnImageAdd.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnImageAdd.LookAndFeel.UseWindowsXPTheme = true;
            this.btnImageAdd.Name = "btnImageAdd";
            this.btnImageAdd.Size = new System.Drawing.Size(67, 26);
            this.btnImageAdd.TabIndex = 1;
            this.btnImageAdd.Text = "+ Image";
            this.btnImageAdd.Click += new System.EventHandler(this.btnImageAdd_Click);
            // 
            // btnImageRemove
            // 
            this.btnImageRemove.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            this.btnImageRemove.Location = new System.Drawing.Point(604, 39);
            this.btnImageRemove.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnImageRemove.LookAndFeel.UseWindowsXPTheme = true;
            this.btnImageRemove.Name = "btnImageRemove";
            this.btnImageRemove.Size = new System.Drawing.Size(70, 26);
            this.btnImageRemove.TabIndex = 2;
            this.btnImageRemove.Text = "- Image";
            this.btnImageRemove.Click += new System.EventHandler(this.btnImageRemove_Click);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label3.Location = new System.Drawing.Point(534, 17);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(85, 17);
            this.label3.TabIndex = 4;
            this.label3.Text = "Button Image";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label2.Location = new System.Drawing.Point(245, 17);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(72, 17);
            this.label2.TabIndex = 0;
            this.label2.Text = "Button Text";
            // 
            // pnlTop
            // 
            this.pnlTop.BackColor = System.Drawing.SystemColors.Control;
            this.pnlTop.Controls.Add(this.panel7);
            this.pnlTop.Controls.Add(this.btnCancel);
            this.pnlTop.Controls.Add(this.btnOK);
            this.pnlTop.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlTop.Location = new System.Drawing.Point(0, 577);
            this.pnlTop.Name = "pnlTop";
            this.pnlTop.Size = new System.Drawing.Size(1075, 66);
            this.pnlTop.TabIndex = 0;
            // 
            // panel7
            // 
            this.panel7.BackColor = System.Drawing.SystemColors.Control;
            this.panel7.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel7.Location = new System.Drawing.Point(0, 0);
            this.panel7.Name = "panel7";
            this.panel7.Size = new System.Drawing.Size(1075, 1);
            this.panel7.TabIndex = 281;
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            this.btnCancel.Location = new System.Drawing.Point(933, 14);
            this.btnCancel.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnCancel.LookAndFeel.UseWindowsXPTheme = true;
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(130, 40);
            this.btnCancel.TabIndex = 1;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnOK
            // 
            this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOK.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            this.btnOK.Location = new System.Drawing.Point(797, 14);
            this.btnOK.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnOK.LookAndFeel.UseWindowsXPTheme = true;
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(130, 40);
            this.btnOK.TabIndex = 0;
            this.btnOK.Text = "Save";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click_1);
            // 
            // frmScriptEdit
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(1075, 643);
            this.Controls.Add(this.pnlAll);
            this.Controls.Add(this.pnlTop);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
            this.MinimizeBox = false;
            this.Name = "frmScriptEdit";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Script Editor";
            ((System.ComponentModel.ISupportInitialize)(this.lstFieldsGet)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lstFieldsSet)).EndInit();
            this.pnlRightTop.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.lstType)).EndInit();
            this.panel4.ResumeLayout(false);
            this.panel4.PerformLayout();
            this.pnlRight.ResumeLayout(false);
            this.pnlRightBottom.ResumeLayout(false);
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkRunShutdown.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRunStartup.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRunSchedule.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActive.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActiveFormClose.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActiveFieldChanged.Properties)).EndInit();
            this.pnlButtons.ResumeLayout(false);
            this.pnlActive.ResumeLayout(false);
            this.pnlActive.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.spnOrder.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkNavigate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActiveFormOpen.Properties)).EndInit();
            this.pnlAll.ResumeLayout(false);
            this.pnlScript.ResumeLayout(false);
            this.pnlPrompt.ResumeLayout(false);
            this.pnlTopProperties.ResumeLayout(false);
            this.pnlTopProperties.PerformLayout();
            this.pnlTop.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
