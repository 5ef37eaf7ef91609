using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Act.Shared;
using DevExpress.LookAndFeel;
using DevExpress.Skins;
using DevExpress.Utils.Win;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraTab;

namespace Gallanex.AI.UI.forms
{
    public partial class frmAbout : System.Windows.Forms.Form
    {

        /// <summary>
        /// Builds the six-tab layout; layout stays suspended and editors stay in BeginInit until
        /// every property is set.
        /// </summary>
        private void InitializeComponent()
        {
            pnlTop = new System.Windows.Forms.Panel();
            uiBtnApply = new DevExpress.XtraEditors.DropDownButton();
            btnCancel = new DevExpress.XtraEditors.DropDownButton();
            btnOK = new DevExpress.XtraEditors.DropDownButton();
            pnlResearch = new System.Windows.Forms.Panel();
            panel19 = new System.Windows.Forms.Panel();
            labelControl7 = new DevExpress.XtraEditors.LabelControl();
            txtRole = new DevExpress.XtraEditors.TextEdit();
            panel7 = new System.Windows.Forms.Panel();
            panel9 = new System.Windows.Forms.Panel();
            labelControl2 = new DevExpress.XtraEditors.LabelControl();
            panel5 = new System.Windows.Forms.Panel();
            panel6 = new System.Windows.Forms.Panel();
            labelControl1 = new DevExpress.XtraEditors.LabelControl();
            label7 = new System.Windows.Forms.Label();
            chkSendContact = new DevExpress.XtraEditors.CheckEdit();
            label2 = new System.Windows.Forms.Label();
            pnlContactOptions = new System.Windows.Forms.Panel();
            btnSelectFieldsAttachedActivity = new DevExpress.XtraEditors.DropDownButton();
            btnSelectFieldsAttachedNotes = new DevExpress.XtraEditors.DropDownButton();
            btnSelectFieldsAttachedHistory = new DevExpress.XtraEditors.DropDownButton();
            cboDaysOpportunities = new DevExpress.XtraEditors.ComboBoxEdit();
            cboDaysActivities = new DevExpress.XtraEditors.ComboBoxEdit();
            cboDaysHistories = new DevExpress.XtraEditors.ComboBoxEdit();
            cboDaysNotes = new DevExpress.XtraEditors.ComboBoxEdit();
            btnSelectFieldsContactOpportunities = new DevExpress.XtraEditors.DropDownButton();
            btnSelectFieldsAttachedCompany = new DevExpress.XtraEditors.DropDownButton();
            chkshareAttachedCompany = new DevExpress.XtraEditors.CheckEdit();
            chkShareContactOpportunities = new DevExpress.XtraEditors.CheckEdit();
            chkShareContactNotes = new DevExpress.XtraEditors.CheckEdit();
            chkShareContactActivities = new DevExpress.XtraEditors.CheckEdit();
            chkShareContactHistories = new DevExpress.XtraEditors.CheckEdit();
            btnSelectFieldsContacts = new DevExpress.XtraEditors.DropDownButton();
            txtDefaultPrompt = new DevExpress.XtraEditors.TextEdit();
            btnResearchDelete = new DevExpress.XtraEditors.DropDownButton();
            btnResearchModify = new DevExpress.XtraEditors.DropDownButton();
            btnResearchNew = new DevExpress.XtraEditors.DropDownButton();
            gridPrompts = new DevExpress.XtraGrid.GridControl();
            gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            colIsActive = new DevExpress.XtraGrid.Columns.GridColumn();
            colMode = new DevExpress.XtraGrid.Columns.GridColumn();
            colDisplay = new DevExpress.XtraGrid.Columns.GridColumn();
            colFull = new DevExpress.XtraGrid.Columns.GridColumn();
            XtraTabControl1 = new DevExpress.XtraTab.XtraTabControl();
            TabReports = new DevExpress.XtraTab.XtraTabPage();
            pnlReport = new System.Windows.Forms.Panel();
            btnReportRun = new DevExpress.XtraEditors.DropDownButton();
            ddReportStyles = new DevExpress.XtraEditors.DropDownButton();
            btnReportRefreh = new DevExpress.XtraEditors.DropDownButton();
            grdReports = new DevExpress.XtraGrid.GridControl();
            gridView3 = new DevExpress.XtraGrid.Views.Grid.GridView();
            colReportName = new DevExpress.XtraGrid.Columns.GridColumn();
            colScheduled = new DevExpress.XtraGrid.Columns.GridColumn();
            colLastRun = new DevExpress.XtraGrid.Columns.GridColumn();
            colNextRun = new DevExpress.XtraGrid.Columns.GridColumn();
            panel22 = new System.Windows.Forms.Panel();
            panel23 = new System.Windows.Forms.Panel();
            labelControl8 = new DevExpress.XtraEditors.LabelControl();
            btnReportDelete = new DevExpress.XtraEditors.DropDownButton();
            btnReportNew = new DevExpress.XtraEditors.DropDownButton();
            btnReportModify = new DevExpress.XtraEditors.DropDownButton();
            TabAbout = new DevExpress.XtraTab.XtraTabPage();
            pnlAbout = new System.Windows.Forms.Panel();
            chkIsVisibleContactList = new DevExpress.XtraEditors.CheckEdit();
            chkIsVisibleStudio = new DevExpress.XtraEditors.CheckEdit();
            panel17 = new System.Windows.Forms.Panel();
            panel18 = new System.Windows.Forms.Panel();
            labelControl6 = new DevExpress.XtraEditors.LabelControl();
            Panel4 = new System.Windows.Forms.Panel();
            Panel8 = new System.Windows.Forms.Panel();
            LabelControl26 = new DevExpress.XtraEditors.LabelControl();
            Panel10 = new System.Windows.Forms.Panel();
            Panel20 = new System.Windows.Forms.Panel();
            LabelControl25 = new DevExpress.XtraEditors.LabelControl();
            uibtnDiagnosticsSettings = new DevExpress.XtraEditors.DropDownButton();
            pnlHeader = new System.Windows.Forms.Panel();
            lblProductNameBody = new System.Windows.Forms.Label();
            lblImpactVersion = new System.Windows.Forms.Label();
            Linkbuild = new System.Windows.Forms.LinkLabel();
            blbCloud = new System.Windows.Forms.Label();
            lblSerialNumber = new System.Windows.Forms.Label();
            btnSendSupportTicket = new DevExpress.XtraEditors.DropDownButton();
            btnDeactivate = new DevExpress.XtraEditors.DropDownButton();
            btnActivate = new DevExpress.XtraEditors.DropDownButton();
            lblemail = new System.Windows.Forms.Label();
            lblContact = new System.Windows.Forms.Label();
            TabResearch = new DevExpress.XtraTab.XtraTabPage();
            pnlTables = new System.Windows.Forms.Panel();
            TabDesign = new DevExpress.XtraTab.XtraTabPage();
            pnlDesign = new System.Windows.Forms.Panel();
            panel15 = new System.Windows.Forms.Panel();
            panel16 = new System.Windows.Forms.Panel();
            labelControl5 = new DevExpress.XtraEditors.LabelControl();
            btnScriptDelete = new DevExpress.XtraEditors.DropDownButton();
            gridEvents = new DevExpress.XtraGrid.GridControl();
            gridView2 = new DevExpress.XtraGrid.Views.Grid.GridView();
            colLayoutName = new DevExpress.XtraGrid.Columns.GridColumn();
            colEventType = new DevExpress.XtraGrid.Columns.GridColumn();
            colButtonName = new DevExpress.XtraGrid.Columns.GridColumn();
            btnScriptNew = new DevExpress.XtraEditors.DropDownButton();
            btnScriptModify = new DevExpress.XtraEditors.DropDownButton();
            TabPrompt = new DevExpress.XtraTab.XtraTabPage();
            pnlPrompt = new System.Windows.Forms.Panel();
            panel13 = new System.Windows.Forms.Panel();
            labelControl4 = new DevExpress.XtraEditors.LabelControl();
            panel11 = new System.Windows.Forms.Panel();
            panel12 = new System.Windows.Forms.Panel();
            labelControl3 = new DevExpress.XtraEditors.LabelControl();
            TabDictation = new DevExpress.XtraTab.XtraTabPage();
            label15 = new System.Windows.Forms.Label();
            label16 = new System.Windows.Forms.Label();
            label17 = new System.Windows.Forms.Label();
            label18 = new System.Windows.Forms.Label();
            label10 = new System.Windows.Forms.Label();
            label11 = new System.Windows.Forms.Label();
            label12 = new System.Windows.Forms.Label();
            label13 = new System.Windows.Forms.Label();
            label14 = new System.Windows.Forms.Label();
            label8 = new System.Windows.Forms.Label();
            label6 = new System.Windows.Forms.Label();
            label5 = new System.Windows.Forms.Label();
            label4 = new System.Windows.Forms.Label();
            label3 = new System.Windows.Forms.Label();
            checkEdit1 = new DevExpress.XtraEditors.CheckEdit();
            label1 = new System.Windows.Forms.Label();
            panel1 = new System.Windows.Forms.Panel();
            panel2 = new System.Windows.Forms.Panel();
            labelControl9 = new DevExpress.XtraEditors.LabelControl();
            btnTabDesign = new DevExpress.XtraEditors.DropDownButton();
            btnTabAbout = new DevExpress.XtraEditors.DropDownButton();
            btnTabResearch = new DevExpress.XtraEditors.DropDownButton();
            btnTabPrompt = new DevExpress.XtraEditors.DropDownButton();
            btnTabSupport = new DevExpress.XtraEditors.DropDownButton();
            btnTabReports = new DevExpress.XtraEditors.DropDownButton();
            pnlTop.SuspendLayout();
            pnlResearch.SuspendLayout();
            panel19.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)txtRole.Properties).BeginInit();
            panel7.SuspendLayout();
            panel5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)chkSendContact.Properties).BeginInit();
            pnlContactOptions.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)cboDaysOpportunities.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cboDaysActivities.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cboDaysHistories.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cboDaysNotes.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chkshareAttachedCompany.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chkShareContactOpportunities.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chkShareContactNotes.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chkShareContactActivities.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chkShareContactHistories.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtDefaultPrompt.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)gridPrompts).BeginInit();
            ((System.ComponentModel.ISupportInitialize)gridView1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)XtraTabControl1).BeginInit();
            XtraTabControl1.SuspendLayout();
            TabReports.SuspendLayout();
            pnlReport.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)grdReports).BeginInit();
            ((System.ComponentModel.ISupportInitialize)gridView3).BeginInit();
            panel22.SuspendLayout();
            TabAbout.SuspendLayout();
            pnlAbout.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)chkIsVisibleContactList.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chkIsVisibleStudio.Properties).BeginInit();
            panel17.SuspendLayout();
            Panel4.SuspendLayout();
            Panel10.SuspendLayout();
            pnlHeader.SuspendLayout();
            TabResearch.SuspendLayout();
            pnlTables.SuspendLayout();
            TabDesign.SuspendLayout();
            pnlDesign.SuspendLayout();
            panel15.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)gridEvents).BeginInit();
            ((System.ComponentModel.ISupportInitialize)gridView2).BeginInit();
            TabPrompt.SuspendLayout();
            pnlPrompt.SuspendLayout();
            panel13.SuspendLayout();
            panel11.SuspendLayout();
            TabDictation.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)checkEdit1.Properties).BeginInit();
            panel1.SuspendLayout();
            SuspendLayout();
            // 
            // pnlTop
            // 
            pnlTop.BackColor = System.Drawing.Color.WhiteSmoke;
            pnlTop.Controls.Add(uiBtnApply);
            pnlTop.Controls.Add(btnCancel);
            pnlTop.Controls.Add(btnOK);
            pnlTop.Dock = System.Windows.Forms.DockStyle.Bottom;
            pnlTop.Location = new System.Drawing.Point(0, 444);
            pnlTop.Name = "pnlTop";
            pnlTop.Size = new System.Drawing.Size(762, 59);
            pnlTop.TabIndex = 282;
            // 
            // uiBtnApply
            // 
            uiBtnApply.Anchor = System.Windows.Forms.AnchorStyles.Right | System.Windows.Forms.AnchorStyles.Bottom;
            uiBtnApply.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            uiBtnApply.Appearance.Options.UseFont = true;
            uiBtnApply.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            uiBtnApply.Location = new System.Drawing.Point(484, 12);
            uiBtnApply.LookAndFeel.UseDefaultLookAndFeel = false;
            uiBtnApply.LookAndFeel.UseWindowsXPTheme = true;
            uiBtnApply.Name = "uiBtnApply";
            uiBtnApply.Size = new System.Drawing.Size(130, 35);
            uiBtnApply.TabIndex = 302;
            uiBtnApply.Text = "Apply";
            uiBtnApply.Click += uiBtnApply_Click;
            // 
            // btnCancel
            // 
            btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Right | System.Windows.Forms.AnchorStyles.Top;
            btnCancel.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            btnCancel.Appearance.Options.UseFont = true;
            btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            btnCancel.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnCancel.Location = new System.Drawing.Point(620, 12);
            btnCancel.LookAndFeel.UseDefaultLookAndFeel = false;
            btnCancel.LookAndFeel.UseWindowsXPTheme = true;
            btnCancel.Name = "btnCancel";
            btnCancel.Size = new System.Drawing.Size(130, 35);
            btnCancel.TabIndex = 280;
            btnCancel.Text = "Cancel";
            btnCancel.Click += btnCancel_Click;
            // 
            // btnOK
            // 
            btnOK.Anchor = System.Windows.Forms.AnchorStyles.Right | System.Windows.Forms.AnchorStyles.Top;
            btnOK.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            btnOK.Appearance.Options.UseFont = true;
            btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            btnOK.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnOK.Location = new System.Drawing.Point(348, 12);
            btnOK.LookAndFeel.UseDefaultLookAndFeel = false;
            btnOK.LookAndFeel.UseWindowsXPTheme = true;
            btnOK.Name = "btnOK";
            btnOK.Size = new System.Drawing.Size(130, 35);
            btnOK.TabIndex = 279;
            btnOK.Text = "OK";
            btnOK.Click += btnOK_Click;
            // 
            // pnlResearch
            // 
            pnlResearch.Controls.Add(panel19);
            pnlResearch.Controls.Add(txtRole);
            pnlResearch.Controls.Add(panel7);
            pnlResearch.Controls.Add(panel5);
            pnlResearch.Controls.Add(label7);
            pnlResearch.Controls.Add(chkSendContact);
            pnlResearch.Controls.Add(label2);
            pnlResearch.Controls.Add(pnlContactOptions);
            pnlResearch.Controls.Add(btnSelectFieldsContacts);
            pnlResearch.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlResearch.Location = new System.Drawing.Point(0, 0);
            pnlResearch.Name = "pnlResearch";
            pnlResearch.Size = new System.Drawing.Size(544, 413);
            pnlResearch.TabIndex = 301;
            // 
            // panel19
            // 
            panel19.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            panel19.Controls.Add(labelControl7);
            panel19.Location = new System.Drawing.Point(15, 321);
            panel19.Name = "panel19";
            panel19.Size = new System.Drawing.Size(515, 27);
            panel19.TabIndex = 314;
            // 
            // labelControl7
            // 
            labelControl7.Appearance.BackColor = System.Drawing.Color.White;
            labelControl7.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            labelControl7.Appearance.Options.UseBackColor = true;
            labelControl7.Appearance.Options.UseFont = true;
            labelControl7.Location = new System.Drawing.Point(3, 3);
            labelControl7.Name = "labelControl7";
            labelControl7.Size = new System.Drawing.Size(162, 17);
            labelControl7.TabIndex = 236;
            labelControl7.Text = "Your Role In the Company";
            // 
            // txtRole
            // 
            txtRole.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            txtRole.Location = new System.Drawing.Point(16, 350);
            txtRole.Name = "txtRole";
            txtRole.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            txtRole.Properties.Appearance.Options.UseFont = true;
            txtRole.Size = new System.Drawing.Size(512, 24);
            txtRole.TabIndex = 312;
            // 
            // panel7
            // 
            panel7.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            panel7.Controls.Add(panel9);
            panel7.Controls.Add(labelControl2);
            panel7.Location = new System.Drawing.Point(15, 124);
            panel7.Name = "panel7";
            panel7.Size = new System.Drawing.Size(515, 27);
            panel7.TabIndex = 311;
            // 
            // panel9
            // 
            panel9.BackColor = System.Drawing.Color.FromArgb(247, 142, 54);
            panel9.Dock = System.Windows.Forms.DockStyle.Bottom;
            panel9.Location = new System.Drawing.Point(0, 25);
            panel9.Name = "panel9";
            panel9.Size = new System.Drawing.Size(515, 2);
            panel9.TabIndex = 238;
            // 
            // labelControl2
            // 
            labelControl2.Appearance.BackColor = System.Drawing.Color.White;
            labelControl2.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            labelControl2.Appearance.Options.UseBackColor = true;
            labelControl2.Appearance.Options.UseFont = true;
            labelControl2.Location = new System.Drawing.Point(3, 3);
            labelControl2.Name = "labelControl2";
            labelControl2.Size = new System.Drawing.Size(104, 16);
            labelControl2.TabIndex = 236;
            labelControl2.Text = "Secondary Data";
            // 
            // panel5
            // 
            panel5.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            panel5.Controls.Add(panel6);
            panel5.Controls.Add(labelControl1);
            panel5.Location = new System.Drawing.Point(15, 10);
            panel5.Name = "panel5";
            panel5.Size = new System.Drawing.Size(515, 27);
            panel5.TabIndex = 310;
            // 
            // panel6
            // 
            panel6.BackColor = System.Drawing.Color.FromArgb(247, 142, 54);
            panel6.Dock = System.Windows.Forms.DockStyle.Bottom;
            panel6.Location = new System.Drawing.Point(0, 25);
            panel6.Name = "panel6";
            panel6.Size = new System.Drawing.Size(515, 2);
            panel6.TabIndex = 238;
            // 
            // labelControl1
            // 
            labelControl1.Appearance.BackColor = System.Drawing.Color.White;
            labelControl1.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            labelControl1.Appearance.Options.UseBackColor = true;
            labelControl1.Appearance.Options.UseFont = true;
            labelControl1.Location = new System.Drawing.Point(3, 3);
            labelControl1.Name = "labelControl1";
            labelControl1.Size = new System.Drawing.Size(128, 17);
            labelControl1.TabIndex = 236;
            labelControl1.Text = "Sharing Data with Ai";
            // 
            // label7
            // 
            label7.AutoSize = true;
            label7.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label7.Location = new System.Drawing.Point(46, 90);
            label7.Name = "label7";
            label7.Size = new System.Drawing.Size(292, 17);
            label7.TabIndex = 296;
            label7.Text = "The selected fields will be sent securely to the Ai.";
            // 
            // chkSendContact
            // 
            chkSendContact.Location = new System.Drawing.Point(19, 43);
            chkSendContact.Name = "chkSendContact";
            chkSendContact.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            chkSendContact.Properties.Appearance.Options.UseFont = true;
            chkSendContact.Properties.Caption = "Share Contact Data with AI (requires restart)";
            chkSendContact.Size = new System.Drawing.Size(306, 21);
            chkSendContact.TabIndex = 283;
            // 
            // label2
            // 
            label2.AutoSize = true;
            label2.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label2.Location = new System.Drawing.Point(46, 67);
            label2.Name = "label2";
            label2.Size = new System.Drawing.Size(325, 17);
            label2.TabIndex = 293;
            label2.Text = "Fields may be used to generate more accurate results.";
            // 
            // pnlContactOptions
            // 
            pnlContactOptions.Controls.Add(btnSelectFieldsAttachedActivity);
            pnlContactOptions.Controls.Add(btnSelectFieldsAttachedNotes);
            pnlContactOptions.Controls.Add(btnSelectFieldsAttachedHistory);
            pnlContactOptions.Controls.Add(cboDaysOpportunities);
            pnlContactOptions.Controls.Add(cboDaysActivities);
            pnlContactOptions.Controls.Add(cboDaysHistories);
            pnlContactOptions.Controls.Add(cboDaysNotes);
            pnlContactOptions.Controls.Add(btnSelectFieldsContactOpportunities);
            pnlContactOptions.Controls.Add(btnSelectFieldsAttachedCompany);
            pnlContactOptions.Controls.Add(chkshareAttachedCompany);
            pnlContactOptions.Controls.Add(chkShareContactOpportunities);
            pnlContactOptions.Controls.Add(chkShareContactNotes);
            pnlContactOptions.Controls.Add(chkShareContactActivities);
            pnlContactOptions.Controls.Add(chkShareContactHistories);
            pnlContactOptions.Enabled = false;
            pnlContactOptions.Location = new System.Drawing.Point(16, 156);
            pnlContactOptions.Name = "pnlContactOptions";
            pnlContactOptions.Size = new System.Drawing.Size(438, 143);
            pnlContactOptions.TabIndex = 290;
            // 
            // btnSelectFieldsAttachedActivity
            // 
            btnSelectFieldsAttachedActivity.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnSelectFieldsAttachedActivity.Location = new System.Drawing.Point(336, 84);
            btnSelectFieldsAttachedActivity.LookAndFeel.UseDefaultLookAndFeel = false;
            btnSelectFieldsAttachedActivity.LookAndFeel.UseWindowsXPTheme = true;
            btnSelectFieldsAttachedActivity.Name = "btnSelectFieldsAttachedActivity";
            btnSelectFieldsAttachedActivity.Size = new System.Drawing.Size(93, 23);
            btnSelectFieldsAttachedActivity.TabIndex = 317;
            btnSelectFieldsAttachedActivity.Text = "Shared Fields";
            btnSelectFieldsAttachedActivity.Click += btnSelectFieldsAttachedActivity_Click;
            // 
            // btnSelectFieldsAttachedNotes
            // 
            btnSelectFieldsAttachedNotes.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnSelectFieldsAttachedNotes.Location = new System.Drawing.Point(336, 32);
            btnSelectFieldsAttachedNotes.LookAndFeel.UseDefaultLookAndFeel = false;
            btnSelectFieldsAttachedNotes.LookAndFeel.UseWindowsXPTheme = true;
            btnSelectFieldsAttachedNotes.Name = "btnSelectFieldsAttachedNotes";
            btnSelectFieldsAttachedNotes.Size = new System.Drawing.Size(93, 23);
            btnSelectFieldsAttachedNotes.TabIndex = 316;
            btnSelectFieldsAttachedNotes.Text = "Shared Fields";
            btnSelectFieldsAttachedNotes.Click += btnSelectFieldsAttachedNotes_Click;
            // 
            // btnSelectFieldsAttachedHistory
            // 
            btnSelectFieldsAttachedHistory.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnSelectFieldsAttachedHistory.Location = new System.Drawing.Point(336, 58);
            btnSelectFieldsAttachedHistory.LookAndFeel.UseDefaultLookAndFeel = false;
            btnSelectFieldsAttachedHistory.LookAndFeel.UseWindowsXPTheme = true;
            btnSelectFieldsAttachedHistory.Name = "btnSelectFieldsAttachedHistory";
            btnSelectFieldsAttachedHistory.Size = new System.Drawing.Size(93, 23);
            btnSelectFieldsAttachedHistory.TabIndex = 316;
            btnSelectFieldsAttachedHistory.Text = "Shared Fields";
            btnSelectFieldsAttachedHistory.Click += btnSelectFieldsAttachedHistory_Click;
            // 
            // cboDaysOpportunities
            // 
            cboDaysOpportunities.Location = new System.Drawing.Point(248, 110);
            cboDaysOpportunities.Name = "cboDaysOpportunities";
            cboDaysOpportunities.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo) });
            cboDaysOpportunities.Size = new System.Drawing.Size(77, 20);
            cboDaysOpportunities.TabIndex = 315;
            // 
            // cboDaysActivities
            // 
            cboDaysActivities.Location = new System.Drawing.Point(248, 84);
            cboDaysActivities.Name = "cboDaysActivities";
            cboDaysActivities.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo) });
            cboDaysActivities.Size = new System.Drawing.Size(77, 20);
            cboDaysActivities.TabIndex = 314;
            // 
            // cboDaysHistories
            // 
            cboDaysHistories.Location = new System.Drawing.Point(248, 58);
            cboDaysHistories.Name = "cboDaysHistories";
            cboDaysHistories.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo) });
            cboDaysHistories.Size = new System.Drawing.Size(77, 20);
            cboDaysHistories.TabIndex = 313;
            // 
            // cboDaysNotes
            // 
            cboDaysNotes.Location = new System.Drawing.Point(248, 32);
            cboDaysNotes.Name = "cboDaysNotes";
            cboDaysNotes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo) });
            cboDaysNotes.Size = new System.Drawing.Size(77, 20);
            cboDaysNotes.TabIndex = 312;
            // 
            // btnSelectFieldsContactOpportunities
            // 
            btnSelectFieldsContactOpportunities.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnSelectFieldsContactOpportunities.Location = new System.Drawing.Point(336, 110);
            btnSelectFieldsContactOpportunities.LookAndFeel.UseDefaultLookAndFeel = false;
            btnSelectFieldsContactOpportunities.LookAndFeel.UseWindowsXPTheme = true;
            btnSelectFieldsContactOpportunities.Name = "btnSelectFieldsContactOpportunities";
            btnSelectFieldsContactOpportunities.Size = new System.Drawing.Size(93, 23);
            btnSelectFieldsContactOpportunities.TabIndex = 291;
            btnSelectFieldsContactOpportunities.Text = "Shared Fields";
            btnSelectFieldsContactOpportunities.Click += btnSelectFieldsContactOpportunities_Click;
            // 
            // btnSelectFieldsAttachedCompany
            // 
            btnSelectFieldsAttachedCompany.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnSelectFieldsAttachedCompany.Location = new System.Drawing.Point(336, 4);
            btnSelectFieldsAttachedCompany.LookAndFeel.UseDefaultLookAndFeel = false;
            btnSelectFieldsAttachedCompany.LookAndFeel.UseWindowsXPTheme = true;
            btnSelectFieldsAttachedCompany.Name = "btnSelectFieldsAttachedCompany";
            btnSelectFieldsAttachedCompany.Size = new System.Drawing.Size(93, 23);
            btnSelectFieldsAttachedCompany.TabIndex = 290;
            btnSelectFieldsAttachedCompany.Text = "Shared Fields";
            btnSelectFieldsAttachedCompany.Click += btnSelectFieldsAttachedCompany_Click;
            // 
            // chkshareAttachedCompany
            // 
            chkshareAttachedCompany.Location = new System.Drawing.Point(16, 4);
            chkshareAttachedCompany.Name = "chkshareAttachedCompany";
            chkshareAttachedCompany.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            chkshareAttachedCompany.Properties.Appearance.Options.UseFont = true;
            chkshareAttachedCompany.Properties.Caption = "Share the Contact's Atached Company";
            chkshareAttachedCompany.Size = new System.Drawing.Size(245, 21);
            chkshareAttachedCompany.TabIndex = 285;
            // 
            // chkShareContactOpportunities
            // 
            chkShareContactOpportunities.Location = new System.Drawing.Point(16, 108);
            chkShareContactOpportunities.Name = "chkShareContactOpportunities";
            chkShareContactOpportunities.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            chkShareContactOpportunities.Properties.Appearance.Options.UseFont = true;
            chkShareContactOpportunities.Properties.Caption = "Share the Contact's Opportunities";
            chkShareContactOpportunities.Size = new System.Drawing.Size(218, 21);
            chkShareContactOpportunities.TabIndex = 289;
            // 
            // chkShareContactNotes
            // 
            chkShareContactNotes.Location = new System.Drawing.Point(16, 30);
            chkShareContactNotes.Name = "chkShareContactNotes";
            chkShareContactNotes.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            chkShareContactNotes.Properties.Appearance.Options.UseFont = true;
            chkShareContactNotes.Properties.Caption = "Share the Contact's Notes";
            chkShareContactNotes.Size = new System.Drawing.Size(174, 21);
            chkShareContactNotes.TabIndex = 286;
            // 
            // chkShareContactActivities
            // 
            chkShareContactActivities.Location = new System.Drawing.Point(16, 82);
            chkShareContactActivities.Name = "chkShareContactActivities";
            chkShareContactActivities.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            chkShareContactActivities.Properties.Appearance.Options.UseFont = true;
            chkShareContactActivities.Properties.Caption = "Share the Contact's Activities";
            chkShareContactActivities.Size = new System.Drawing.Size(192, 21);
            chkShareContactActivities.TabIndex = 288;
            // 
            // chkShareContactHistories
            // 
            chkShareContactHistories.Location = new System.Drawing.Point(16, 56);
            chkShareContactHistories.Name = "chkShareContactHistories";
            chkShareContactHistories.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            chkShareContactHistories.Properties.Appearance.Options.UseFont = true;
            chkShareContactHistories.Properties.Caption = "Share the Contact's Histories";
            chkShareContactHistories.Size = new System.Drawing.Size(191, 21);
            chkShareContactHistories.TabIndex = 287;
            // 
            // btnSelectFieldsContacts
            // 
            btnSelectFieldsContacts.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnSelectFieldsContacts.Location = new System.Drawing.Point(352, 42);
            btnSelectFieldsContacts.LookAndFeel.UseDefaultLookAndFeel = false;
            btnSelectFieldsContacts.LookAndFeel.UseWindowsXPTheme = true;
            btnSelectFieldsContacts.Name = "btnSelectFieldsContacts";
            btnSelectFieldsContacts.Size = new System.Drawing.Size(93, 23);
            btnSelectFieldsContacts.TabIndex = 292;
            btnSelectFieldsContacts.Text = "Shared Fields";
            btnSelectFieldsContacts.Click += btnSelectFieldsContacts_Click;
            // 
            // txtDefaultPrompt
            // 
            txtDefaultPrompt.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            txtDefaultPrompt.Location = new System.Drawing.Point(16, 350);
            txtDefaultPrompt.Name = "txtDefaultPrompt";
            txtDefaultPrompt.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            txtDefaultPrompt.Properties.Appearance.Options.UseFont = true;
            txtDefaultPrompt.Size = new System.Drawing.Size(512, 24);
            txtDefaultPrompt.TabIndex = 304;
            txtDefaultPrompt.Visible = false;
            // 
            // btnResearchDelete
            // 
            btnResearchDelete.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnResearchDelete.Location = new System.Drawing.Point(187, 263);
            btnResearchDelete.LookAndFeel.UseDefaultLookAndFeel = false;
            btnResearchDelete.LookAndFeel.UseWindowsXPTheme = true;
            btnResearchDelete.Name = "btnResearchDelete";
            btnResearchDelete.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnResearchDelete.Size = new System.Drawing.Size(80, 30);
            btnResearchDelete.TabIndex = 303;
            btnResearchDelete.Text = "Delete";
            btnResearchDelete.Click += btnResearchDelete_Click;
            // 
            // btnResearchModify
            // 
            btnResearchModify.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnResearchModify.Location = new System.Drawing.Point(101, 263);
            btnResearchModify.LookAndFeel.UseDefaultLookAndFeel = false;
            btnResearchModify.LookAndFeel.UseWindowsXPTheme = true;
            btnResearchModify.Name = "btnResearchModify";
            btnResearchModify.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnResearchModify.Size = new System.Drawing.Size(80, 30);
            btnResearchModify.TabIndex = 302;
            btnResearchModify.Text = "Modify";
            btnResearchModify.Click += btnResearchModify_Click;
            // 
            // btnResearchNew
            // 
            btnResearchNew.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnResearchNew.Location = new System.Drawing.Point(15, 263);
            btnResearchNew.LookAndFeel.UseDefaultLookAndFeel = false;
            btnResearchNew.LookAndFeel.UseWindowsXPTheme = true;
            btnResearchNew.Name = "btnResearchNew";
            btnResearchNew.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnResearchNew.Size = new System.Drawing.Size(80, 30);
            btnResearchNew.TabIndex = 299;
            btnResearchNew.Text = "New";
            btnResearchNew.Click += btnResearchNew_Click;
            // 
            // gridPrompts
            // 
            gridPrompts.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            gridPrompts.Location = new System.Drawing.Point(15, 48);
            gridPrompts.MainView = gridView1;
            gridPrompts.Name = "gridPrompts";
            gridPrompts.Size = new System.Drawing.Size(515, 207);
            gridPrompts.TabIndex = 301;
            gridPrompts.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { gridView1 });
            // 
            // gridView1
            // 
            gridView1.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] { colIsActive, colMode, colDisplay, colFull });
            gridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
            gridView1.GridControl = gridPrompts;
            gridView1.Name = "gridView1";
            gridView1.OptionsBehavior.Editable = false;
            gridView1.OptionsSelection.EnableAppearanceFocusedCell = false;
            gridView1.OptionsView.ShowGroupPanel = false;
            gridView1.OptionsView.ShowIndicator = false;
            // 
            // colIsActive
            // 
            colIsActive.Caption = "Active";
            colIsActive.FieldName = "IsActive";
            colIsActive.Name = "colIsActive";
            colIsActive.OptionsColumn.AllowMove = false;
            colIsActive.OptionsColumn.AllowShowHide = false;
            colIsActive.OptionsColumn.AllowSize = false;
            colIsActive.Visible = true;
            colIsActive.VisibleIndex = 0;
            colIsActive.Width = 40;
            // 
            // colMode
            // 
            colMode.Caption = "Mode";
            colMode.FieldName = "Mode";
            colMode.Name = "colMode";
            colMode.OptionsColumn.AllowEdit = false;
            colMode.Visible = true;
            colMode.VisibleIndex = 1;
            colMode.Width = 81;
            // 
            // colDisplay
            // 
            colDisplay.Caption = "Popup";
            colDisplay.FieldName = "PromptText";
            colDisplay.Name = "colDisplay";
            colDisplay.OptionsColumn.AllowEdit = false;
            colDisplay.OptionsColumn.AllowMove = false;
            colDisplay.OptionsColumn.AllowShowHide = false;
            colDisplay.Visible = true;
            colDisplay.VisibleIndex = 2;
            colDisplay.Width = 138;
            // 
            // colFull
            // 
            colFull.Caption = "Question";
            colFull.FieldName = "FullText";
            colFull.Name = "colFull";
            colFull.OptionsColumn.AllowEdit = false;
            colFull.OptionsColumn.AllowMove = false;
            colFull.OptionsColumn.AllowShowHide = false;
            colFull.Visible = true;
            colFull.VisibleIndex = 3;
            colFull.Width = 177;
            // 
            // XtraTabControl1
            // 
            XtraTabControl1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            XtraTabControl1.Appearance.BackColor = System.Drawing.Color.White;
            XtraTabControl1.Appearance.Options.UseBackColor = true;
            XtraTabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            XtraTabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Left;
            XtraTabControl1.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Horizontal;
            XtraTabControl1.Location = new System.Drawing.Point(138, 23);
            XtraTabControl1.LookAndFeel.UseWindowsXPTheme = true;
            XtraTabControl1.Name = "XtraTabControl1";
            XtraTabControl1.SelectedTabPage = TabReports;
            XtraTabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True;
            XtraTabControl1.Size = new System.Drawing.Size(612, 415);
            XtraTabControl1.TabIndex = 283;
            XtraTabControl1.TabPages.AddRange(new DevExpress.XtraTab.XtraTabPage[] { TabAbout, TabResearch, TabDesign, TabReports, TabPrompt, TabDictation });
            // 
            // TabReports
            // 
            TabReports.Controls.Add(pnlReport);
            TabReports.Name = "TabReports";
            TabReports.Size = new System.Drawing.Size(544, 413);
            TabReports.Text = "Reports";
            // 
            // pnlReport
            // 
            pnlReport.BackColor = System.Drawing.Color.White;
            pnlReport.Controls.Add(btnReportRun);
            pnlReport.Controls.Add(ddReportStyles);
            pnlReport.Controls.Add(btnReportRefreh);
            pnlReport.Controls.Add(grdReports);
            pnlReport.Controls.Add(panel22);
            pnlReport.Controls.Add(btnReportDelete);
            pnlReport.Controls.Add(btnReportNew);
            pnlReport.Controls.Add(btnReportModify);
            pnlReport.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlReport.Location = new System.Drawing.Point(0, 0);
            pnlReport.Name = "pnlReport";
            pnlReport.Size = new System.Drawing.Size(544, 413);
            pnlReport.TabIndex = 2;
            // 
            // btnReportRun
            // 
            btnReportRun.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnReportRun.ImageOptions.ImageIndex = 7;
            btnReportRun.Location = new System.Drawing.Point(101, 334);
            btnReportRun.LookAndFeel.UseDefaultLookAndFeel = false;
            btnReportRun.LookAndFeel.UseWindowsXPTheme = true;
            btnReportRun.Name = "btnReportRun";
            btnReportRun.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnReportRun.Size = new System.Drawing.Size(80, 30);
            btnReportRun.TabIndex = 323;
            btnReportRun.Text = "Run";
            btnReportRun.Click += btnReportRun_Click;
            // 
            // ddReportStyles
            // 
            ddReportStyles.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            ddReportStyles.Location = new System.Drawing.Point(273, 336);
            ddReportStyles.Name = "ddReportStyles";
            ddReportStyles.Size = new System.Drawing.Size(110, 27);
            ddReportStyles.TabIndex = 321;
            ddReportStyles.Text = "dropDownButton1";
            ddReportStyles.Click += ddReportStyles_Click;
            // 
            // btnReportRefreh
            // 
            btnReportRefreh.Anchor = System.Windows.Forms.AnchorStyles.Right | System.Windows.Forms.AnchorStyles.Top;
            btnReportRefreh.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnReportRefreh.ImageOptions.ImageIndex = 7;
            btnReportRefreh.Location = new System.Drawing.Point(444, 372);
            btnReportRefreh.LookAndFeel.UseDefaultLookAndFeel = false;
            btnReportRefreh.LookAndFeel.UseWindowsXPTheme = true;
            btnReportRefreh.Name = "btnReportRefreh";
            btnReportRefreh.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnReportRefreh.Size = new System.Drawing.Size(80, 30);
            btnReportRefreh.TabIndex = 320;
            btnReportRefreh.Text = "Refresh";
            btnReportRefreh.Click += btnReportRefreh_Click;
            // 
            // grdReports
            // 
            grdReports.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            grdReports.Location = new System.Drawing.Point(15, 48);
            grdReports.MainView = gridView3;
            grdReports.Name = "grdReports";
            grdReports.Size = new System.Drawing.Size(515, 280);
            grdReports.TabIndex = 319;
            grdReports.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { gridView3 });
            // 
            // gridView3
            // 
            gridView3.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] { colReportName, colScheduled, colLastRun, colNextRun });
            gridView3.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
            gridView3.GridControl = grdReports;
            gridView3.Name = "gridView3";
            gridView3.OptionsBehavior.Editable = false;
            gridView3.OptionsSelection.EnableAppearanceFocusedCell = false;
            gridView3.OptionsView.ShowDetailButtons = false;
            gridView3.OptionsView.ShowGroupExpandCollapseButtons = false;
            gridView3.OptionsView.ShowGroupPanel = false;
            gridView3.OptionsView.ShowIndicator = false;
            // 
            // colReportName
            // 
            colReportName.Caption = "ReportName";
            colReportName.FieldName = "ReportName";
            colReportName.Name = "colReportName";
            colReportName.Visible = true;
            colReportName.VisibleIndex = 0;
            colReportName.Width = 245;
            // 
            // colScheduled
            // 
            colScheduled.Caption = "Scheduled";
            colScheduled.FieldName = "Scheduled";
            colScheduled.Name = "colScheduled";
            colScheduled.Visible = true;
            colScheduled.VisibleIndex = 1;
            colScheduled.Width = 108;
            // 
            // colLastRun
            // 
            colLastRun.Caption = "LastRun";
            colLastRun.FieldName = "LastRun";
            colLastRun.Name = "colLastRun";
            colLastRun.Visible = true;
            colLastRun.VisibleIndex = 2;
            colLastRun.Width = 90;
            // 
            // colNextRun
            // 
            colNextRun.Caption = "NextRun";
            colNextRun.FieldName = "NextRun";
            colNextRun.Name = "colNextRun";
            colNextRun.Visible = true;
            colNextRun.VisibleIndex = 3;
            colNextRun.Width = 70;
            // 
            // panel22
            // 
            panel22.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            panel22.Controls.Add(panel23);
            panel22.Controls.Add(labelControl8);
            panel22.Location = new System.Drawing.Point(15, 10);
            panel22.Name = "panel22";
            panel22.Size = new System.Drawing.Size(515, 27);
            panel22.TabIndex = 318;
            // 
            // panel23
            // 
            panel23.BackColor = System.Drawing.Color.FromArgb(247, 142, 54);
            panel23.Dock = System.Windows.Forms.DockStyle.Bottom;
            panel23.Location = new System.Drawing.Point(0, 25);
            panel23.Name = "panel23";
            panel23.Size = new System.Drawing.Size(515, 2);
            panel23.TabIndex = 238;
            // 
            // labelControl8
            // 
            labelControl8.Appearance.BackColor = System.Drawing.Color.White;
            labelControl8.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            labelControl8.Appearance.Options.UseBackColor = true;
            labelControl8.Appearance.Options.UseFont = true;
            labelControl8.Location = new System.Drawing.Point(3, 3);
            labelControl8.Name = "labelControl8";
            labelControl8.Size = new System.Drawing.Size(105, 17);
            labelControl8.TabIndex = 236;
            labelControl8.Text = "Manager Reports";
            // 
            // btnReportDelete
            // 
            btnReportDelete.Anchor = System.Windows.Forms.AnchorStyles.Right | System.Windows.Forms.AnchorStyles.Top;
            btnReportDelete.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnReportDelete.ImageOptions.ImageIndex = 7;
            btnReportDelete.Location = new System.Drawing.Point(444, 334);
            btnReportDelete.LookAndFeel.UseDefaultLookAndFeel = false;
            btnReportDelete.LookAndFeel.UseWindowsXPTheme = true;
            btnReportDelete.Name = "btnReportDelete";
            btnReportDelete.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnReportDelete.Size = new System.Drawing.Size(80, 30);
            btnReportDelete.TabIndex = 316;
            btnReportDelete.Text = "Delete";
            btnReportDelete.Click += btnReportDelete_Click;
            // 
            // btnReportNew
            // 
            btnReportNew.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnReportNew.ImageOptions.ImageIndex = 7;
            btnReportNew.Location = new System.Drawing.Point(15, 334);
            btnReportNew.LookAndFeel.UseDefaultLookAndFeel = false;
            btnReportNew.LookAndFeel.UseWindowsXPTheme = true;
            btnReportNew.Name = "btnReportNew";
            btnReportNew.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnReportNew.Size = new System.Drawing.Size(80, 30);
            btnReportNew.TabIndex = 313;
            btnReportNew.Text = "New";
            btnReportNew.Click += btnReportNew_Click;
            // 
            // btnReportModify
            // 
            btnReportModify.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnReportModify.ImageOptions.ImageIndex = 7;
            btnReportModify.Location = new System.Drawing.Point(187, 334);
            btnReportModify.LookAndFeel.UseDefaultLookAndFeel = false;
            btnReportModify.LookAndFeel.UseWindowsXPTheme = true;
            btnReportModify.Name = "btnReportModify";
            btnReportModify.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnReportModify.Size = new System.Drawing.Size(80, 30);
            btnReportModify.TabIndex = 315;
            btnReportModify.Text = "Modify";
            btnReportModify.Click += btnReportModify_Click;
            // 
            // TabAbout
            // 
            TabAbout.Appearance.HeaderActive.BackColor = System.Drawing.Color.FromArgb(247, 142, 54);
            TabAbout.Appearance.HeaderActive.BackColor2 = System.Drawing.Color.White;
            TabAbout.Appearance.HeaderActive.Options.UseBackColor = true;
            TabAbout.Controls.Add(pnlAbout);
            TabAbout.Name = "TabAbout";
            TabAbout.Size = new System.Drawing.Size(544, 413);
            TabAbout.Text = "   About";
            // 
            // pnlAbout
            // 
            pnlAbout.BackColor = System.Drawing.Color.White;
            pnlAbout.Controls.Add(chkIsVisibleContactList);
            pnlAbout.Controls.Add(chkIsVisibleStudio);
            pnlAbout.Controls.Add(panel17);
            pnlAbout.Controls.Add(Panel4);
            pnlAbout.Controls.Add(Panel10);
            pnlAbout.Controls.Add(uibtnDiagnosticsSettings);
            pnlAbout.Controls.Add(pnlHeader);
            pnlAbout.Controls.Add(lblSerialNumber);
            pnlAbout.Controls.Add(btnSendSupportTicket);
            pnlAbout.Controls.Add(btnDeactivate);
            pnlAbout.Controls.Add(btnActivate);
            pnlAbout.Controls.Add(lblemail);
            pnlAbout.Controls.Add(lblContact);
            pnlAbout.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlAbout.Location = new System.Drawing.Point(0, 0);
            pnlAbout.Name = "pnlAbout";
            pnlAbout.Size = new System.Drawing.Size(544, 413);
            pnlAbout.TabIndex = 234;
            // 
            // chkIsVisibleContactList
            // 
            chkIsVisibleContactList.Location = new System.Drawing.Point(123, 201);
            chkIsVisibleContactList.Name = "chkIsVisibleContactList";
            chkIsVisibleContactList.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            chkIsVisibleContactList.Properties.Appearance.Options.UseFont = true;
            chkIsVisibleContactList.Properties.Caption = "AI Lookup docked to the top on the list view";
            chkIsVisibleContactList.Size = new System.Drawing.Size(305, 21);
            chkIsVisibleContactList.TabIndex = 285;
            // 
            // chkIsVisibleStudio
            // 
            chkIsVisibleStudio.Location = new System.Drawing.Point(123, 179);
            chkIsVisibleStudio.Name = "chkIsVisibleStudio";
            chkIsVisibleStudio.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            chkIsVisibleStudio.Properties.Appearance.Options.UseFont = true;
            chkIsVisibleStudio.Properties.Caption = "AI Studio docked to the right on the detail view";
            chkIsVisibleStudio.Size = new System.Drawing.Size(384, 21);
            chkIsVisibleStudio.TabIndex = 284;
            // 
            // panel17
            // 
            panel17.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            panel17.Controls.Add(panel18);
            panel17.Controls.Add(labelControl6);
            panel17.Location = new System.Drawing.Point(20, 145);
            panel17.Name = "panel17";
            panel17.Size = new System.Drawing.Size(513, 27);
            panel17.TabIndex = 239;
            // 
            // panel18
            // 
            panel18.BackColor = System.Drawing.Color.FromArgb(247, 142, 54);
            panel18.Dock = System.Windows.Forms.DockStyle.Bottom;
            panel18.Location = new System.Drawing.Point(0, 25);
            panel18.Name = "panel18";
            panel18.Size = new System.Drawing.Size(513, 2);
            panel18.TabIndex = 238;
            // 
            // labelControl6
            // 
            labelControl6.Appearance.BackColor = System.Drawing.Color.White;
            labelControl6.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            labelControl6.Appearance.Options.UseBackColor = true;
            labelControl6.Appearance.Options.UseFont = true;
            labelControl6.Location = new System.Drawing.Point(3, 3);
            labelControl6.Name = "labelControl6";
            labelControl6.Size = new System.Drawing.Size(55, 17);
            labelControl6.TabIndex = 236;
            labelControl6.Text = "Visibility";
            // 
            // Panel4
            // 
            Panel4.Controls.Add(Panel8);
            Panel4.Controls.Add(LabelControl26);
            Panel4.Location = new System.Drawing.Point(20, 328);
            Panel4.Name = "Panel4";
            Panel4.Size = new System.Drawing.Size(680, 27);
            Panel4.TabIndex = 239;
            // 
            // Panel8
            // 
            Panel8.BackColor = System.Drawing.Color.FromArgb(247, 142, 54);
            Panel8.Dock = System.Windows.Forms.DockStyle.Bottom;
            Panel8.Location = new System.Drawing.Point(0, 25);
            Panel8.Name = "Panel8";
            Panel8.Size = new System.Drawing.Size(680, 2);
            Panel8.TabIndex = 238;
            // 
            // LabelControl26
            // 
            LabelControl26.Appearance.BackColor = System.Drawing.Color.White;
            LabelControl26.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            LabelControl26.Appearance.Options.UseBackColor = true;
            LabelControl26.Appearance.Options.UseFont = true;
            LabelControl26.Location = new System.Drawing.Point(3, 3);
            LabelControl26.Name = "LabelControl26";
            LabelControl26.Size = new System.Drawing.Size(75, 17);
            LabelControl26.TabIndex = 236;
            LabelControl26.Text = "Registration";
            // 
            // Panel10
            // 
            Panel10.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            Panel10.Controls.Add(Panel20);
            Panel10.Controls.Add(LabelControl25);
            Panel10.Location = new System.Drawing.Point(20, 231);
            Panel10.Name = "Panel10";
            Panel10.Size = new System.Drawing.Size(513, 27);
            Panel10.TabIndex = 238;
            // 
            // Panel20
            // 
            Panel20.BackColor = System.Drawing.Color.FromArgb(247, 142, 54);
            Panel20.Dock = System.Windows.Forms.DockStyle.Bottom;
            Panel20.Location = new System.Drawing.Point(0, 25);
            Panel20.Name = "Panel20";
            Panel20.Size = new System.Drawing.Size(513, 2);
            Panel20.TabIndex = 238;
            // 
            // LabelControl25
            // 
            LabelControl25.Appearance.BackColor = System.Drawing.Color.White;
            LabelControl25.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            LabelControl25.Appearance.Options.UseBackColor = true;
            LabelControl25.Appearance.Options.UseFont = true;
            LabelControl25.Location = new System.Drawing.Point(3, 3);
            LabelControl25.Name = "LabelControl25";
            LabelControl25.Size = new System.Drawing.Size(77, 17);
            LabelControl25.TabIndex = 236;
            LabelControl25.Text = "Subscription";
            // 
            // uibtnDiagnosticsSettings
            // 
            uibtnDiagnosticsSettings.Anchor = System.Windows.Forms.AnchorStyles.Right | System.Windows.Forms.AnchorStyles.Top;
            uibtnDiagnosticsSettings.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            uibtnDiagnosticsSettings.Location = new System.Drawing.Point(408, 385);
            uibtnDiagnosticsSettings.LookAndFeel.UseDefaultLookAndFeel = false;
            uibtnDiagnosticsSettings.LookAndFeel.UseWindowsXPTheme = true;
            uibtnDiagnosticsSettings.Name = "uibtnDiagnosticsSettings";
            uibtnDiagnosticsSettings.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            uibtnDiagnosticsSettings.Size = new System.Drawing.Size(120, 21);
            uibtnDiagnosticsSettings.TabIndex = 4;
            uibtnDiagnosticsSettings.Text = "Change Diagnostics";
            uibtnDiagnosticsSettings.Click += uibtnDiagnosticsSettings_Click;
            // 
            // pnlHeader
            // 
            pnlHeader.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            pnlHeader.BackColor = System.Drawing.Color.White;
            pnlHeader.Controls.Add(lblProductNameBody);
            pnlHeader.Controls.Add(lblImpactVersion);
            pnlHeader.Controls.Add(Linkbuild);
            pnlHeader.Controls.Add(blbCloud);
            pnlHeader.Location = new System.Drawing.Point(23, 22);
            pnlHeader.Name = "pnlHeader";
            pnlHeader.Size = new System.Drawing.Size(510, 125);
            pnlHeader.TabIndex = 213;
            // 
            // lblProductNameBody
            // 
            lblProductNameBody.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            lblProductNameBody.BackColor = System.Drawing.Color.Transparent;
            lblProductNameBody.Font = new System.Drawing.Font("Segoe UI", 18F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            lblProductNameBody.ForeColor = System.Drawing.Color.MidnightBlue;
            lblProductNameBody.Location = new System.Drawing.Point(0, 5);
            lblProductNameBody.Name = "lblProductNameBody";
            lblProductNameBody.Size = new System.Drawing.Size(512, 33);
            lblProductNameBody.TabIndex = 212;
            lblProductNameBody.Text = "lblProductNameBody";
            lblProductNameBody.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblImpactVersion
            // 
            lblImpactVersion.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            lblImpactVersion.BackColor = System.Drawing.Color.Transparent;
            lblImpactVersion.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            lblImpactVersion.ForeColor = System.Drawing.Color.Black;
            lblImpactVersion.Location = new System.Drawing.Point(0, 43);
            lblImpactVersion.Name = "lblImpactVersion";
            lblImpactVersion.Size = new System.Drawing.Size(512, 23);
            lblImpactVersion.TabIndex = 109;
            lblImpactVersion.Text = "Build x.x.x.x";
            lblImpactVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Linkbuild
            // 
            Linkbuild.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            Linkbuild.BackColor = System.Drawing.Color.Transparent;
            Linkbuild.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            Linkbuild.ForeColor = System.Drawing.Color.MidnightBlue;
            Linkbuild.Location = new System.Drawing.Point(0, 70);
            Linkbuild.Name = "Linkbuild";
            Linkbuild.Size = new System.Drawing.Size(512, 15);
            Linkbuild.TabIndex = 2120;
            Linkbuild.TabStop = true;
            Linkbuild.Text = "Check for current build";
            Linkbuild.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            Linkbuild.LinkClicked += Linkbuild_LinkClicked;
            // 
            // blbCloud
            // 
            blbCloud.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            blbCloud.BackColor = System.Drawing.Color.Transparent;
            blbCloud.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, 0);
            blbCloud.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64);
            blbCloud.Location = new System.Drawing.Point(2, 91);
            blbCloud.Name = "blbCloud";
            blbCloud.Size = new System.Drawing.Size(512, 20);
            blbCloud.TabIndex = 2123;
            blbCloud.Text = "Designed for Desktop or Cloud Desktop Computing.";
            blbCloud.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblSerialNumber
            // 
            lblSerialNumber.BackColor = System.Drawing.Color.FromArgb(255, 192, 128);
            lblSerialNumber.Font = new System.Drawing.Font("Segoe UI", 14.25F);
            lblSerialNumber.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            lblSerialNumber.Location = new System.Drawing.Point(123, 268);
            lblSerialNumber.Name = "lblSerialNumber";
            lblSerialNumber.Size = new System.Drawing.Size(158, 28);
            lblSerialNumber.TabIndex = 209;
            lblSerialNumber.Text = "[ TRIAL MODE ]";
            lblSerialNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnSendSupportTicket
            // 
            btnSendSupportTicket.Anchor = System.Windows.Forms.AnchorStyles.Right | System.Windows.Forms.AnchorStyles.Top;
            btnSendSupportTicket.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnSendSupportTicket.Location = new System.Drawing.Point(408, 360);
            btnSendSupportTicket.LookAndFeel.UseDefaultLookAndFeel = false;
            btnSendSupportTicket.LookAndFeel.UseWindowsXPTheme = true;
            btnSendSupportTicket.Name = "btnSendSupportTicket";
            btnSendSupportTicket.Size = new System.Drawing.Size(120, 21);
            btnSendSupportTicket.TabIndex = 280;
            btnSendSupportTicket.Text = "Send Support Ticket";
            btnSendSupportTicket.Click += btnSendSupportTicket_Click;
            // 
            // btnDeactivate
            // 
            btnDeactivate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnDeactivate.Enabled = false;
            btnDeactivate.ImageOptions.ImageIndex = 5;
            btnDeactivate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            btnDeactivate.Location = new System.Drawing.Point(304, 268);
            btnDeactivate.LookAndFeel.UseDefaultLookAndFeel = false;
            btnDeactivate.LookAndFeel.UseWindowsXPTheme = true;
            btnDeactivate.Name = "btnDeactivate";
            btnDeactivate.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnDeactivate.Size = new System.Drawing.Size(156, 29);
            btnDeactivate.TabIndex = 1;
            btnDeactivate.Text = "Unregister Online";
            btnDeactivate.Click += btnDeactivate_Click;
            // 
            // btnActivate
            // 
            btnActivate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnActivate.Enabled = false;
            btnActivate.ImageOptions.ImageIndex = 4;
            btnActivate.Location = new System.Drawing.Point(434, 268);
            btnActivate.LookAndFeel.UseDefaultLookAndFeel = false;
            btnActivate.LookAndFeel.UseWindowsXPTheme = true;
            btnActivate.Name = "btnActivate";
            btnActivate.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnActivate.Size = new System.Drawing.Size(94, 29);
            btnActivate.TabIndex = 0;
            btnActivate.Text = "Activate";
            btnActivate.Visible = false;
            btnActivate.Click += btnActivate_Click;
            // 
            // lblemail
            // 
            lblemail.BackColor = System.Drawing.Color.White;
            lblemail.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            lblemail.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            lblemail.Location = new System.Drawing.Point(123, 385);
            lblemail.Name = "lblemail";
            lblemail.Size = new System.Drawing.Size(337, 23);
            lblemail.TabIndex = 207;
            lblemail.Text = "lblemail";
            // 
            // lblContact
            // 
            lblContact.BackColor = System.Drawing.Color.White;
            lblContact.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            lblContact.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            lblContact.Location = new System.Drawing.Point(123, 360);
            lblContact.Name = "lblContact";
            lblContact.Size = new System.Drawing.Size(337, 23);
            lblContact.TabIndex = 206;
            lblContact.Text = "lblContact";
            // 
            // TabResearch
            // 
            TabResearch.Appearance.PageClient.BackColor = System.Drawing.Color.White;
            TabResearch.Appearance.PageClient.Options.UseBackColor = true;
            TabResearch.Controls.Add(pnlTables);
            TabResearch.Name = "TabResearch";
            TabResearch.Size = new System.Drawing.Size(544, 413);
            TabResearch.Text = "  Research";
            // 
            // pnlTables
            // 
            pnlTables.BackColor = System.Drawing.Color.White;
            pnlTables.Controls.Add(pnlResearch);
            pnlTables.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlTables.Location = new System.Drawing.Point(0, 0);
            pnlTables.Name = "pnlTables";
            pnlTables.Size = new System.Drawing.Size(544, 413);
            pnlTables.TabIndex = 0;
            // 
            // TabDesign
            // 
            TabDesign.Controls.Add(pnlDesign);
            TabDesign.Name = "TabDesign";
            TabDesign.Size = new System.Drawing.Size(544, 413);
            TabDesign.Text = "   Design";
            // 
            // pnlDesign
            // 
            pnlDesign.BackColor = System.Drawing.Color.White;
            pnlDesign.Controls.Add(panel15);
            pnlDesign.Controls.Add(btnScriptDelete);
            pnlDesign.Controls.Add(gridEvents);
            pnlDesign.Controls.Add(btnScriptNew);
            pnlDesign.Controls.Add(btnScriptModify);
            pnlDesign.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlDesign.Location = new System.Drawing.Point(0, 0);
            pnlDesign.Name = "pnlDesign";
            pnlDesign.Size = new System.Drawing.Size(544, 413);
            pnlDesign.TabIndex = 1;
            // 
            // panel15
            // 
            panel15.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            panel15.Controls.Add(panel16);
            panel15.Controls.Add(labelControl5);
            panel15.Location = new System.Drawing.Point(15, 10);
            panel15.Name = "panel15";
            panel15.Size = new System.Drawing.Size(515, 27);
            panel15.TabIndex = 318;
            // 
            // panel16
            // 
            panel16.BackColor = System.Drawing.Color.FromArgb(247, 142, 54);
            panel16.Dock = System.Windows.Forms.DockStyle.Bottom;
            panel16.Location = new System.Drawing.Point(0, 25);
            panel16.Name = "panel16";
            panel16.Size = new System.Drawing.Size(515, 2);
            panel16.TabIndex = 238;
            // 
            // labelControl5
            // 
            labelControl5.Appearance.BackColor = System.Drawing.Color.White;
            labelControl5.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            labelControl5.Appearance.Options.UseBackColor = true;
            labelControl5.Appearance.Options.UseFont = true;
            labelControl5.Location = new System.Drawing.Point(3, 3);
            labelControl5.Name = "labelControl5";
            labelControl5.Size = new System.Drawing.Size(188, 17);
            labelControl5.TabIndex = 236;
            labelControl5.Text = "Manager your scripting events";
            // 
            // btnScriptDelete
            // 
            btnScriptDelete.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnScriptDelete.ImageOptions.ImageIndex = 7;
            btnScriptDelete.Location = new System.Drawing.Point(187, 372);
            btnScriptDelete.LookAndFeel.UseDefaultLookAndFeel = false;
            btnScriptDelete.LookAndFeel.UseWindowsXPTheme = true;
            btnScriptDelete.Name = "btnScriptDelete";
            btnScriptDelete.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnScriptDelete.Size = new System.Drawing.Size(80, 30);
            btnScriptDelete.TabIndex = 316;
            btnScriptDelete.Text = "Delete";
            btnScriptDelete.Click += btnScriptDelete_Click;
            // 
            // gridEvents
            // 
            gridEvents.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            gridEvents.Location = new System.Drawing.Point(15, 48);
            gridEvents.MainView = gridView2;
            gridEvents.Name = "gridEvents";
            gridEvents.Size = new System.Drawing.Size(515, 280);
            gridEvents.TabIndex = 319;
            gridEvents.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { gridView2 });
            // 
            // gridView2
            // 
            gridView2.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] { colLayoutName, colEventType, colButtonName });
            gridView2.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
            gridView2.GridControl = gridEvents;
            gridView2.Name = "gridView2";
            gridView2.OptionsBehavior.Editable = false;
            gridView2.OptionsSelection.EnableAppearanceFocusedCell = false;
            gridView2.OptionsView.ShowDetailButtons = false;
            gridView2.OptionsView.ShowGroupExpandCollapseButtons = false;
            gridView2.OptionsView.ShowGroupPanel = false;
            gridView2.OptionsView.ShowIndicator = false;
            // 
            // colLayoutName
            // 
            colLayoutName.Caption = "Layout";
            colLayoutName.FieldName = "LayoutName";
            colLayoutName.Name = "colLayoutName";
            colLayoutName.Visible = true;
            colLayoutName.VisibleIndex = 2;
            colLayoutName.Width = 205;
            // 
            // colEventType
            // 
            colEventType.Caption = "Type";
            colEventType.FieldName = "EventType";
            colEventType.Name = "colEventType";
            colEventType.OptionsColumn.AllowMove = false;
            colEventType.OptionsColumn.AllowShowHide = false;
            colEventType.Visible = true;
            colEventType.VisibleIndex = 0;
            colEventType.Width = 82;
            // 
            // colButtonName
            // 
            colButtonName.Caption = "Name";
            colButtonName.FieldName = "ButtonName";
            colButtonName.Name = "colButtonName";
            colButtonName.OptionsColumn.AllowMove = false;
            colButtonName.OptionsColumn.AllowShowHide = false;
            colButtonName.Visible = true;
            colButtonName.VisibleIndex = 1;
            colButtonName.Width = 226;
            // 
            // btnScriptNew
            // 
            btnScriptNew.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnScriptNew.ImageOptions.ImageIndex = 7;
            btnScriptNew.Location = new System.Drawing.Point(15, 372);
            btnScriptNew.LookAndFeel.UseDefaultLookAndFeel = false;
            btnScriptNew.LookAndFeel.UseWindowsXPTheme = true;
            btnScriptNew.Name = "btnScriptNew";
            btnScriptNew.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnScriptNew.Size = new System.Drawing.Size(80, 30);
            btnScriptNew.TabIndex = 313;
            btnScriptNew.Text = "New";
            btnScriptNew.Click += btnScriptNew_Click;
            // 
            // btnScriptModify
            // 
            btnScriptModify.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnScriptModify.ImageOptions.ImageIndex = 7;
            btnScriptModify.Location = new System.Drawing.Point(101, 372);
            btnScriptModify.LookAndFeel.UseDefaultLookAndFeel = false;
            btnScriptModify.LookAndFeel.UseWindowsXPTheme = true;
            btnScriptModify.Name = "btnScriptModify";
            btnScriptModify.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnScriptModify.Size = new System.Drawing.Size(80, 30);
            btnScriptModify.TabIndex = 315;
            btnScriptModify.Text = "Modify";
            btnScriptModify.Click += btnScriptModify_Click;
            // 
            // TabPrompt
            // 
            TabPrompt.Controls.Add(pnlPrompt);
            TabPrompt.Name = "TabPrompt";
            TabPrompt.Size = new System.Drawing.Size(544, 413);
            TabPrompt.Text = "Prompt";
            // 
            // pnlPrompt
            // 
            pnlPrompt.BackColor = System.Drawing.Color.White;
            pnlPrompt.Controls.Add(panel13);
            pnlPrompt.Controls.Add(panel11);
            pnlPrompt.Controls.Add(txtDefaultPrompt);
            pnlPrompt.Controls.Add(btnResearchDelete);
            pnlPrompt.Controls.Add(gridPrompts);
            pnlPrompt.Controls.Add(btnResearchNew);
            pnlPrompt.Controls.Add(btnResearchModify);
            pnlPrompt.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlPrompt.Location = new System.Drawing.Point(0, 0);
            pnlPrompt.Name = "pnlPrompt";
            pnlPrompt.Size = new System.Drawing.Size(544, 413);
            pnlPrompt.TabIndex = 2;
            // 
            // panel13
            // 
            panel13.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            panel13.Controls.Add(labelControl4);
            panel13.Location = new System.Drawing.Point(15, 321);
            panel13.Name = "panel13";
            panel13.Size = new System.Drawing.Size(512, 27);
            panel13.TabIndex = 312;
            panel13.Visible = false;
            // 
            // labelControl4
            // 
            labelControl4.Appearance.BackColor = System.Drawing.Color.White;
            labelControl4.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            labelControl4.Appearance.Options.UseBackColor = true;
            labelControl4.Appearance.Options.UseFont = true;
            labelControl4.Location = new System.Drawing.Point(3, 3);
            labelControl4.Name = "labelControl4";
            labelControl4.Size = new System.Drawing.Size(324, 17);
            labelControl4.TabIndex = 236;
            labelControl4.Text = "Default question when navigating in Research mode";
            labelControl4.Visible = false;
            // 
            // panel11
            // 
            panel11.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            panel11.Controls.Add(panel12);
            panel11.Controls.Add(labelControl3);
            panel11.Location = new System.Drawing.Point(15, 10);
            panel11.Name = "panel11";
            panel11.Size = new System.Drawing.Size(515, 27);
            panel11.TabIndex = 312;
            // 
            // panel12
            // 
            panel12.BackColor = System.Drawing.Color.FromArgb(247, 142, 54);
            panel12.Dock = System.Windows.Forms.DockStyle.Bottom;
            panel12.Location = new System.Drawing.Point(0, 25);
            panel12.Name = "panel12";
            panel12.Size = new System.Drawing.Size(515, 2);
            panel12.TabIndex = 238;
            // 
            // labelControl3
            // 
            labelControl3.Appearance.BackColor = System.Drawing.Color.White;
            labelControl3.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            labelControl3.Appearance.Options.UseBackColor = true;
            labelControl3.Appearance.Options.UseFont = true;
            labelControl3.Location = new System.Drawing.Point(3, 3);
            labelControl3.Name = "labelControl3";
            labelControl3.Size = new System.Drawing.Size(205, 17);
            labelControl3.TabIndex = 236;
            labelControl3.Text = "Prompts for repeating questions.";
            // 
            // TabDictation
            // 
            TabDictation.Controls.Add(label15);
            TabDictation.Controls.Add(label16);
            TabDictation.Controls.Add(label17);
            TabDictation.Controls.Add(label18);
            TabDictation.Controls.Add(label10);
            TabDictation.Controls.Add(label11);
            TabDictation.Controls.Add(label12);
            TabDictation.Controls.Add(label13);
            TabDictation.Controls.Add(label14);
            TabDictation.Controls.Add(label8);
            TabDictation.Controls.Add(label6);
            TabDictation.Controls.Add(label5);
            TabDictation.Controls.Add(label4);
            TabDictation.Controls.Add(label3);
            TabDictation.Controls.Add(checkEdit1);
            TabDictation.Controls.Add(label1);
            TabDictation.Controls.Add(panel1);
            TabDictation.Name = "TabDictation";
            TabDictation.Size = new System.Drawing.Size(544, 413);
            TabDictation.Text = "Dictation";
            // 
            // label15
            // 
            label15.AutoSize = true;
            label15.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label15.Location = new System.Drawing.Point(189, 241);
            label15.Name = "label15";
            label15.Size = new System.Drawing.Size(95, 17);
            label15.TabIndex = 335;
            label15.Text = "\"reset prompt\"";
            // 
            // label16
            // 
            label16.AutoSize = true;
            label16.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label16.Location = new System.Drawing.Point(189, 221);
            label16.Name = "label16";
            label16.Size = new System.Drawing.Size(98, 17);
            label16.TabIndex = 334;
            label16.Text = "\"erase prompt\"";
            // 
            // label17
            // 
            label17.AutoSize = true;
            label17.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label17.Location = new System.Drawing.Point(189, 201);
            label17.Name = "label17";
            label17.Size = new System.Drawing.Size(94, 17);
            label17.TabIndex = 333;
            label17.Text = "\"clear prompt\"";
            // 
            // label18
            // 
            label18.AutoSize = true;
            label18.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            label18.Location = new System.Drawing.Point(47, 204);
            label18.Name = "label18";
            label18.Size = new System.Drawing.Size(112, 17);
            label18.TabIndex = 332;
            label18.Text = "To Clear Prompt:";
            // 
            // label10
            // 
            label10.AutoSize = true;
            label10.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label10.Location = new System.Drawing.Point(189, 336);
            label10.Name = "label10";
            label10.Size = new System.Drawing.Size(102, 17);
            label10.TabIndex = 331;
            label10.Text = "\"close dictation\"";
            // 
            // label11
            // 
            label11.AutoSize = true;
            label11.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label11.Location = new System.Drawing.Point(189, 316);
            label11.Name = "label11";
            label11.Size = new System.Drawing.Size(108, 17);
            label11.TabIndex = 330;
            label11.Text = "\"cancel dictation\"";
            // 
            // label12
            // 
            label12.AutoSize = true;
            label12.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label12.Location = new System.Drawing.Point(189, 296);
            label12.Name = "label12";
            label12.Size = new System.Drawing.Size(96, 17);
            label12.TabIndex = 329;
            label12.Text = "\"stop listening\"";
            // 
            // label13
            // 
            label13.AutoSize = true;
            label13.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label13.Location = new System.Drawing.Point(189, 276);
            label13.Name = "label13";
            label13.Size = new System.Drawing.Size(98, 17);
            label13.TabIndex = 328;
            label13.Text = "\"stop dictation\"";
            // 
            // label14
            // 
            label14.AutoSize = true;
            label14.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            label14.Location = new System.Drawing.Point(47, 280);
            label14.Name = "label14";
            label14.Size = new System.Drawing.Size(120, 17);
            label14.TabIndex = 327;
            label14.Text = "To Stop Dictation:";
            // 
            // label8
            // 
            label8.AutoSize = true;
            label8.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label8.Location = new System.Drawing.Point(191, 167);
            label8.Name = "label8";
            label8.Size = new System.Drawing.Size(106, 17);
            label8.TabIndex = 326;
            label8.Text = "\"generate script\"";
            // 
            // label6
            // 
            label6.AutoSize = true;
            label6.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label6.Location = new System.Drawing.Point(191, 147);
            label6.Name = "label6";
            label6.Size = new System.Drawing.Size(107, 17);
            label6.TabIndex = 325;
            label6.Text = "\"update prompt\"";
            // 
            // label5
            // 
            label5.AutoSize = true;
            label5.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label5.Location = new System.Drawing.Point(191, 127);
            label5.Name = "label5";
            label5.Size = new System.Drawing.Size(85, 17);
            label5.TabIndex = 324;
            label5.Text = "\"run prompt\"";
            // 
            // label4
            // 
            label4.AutoSize = true;
            label4.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label4.Location = new System.Drawing.Point(191, 107);
            label4.Name = "label4";
            label4.Size = new System.Drawing.Size(105, 17);
            label4.TabIndex = 323;
            label4.Text = "\"submit prompt\"";
            // 
            // label3
            // 
            label3.AutoSize = true;
            label3.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            label3.Location = new System.Drawing.Point(191, 87);
            label3.Name = "label3";
            label3.Size = new System.Drawing.Size(94, 17);
            label3.TabIndex = 322;
            label3.Text = "\"send prompt\"";
            // 
            // checkEdit1
            // 
            checkEdit1.EditValue = true;
            checkEdit1.Enabled = false;
            checkEdit1.Location = new System.Drawing.Point(32, 48);
            checkEdit1.Name = "checkEdit1";
            checkEdit1.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            checkEdit1.Properties.Appearance.Options.UseFont = true;
            checkEdit1.Properties.Caption = "Click the microphone, speak your prompt, then say a voice command.";
            checkEdit1.Size = new System.Drawing.Size(482, 21);
            checkEdit1.TabIndex = 320;
            // 
            // label1
            // 
            label1.AutoSize = true;
            label1.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            label1.Location = new System.Drawing.Point(49, 91);
            label1.Name = "label1";
            label1.Size = new System.Drawing.Size(111, 17);
            label1.TabIndex = 321;
            label1.Text = "To Send Prompt:";
            // 
            // panel1
            // 
            panel1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            panel1.Controls.Add(panel2);
            panel1.Controls.Add(labelControl9);
            panel1.Location = new System.Drawing.Point(15, 10);
            panel1.Name = "panel1";
            panel1.Size = new System.Drawing.Size(515, 27);
            panel1.TabIndex = 319;
            // 
            // panel2
            // 
            panel2.BackColor = System.Drawing.Color.FromArgb(247, 142, 54);
            panel2.Dock = System.Windows.Forms.DockStyle.Bottom;
            panel2.Location = new System.Drawing.Point(0, 25);
            panel2.Name = "panel2";
            panel2.Size = new System.Drawing.Size(515, 2);
            panel2.TabIndex = 238;
            // 
            // labelControl9
            // 
            labelControl9.Appearance.BackColor = System.Drawing.Color.Transparent;
            labelControl9.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            labelControl9.Appearance.Options.UseBackColor = true;
            labelControl9.Appearance.Options.UseFont = true;
            labelControl9.Location = new System.Drawing.Point(3, 3);
            labelControl9.Name = "labelControl9";
            labelControl9.Size = new System.Drawing.Size(168, 17);
            labelControl9.TabIndex = 236;
            labelControl9.Text = "Dictation Voice Commands";
            // 
            // btnTabDesign
            // 
            btnTabDesign.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            btnTabDesign.Appearance.Options.UseFont = true;
            btnTabDesign.Appearance.Options.UseTextOptions = true;
            btnTabDesign.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            btnTabDesign.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnTabDesign.ImageOptions.ImageIndex = 7;
            btnTabDesign.Location = new System.Drawing.Point(18, 111);
            btnTabDesign.LookAndFeel.UseDefaultLookAndFeel = false;
            btnTabDesign.LookAndFeel.UseWindowsXPTheme = true;
            btnTabDesign.Name = "btnTabDesign";
            btnTabDesign.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnTabDesign.Size = new System.Drawing.Size(109, 30);
            btnTabDesign.TabIndex = 297;
            btnTabDesign.Text = "Design";
            btnTabDesign.Click += btnTabScripting_Click;
            // 
            // btnTabAbout
            // 
            btnTabAbout.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            btnTabAbout.Appearance.Options.UseFont = true;
            btnTabAbout.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnTabAbout.ImageOptions.ImageIndex = 7;
            btnTabAbout.Location = new System.Drawing.Point(17, 20);
            btnTabAbout.LookAndFeel.UseDefaultLookAndFeel = false;
            btnTabAbout.LookAndFeel.UseWindowsXPTheme = true;
            btnTabAbout.Name = "btnTabAbout";
            btnTabAbout.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnTabAbout.Size = new System.Drawing.Size(109, 30);
            btnTabAbout.TabIndex = 284;
            btnTabAbout.Text = "About";
            btnTabAbout.Click += btnTabABout_Click;
            // 
            // btnTabResearch
            // 
            btnTabResearch.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            btnTabResearch.Appearance.Options.UseFont = true;
            btnTabResearch.Appearance.Options.UseTextOptions = true;
            btnTabResearch.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            btnTabResearch.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnTabResearch.ImageOptions.ImageIndex = 7;
            btnTabResearch.Location = new System.Drawing.Point(18, 75);
            btnTabResearch.LookAndFeel.UseDefaultLookAndFeel = false;
            btnTabResearch.LookAndFeel.UseWindowsXPTheme = true;
            btnTabResearch.Name = "btnTabResearch";
            btnTabResearch.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnTabResearch.Size = new System.Drawing.Size(109, 30);
            btnTabResearch.TabIndex = 298;
            btnTabResearch.Text = "Research";
            btnTabResearch.Click += dropDownButton1_Click;
            // 
            // btnTabPrompt
            // 
            btnTabPrompt.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            btnTabPrompt.Appearance.Options.UseFont = true;
            btnTabPrompt.Appearance.Options.UseTextOptions = true;
            btnTabPrompt.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            btnTabPrompt.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnTabPrompt.ImageOptions.ImageIndex = 7;
            btnTabPrompt.Location = new System.Drawing.Point(18, 202);
            btnTabPrompt.LookAndFeel.UseDefaultLookAndFeel = false;
            btnTabPrompt.LookAndFeel.UseWindowsXPTheme = true;
            btnTabPrompt.Name = "btnTabPrompt";
            btnTabPrompt.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnTabPrompt.Size = new System.Drawing.Size(109, 30);
            btnTabPrompt.TabIndex = 299;
            btnTabPrompt.Text = "Prompts";
            btnTabPrompt.Click += btnTabPrompt_Click;
            // 
            // btnTabSupport
            // 
            btnTabSupport.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F);
            btnTabSupport.Appearance.Options.UseFont = true;
            btnTabSupport.Appearance.Options.UseTextOptions = true;
            btnTabSupport.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            btnTabSupport.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnTabSupport.ImageOptions.ImageIndex = 7;
            btnTabSupport.Location = new System.Drawing.Point(17, 396);
            btnTabSupport.LookAndFeel.UseDefaultLookAndFeel = false;
            btnTabSupport.LookAndFeel.UseWindowsXPTheme = true;
            btnTabSupport.Name = "btnTabSupport";
            btnTabSupport.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnTabSupport.Size = new System.Drawing.Size(109, 30);
            btnTabSupport.TabIndex = 300;
            btnTabSupport.Text = "Dictation";
            btnTabSupport.Click += btnTabSupport_Click;
            // 
            // btnTabReports
            // 
            btnTabReports.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            btnTabReports.Appearance.Options.UseFont = true;
            btnTabReports.Appearance.Options.UseTextOptions = true;
            btnTabReports.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            btnTabReports.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide;
            btnTabReports.ImageOptions.ImageIndex = 7;
            btnTabReports.Location = new System.Drawing.Point(18, 147);
            btnTabReports.LookAndFeel.UseDefaultLookAndFeel = false;
            btnTabReports.LookAndFeel.UseWindowsXPTheme = true;
            btnTabReports.Name = "btnTabReports";
            btnTabReports.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            btnTabReports.Size = new System.Drawing.Size(109, 30);
            btnTabReports.TabIndex = 301;
            btnTabReports.Text = "Reports";
            btnTabReports.Click += btnTabReports_Click;
            // 
            // frmAbout
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            BackColor = System.Drawing.Color.White;
            CancelButton = btnCancel;
            ClientSize = new System.Drawing.Size(762, 503);
            Controls.Add(btnTabReports);
            Controls.Add(btnTabSupport);
            Controls.Add(btnTabPrompt);
            Controls.Add(btnTabResearch);
            Controls.Add(btnTabDesign);
            Controls.Add(btnTabAbout);
            Controls.Add(XtraTabControl1);
            Controls.Add(pnlTop);
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "frmAbout";
            StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            Text = "Settings";
            Load += frmAbout_Load;
            pnlTop.ResumeLayout(false);
            pnlResearch.ResumeLayout(false);
            pnlResearch.PerformLayout();
            panel19.ResumeLayout(false);
            panel19.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)txtRole.Properties).EndInit();
            panel7.ResumeLayout(false);
            panel7.PerformLayout();
            panel5.ResumeLayout(false);
            panel5.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)chkSendContact.Properties).EndInit();
            pnlContactOptions.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)cboDaysOpportunities.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)cboDaysActivities.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)cboDaysHistories.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)cboDaysNotes.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)chkshareAttachedCompany.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)chkShareContactOpportunities.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)chkShareContactNotes.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)chkShareContactActivities.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)chkShareContactHistories.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtDefaultPrompt.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)gridPrompts).EndInit();
            ((System.ComponentModel.ISupportInitialize)gridView1).EndInit();
            ((System.ComponentModel.ISupportInitialize)XtraTabControl1).EndInit();
            XtraTabControl1.ResumeLayout(false);
            TabReports.ResumeLayout(false);
            pnlReport.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)grdReports).EndInit();
            ((System.ComponentModel.ISupportInitialize)gridView3).EndInit();
            panel22.ResumeLayout(false);
            panel22.PerformLayout();
            TabAbout.ResumeLayout(false);
            pnlAbout.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)chkIsVisibleContactList.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)chkIsVisibleStudio.Properties).EndInit();
            panel17.ResumeLayout(false);
            panel17.PerformLayout();
            Panel4.ResumeLayout(false);
            Panel4.PerformLayout();
            Panel10.ResumeLayout(false);
            Panel10.PerformLayout();
            pnlHeader.ResumeLayout(false);
            TabResearch.ResumeLayout(false);
            pnlTables.ResumeLayout(false);
            TabDesign.ResumeLayout(false);
            pnlDesign.ResumeLayout(false);
            panel15.ResumeLayout(false);
            panel15.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)gridEvents).EndInit();
            ((System.ComponentModel.ISupportInitialize)gridView2).EndInit();
            TabPrompt.ResumeLayout(false);
            pnlPrompt.ResumeLayout(false);
            panel13.ResumeLayout(false);
            panel13.PerformLayout();
            panel11.ResumeLayout(false);
            panel11.PerformLayout();
            TabDictation.ResumeLayout(false);
            TabDictation.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)checkEdit1.Properties).EndInit();
            panel1.ResumeLayout(false);
            panel1.PerformLayout();
            ResumeLayout(false);
        }
    }

}
