using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using System.Net;
using System.Net.Mail;
using System.Net.NetworkInformation;
using Act.UI;
using Gallanex.UI.Common;

namespace Gallanex.AI.registration
{
    public class frmNagRegistrationAI : Form
    {
        internal ActApplication HostApplication;

        #region Declarations...
        public static GallanexEnumorators.ProductMode ProductMode = GallanexEnumorators.ProductMode.Expired;
        
        #endregion

        #region private variables and declarations
        private RegistrationAI _registration;
        private System.Windows.Forms.Label lblProductName;
        private System.Windows.Forms.Label lbl30day;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Label lblHeader;
        private Button UiBtnOK;
        private System.Windows.Forms.Button uibtnExtendTrial;
        private System.Windows.Forms.Panel pnlProgressBar;
        private System.Windows.Forms.Panel pnlProgressBarAmount;
        private System.Windows.Forms.ProgressBar prgConnecting;
        private Label lblConnecting;
        private Label lblRemaining;
        private LinkLabel LnkBuySubscription;
        private Impact.UI.Controls.TextBoxAI txtContact;
        private Impact.UI.Controls.TextBoxAI txtemail;
        private Button uibtnRegister;
        private Impact.UI.Controls.TextBoxAI txtSerialNumber;
        private bool _isClosing = false;
        private string _tempSerialNumber = string.Empty;
        private Label lblBuild;
        private System.ComponentModel.IContainer components = null;
        #endregion

        #region constructor/destructor
        public frmNagRegistrationAI()
        {
            InitializeComponent();
        }

        public frmNagRegistrationAI(ActApplication actApp
            , bool showDailyLimitExceed
            , RegistrationAI registration
            ,GallanexEnumorators.PluginMode pluginMode)
        {
            InitializeComponent();

            System.Net.ServicePointManager.Expect100Continue = true;
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

            lblProductName.Text = "Impact AI Studio";

            HostApplication = actApp;
            _registration = registration;

            if (showDailyLimitExceed)
            {
                SetDemoLimit();
            }

            try
            {
                try
                {
                    string text = Clipboard.GetText(TextDataFormat.Text);

                    if (text.Length == 8)
                    {
                        txtSerialNumber.Text = text;
                    }
                }
                catch
                {
                    //'this method will only read plain text copied to the clipboard 
                }

                if (!string.IsNullOrEmpty(_tempSerialNumber))
                {
                    txtSerialNumber.Text = _tempSerialNumber;
                }
            }
            catch (Exception ex)
            {
                throw new Exception("frmNagRegistrationAI:new", ex);
            }

            RefreshGUI();
        }

        public void SetDemoLimit()
        {
            lblHeader.Text = "Daily Demo Limit Exceeded";
            lblRemaining.Visible = false;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion

        #region private methods
        private void uibtnRegister_Click(object sender, EventArgs e)
        {
            try
            {

                if (!string.IsNullOrWhiteSpace(txtSerialNumber.Text))
                {
                    if (string.IsNullOrWhiteSpace(txtContact.Text))
                    {
                        MessageBox.Show("Please enter your 'Contact' name before activating."
                            , _registration.ProductNameAddon
                        , MessageBoxButtons.OK
                        , MessageBoxIcon.Asterisk);

                        txtContact.Focus();

                        return;
                    }

                    if (string.IsNullOrWhiteSpace(txtemail.Text))
                    {
                        MessageBox.Show("Please enter your 'email' address before activating."
                            , _registration.ProductNameAddon
                        , MessageBoxButtons.OK
                        , MessageBoxIcon.Asterisk);

                        txtemail.Focus();

                        return;
                    }

                    Cursor.Current = Cursors.WaitCursor;

                    LnkBuySubscription.Visible = false;
                    lblConnecting.Visible = true;
                    prgConnecting.Visible = true;

                    if (
                        _registration.RegisterSerialNumber(
                            txtContact.Text.Trim()
                            , txtemail.Text.Trim()
                            , txtSerialNumber.Text.Trim()))
                    {
                        ProductMode = GallanexEnumorators.ProductMode.Registered;
                        DialogResult = DialogResult.OK;
                        Close();
                    }

                    LnkBuySubscription.Visible = true;
                    lblConnecting.Visible = false;
                    prgConnecting.Visible = false;
                }

            }
            catch (Exception)
            {

                MessageBox.Show(_registration.ProductNameAddon
                                + " error: Drive or directory access denied." + Environment.NewLine
                                + "Could not create the files to complete the installation. To resolve:"
                                + Environment.NewLine + Environment.NewLine
                                +
                                "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'"
                                + Environment.NewLine + Environment.NewLine + "Roaming Profile path= " +
                                _registration.RegTableNameAndPath
                    , _registration.ProductNameAddon
                    , MessageBoxButtons.OK
                    , MessageBoxIcon.Asterisk);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
                LnkBuySubscription.Visible = true;
                lblConnecting.Visible = false;
                prgConnecting.Visible = false;
            }


        }

        private void UiBtnOK_Click(object sender, EventArgs e)
        {
            try
            {
                if (ProductMode == GallanexEnumorators.ProductMode.Registered)
                {
                    //Do Nothing Registration fully happened only saved here
                    return;
                }

                if (_registration.GraceDaysRemainingAddon < 1)
                {
                    MessageBox.Show("The trial period has expired." + Environment.NewLine + Environment.NewLine +
                                    "Please contact Gallanex Computing to purchase your software:" + Environment.NewLine +
                                    "phone: +1 555 010 0199 or http: www.vendor.example."
                        , _registration.ProductNameAddon
                        , MessageBoxButtons.OK
                    , MessageBoxIcon.Exclamation);

                    ProductMode = GallanexEnumorators.ProductMode.Expired;
                    Close();
                }
                else if (_registration.isTrialRegistered())
                {
                    ProductMode = GallanexEnumorators.ProductMode.DemoMode;
                    _registration.UpdateTrialRecord(txtContact.Text, txtemail.Text);
                    Close();
                }
                else
                {

                    if (txtContact.Text.Trim() == string.Empty || txtemail.Text.Trim() == string.Empty)
                    {
                        if (_registration._cContact != null)
                        {
                            if (MessageBox.Show(
                                    "Contact and email is empty." + Environment.NewLine + Environment.NewLine +
                                    "Use information from My Record?"
                                , _registration.ProductNameAddon
                                        , MessageBoxButtons.YesNo
                                        , MessageBoxIcon.Question) == DialogResult.Yes)
                            {

                                txtContact.Text = _registration._cContact.FullName;
                                txtemail.Text = _registration._cContact.ValidEmailAddress;
                            }
                        }
                        else
                        {
                            MessageBox.Show("Please enter contact and email to register the trial."
                            , _registration.ProductNameAddon
                                    , MessageBoxButtons.OK
                                    , MessageBoxIcon.Exclamation);
                        }

                        return;
                    }

                    if (txtemail.Text.Trim().ToUpper() == "owner@giftshop.example".ToUpper())
                    {
                        MessageBox.Show("That name and email is already registered." + Environment.NewLine +
                                        Environment.NewLine +
                                        "Please enter a different name and email. :)"
                            , _registration.ProductNameAddon
                                , MessageBoxButtons.OK
                        , MessageBoxIcon.Hand);

                        txtemail.Focus();
                        return;
                    }
                    if (txtemail.Text.Trim().ToUpper() == "owner@vendorone.example".ToUpper())
                    {
                        MessageBox.Show("That name and email is already registered." + Environment.NewLine +
                                        Environment.NewLine +
                                        "Please enter a different name and email. :)"
                            , _registration.ProductNameAddon
                                , MessageBoxButtons.OK
                        , MessageBoxIcon.Hand);

                        txtemail.Focus();
                        return;
                    }

                    if (txtemail.Text.Trim().ToUpper() == "owner@vendorone-mail.example".ToUpper())
                    {
                        MessageBox.Show("That name and email is already registered." + Environment.NewLine +
                                        Environment.NewLine +
                                        "Please enter a different name and email. :)"
                            , _registration.ProductNameAddon
                            , MessageBoxButtons.OK
                            , MessageBoxIcon.Hand);

                        txtemail.Focus();
                        return;
                    }

                    if (!ChkValidEmail(txtemail.Text.Trim()))
                    {
                        MessageBox.Show("Please enter a valid email address."
                            , _registration.ProductNameAddon
                                , MessageBoxButtons.OK
                                , MessageBoxIcon.Exclamation);

                        txtemail.BackColor = System.Drawing.Color.LightYellow;
                        txtemail.Focus();

                        return;
                    }

                    var cProductUserCount = string.Empty;
                    var cProvisionedUserLimit = string.Empty;

                    try
                    {
                        if (HostApplication != null)
                        {
                            cProductUserCount = HostApplication.ActFramework.Users.ActiveUserCount.ToString();
                            cProvisionedUserLimit = HostApplication.ActFramework.GetAllowedUserCount(true).ToString();
                        }
                    }
                    catch (Exception)
                    {
                    }

                    var cIDList = string.Empty;

                    try
                    {

                        var plugInFile = Application.StartupPath + @"\Plugins\";
                        var plugInFiles = Directory.GetFiles(plugInFile);
                        
                        var cPluginFileName = string.Empty;
                        var cIgnoreListForWriteQueueSendEmails = string.Empty;

                        foreach (var file in plugInFiles)
                        {
                            cPluginFileName = Convert.ToString(file);
                            cPluginFileName = cPluginFileName.Substring(cPluginFileName.LastIndexOf(@"\", StringComparison.Ordinal) + 1);

                            if (!cPluginFileName.StartsWith("ACT.", StringComparison.OrdinalIgnoreCase) &&
                                !cPluginFileName.StartsWith("JANUS.", StringComparison.OrdinalIgnoreCase) &&
                                !cPluginFileName.StartsWith("ActiveDatabaseSoftware.", StringComparison.OrdinalIgnoreCase) &&
                                !cPluginFileName.StartsWith("ObroVik.", StringComparison.OrdinalIgnoreCase) &&
                                !cPluginFileName.StartsWith("CrystalDecisions.", StringComparison.OrdinalIgnoreCase) &&
                                !cPluginFileName.StartsWith("DevComponents.", StringComparison.OrdinalIgnoreCase) &&
                                !cPluginFileName.StartsWith("DevExpress.", StringComparison.OrdinalIgnoreCase) &&
                                !cPluginFileName.StartsWith("Gallanex.", StringComparison.OrdinalIgnoreCase) &&
                                !cPluginFileName.StartsWith("Interop.", StringComparison.OrdinalIgnoreCase) && 
                                !cPluginFileName.StartsWith("Microsoft.", StringComparison.OrdinalIgnoreCase) && 
                                !cPluginFileName.StartsWith("Keyoti.", StringComparison.OrdinalIgnoreCase) && 
                                cPluginFileName.EndsWith(".DLL", StringComparison.OrdinalIgnoreCase))
                            {
                                if (cIgnoreListForWriteQueueSendEmails.IndexOf(cPluginFileName, StringComparison.Ordinal) == -1)
                                {
                                    cIDList = cIDList + cPluginFileName + "; ";
                                }
                            }
                        }
                            
                    }
                    catch (Exception)
                    {
                    }

                    try
                    {
                        var cProductVersion = string.Empty;
                        var cProductName = string.Empty;
                        var cProductAppTitle = string.Empty;
                        var cProductFilePath = string.Empty;

                        if (HostApplication != null)
                        {
                            cProductVersion = HostApplication.ProductVersion;
                            cProductName = HostApplication.ProductName;
                            cProductAppTitle = HostApplication.Text;
                            cProductFilePath = HostApplication.PADFileToOpen;
                        }

                        var cProductSerialNumber = "";

                        if (_registration.RegisterTrial(_registration.ProductSKUAddon
                            , _registration.ProductVersionAddon
                            , txtContact.Text.Trim()
                            , txtemail.Text.Trim()
                            ,cProductVersion
                            , cProductName
                            , cProductAppTitle
                            , cProductFilePath
                            , cProductUserCount
                            , cProvisionedUserLimit
                            , cIDList
                            , cProductSerialNumber))
                        {
                            _registration.UpdateTrialRecord(txtContact.Text, txtemail.Text);

                            MessageBox.Show("Congratulations. Your trial has been registered." + Environment.NewLine + Environment.NewLine + "Click OK to continue"
                                , _registration.ProductNameAddon
                                    , MessageBoxButtons.OK
                                    , MessageBoxIcon.Asterisk);

                            ProductMode = GallanexEnumorators.ProductMode.DemoMode;
                            Close();
                        }
                        else
                        {
                            ProductMode = GallanexEnumorators.ProductMode.Unregistered;
                            Close();
                        }
                    }
                    catch (Exception)
                    {
                        ProductMode = GallanexEnumorators.ProductMode.Unregistered;
                        Close();
                    }
                }
            }
            catch
            {
                throw;
            }

            ProductMode = GallanexEnumorators.ProductMode.DemoMode;
            Close();
        }

        private bool ChkValidEmail(string email)
        {
            if (string.IsNullOrWhiteSpace(email))
            {
                return false;
            }
            try
            {
                // Normalize and validate
                var addr = new MailAddress(email.Trim());
                return string.Equals(addr.Address, email.Trim(), StringComparison.OrdinalIgnoreCase);
            }
            catch
            {
                return false;
            }
        }

        private void UiBtnActivate_Click(object sender, EventArgs e)
        {
            return;
        }

        private void frmNagRegistrationAI_Load(object sender, EventArgs e)
        {
            Application.DoEvents();
            RefreshGUI();
        }


        public void RefreshGUI()
        {
            try
            {
                lblProductName.Text = _registration.ProductNameAddon;

                lblBuild.Text = _registration._ProductVersionAddon;

                var graceDaysRemaining = _registration.GraceDaysRemainingAddon;

                pnlProgressBarAmount.Width = (pnlProgressBar.Width/30)*graceDaysRemaining;

                Text = _registration.ProductNameAddon + " " + graceDaysRemaining + " days remain in the trial.";

                lblRemaining.Text = graceDaysRemaining + " days remain in the trial.";

                if (graceDaysRemaining == 0)
                {
                    lblRemaining.Text = "  trial expired";
                    pnlProgressBar.BackColor = System.Drawing.Color.FromArgb(255, 128, 128);
                    uibtnExtendTrial.Visible = true;
                    uibtnExtendTrial.Enabled = true;
                }
                else
                {
                    lblRemaining.Text = "  " + graceDaysRemaining + " days remain in the trial.";

                    if (graceDaysRemaining < 5)
                    {
                        uibtnExtendTrial.Visible = true;
                        uibtnExtendTrial.Enabled = true;
                    }
                    else
                    {
                        uibtnExtendTrial.Visible = false;
                    }
                }

                if (_registration.isTrialRegistered() == false)
                {

                    if (_registration._cContact != null)
                    {
                        txtContact.Text = _registration.RegTable.Rows[0]["Contact"].ToString();
                        txtemail.Text = _registration.RegTable.Rows[0]["Email"].ToString();
                    }
                }
                else
                {
                                    
                    if (_registration._cContact != null)
                    {
                        txtContact.Text = _registration.RegTable.Rows[0]["Contact"].ToString();
                        txtemail.Text = _registration.RegTable.Rows[0]["Email"].ToString();
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impact Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void txtSerialNumber_TextChanged(object sender, EventArgs e)
        {
            if (txtSerialNumber.Text.Length == 8 && txtContact.Text.Length !=0 && txtemail.Text.Length !=0)
            {
                AcceptButton = uibtnRegister;
                uibtnRegister.Enabled = true;
            }
            else
            {
                AcceptButton = null;
                uibtnRegister.Enabled = false;
            }
        }

        private void LnkBuySubscription_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            ProcessStartInfo sInfo = new ProcessStartInfo("https://www.vendor.example/item.aspx?sku=DCIMP8AI&Action=Add") { UseShellExecute = true };
            System.Diagnostics.Process.Start(sInfo);
        }

        #endregion

        #region Windows Form Designer generated code
        private void InitializeComponent()
        {
            this.lblProductName = new System.Windows.Forms.Label();
            this.lbl30day = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.panel1 = new System.Windows.Forms.Panel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.panel4 = new System.Windows.Forms.Panel();
            this.lblRemaining = new System.Windows.Forms.Label();
            this.lblHeader = new System.Windows.Forms.Label();
            this.UiBtnOK = new System.Windows.Forms.Button();
            this.uibtnExtendTrial = new System.Windows.Forms.Button();
            this.lblConnecting = new System.Windows.Forms.Label();
            this.prgConnecting = new System.Windows.Forms.ProgressBar();
            this.pnlProgressBar = new System.Windows.Forms.Panel();
            this.pnlProgressBarAmount = new System.Windows.Forms.Panel();
            this.LnkBuySubscription = new System.Windows.Forms.LinkLabel();
            this.uibtnRegister = new System.Windows.Forms.Button();
            this.lblBuild = new System.Windows.Forms.Label();
            this.txtSerialNumber = new Impact.UI.Controls.TextBoxAI();
            this.txtemail = new Impact.UI.Controls.TextBoxAI();
            this.txtContact = new Impact.UI.Controls.TextBoxAI();
            this.panel4.SuspendLayout();
            this.pnlProgressBar.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblProductName
            // 
            this.lblProductName.AutoSize = true;
            this.lblProductName.Font = new System.Drawing.Font("Verdana", 24F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblProductName.Location = new System.Drawing.Point(16, 9);
            this.lblProductName.Name = "lblProductName";
            this.lblProductName.Size = new System.Drawing.Size(199, 38);
            this.lblProductName.TabIndex = 0;
            this.lblProductName.Text = "PluginMode";
            // 
            // lbl30day
            // 
            this.lbl30day.AutoSize = true;
            this.lbl30day.Font = new System.Drawing.Font("Verdana", 18F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lbl30day.Location = new System.Drawing.Point(16, 56);
            this.lbl30day.Name = "lbl30day";
            this.lbl30day.Size = new System.Drawing.Size(218, 29);
            this.lbl30day.TabIndex = 1;
            this.lbl30day.Text = "30-Day Free Trial";
            // 
            // label3
            // 
            this.label3.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.label3.Location = new System.Drawing.Point(16, 115);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(359, 43);
            this.label3.TabIndex = 2;
            this.label3.Text = "The free trial gives you access to Impact AI Studio features, but usage is limited during the trial period.";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.label4.Location = new System.Drawing.Point(16, 177);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(42, 16);
            this.label4.TabIndex = 3;
            this.label4.Text = "name";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.label5.Location = new System.Drawing.Point(16, 213);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(40, 16);
            this.label5.TabIndex = 4;
            this.label5.Text = "email";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.label6.Location = new System.Drawing.Point(16, 300);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(86, 16);
            this.label6.TabIndex = 5;
            this.label6.Text = "subscription";
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.FromArgb(255, 128, 0);
            this.panel1.Location = new System.Drawing.Point(16, 95);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(433, 1);
            this.panel1.TabIndex = 6;
            // 
            // panel3
            // 
            this.panel3.BackColor = System.Drawing.Color.FromArgb(255, 128, 0);
            this.panel3.Location = new System.Drawing.Point(16, 266);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(433, 1);
            this.panel3.TabIndex = 8;
            // 
            // panel4
            // 
            this.panel4.BackColor = System.Drawing.Color.WhiteSmoke;
            this.panel4.Controls.Add(this.lblRemaining);
            this.panel4.Controls.Add(this.lblHeader);
            this.panel4.Controls.Add(this.UiBtnOK);
            this.panel4.Controls.Add(this.uibtnExtendTrial);
            this.panel4.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel4.Location = new System.Drawing.Point(0, 394);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(386, 82);
            this.panel4.TabIndex = 9;
            // 
            // lblRemaining
            // 
            this.lblRemaining.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.lblRemaining.Location = new System.Drawing.Point(8, 7);
            this.lblRemaining.Name = "lblRemaining";
            this.lblRemaining.Size = new System.Drawing.Size(359, 18);
            this.lblRemaining.TabIndex = 10;
            this.lblRemaining.Text = "lblRemaining";
            // 
            // lblHeader
            // 
            this.lblHeader.Font = new System.Drawing.Font("Century Gothic", 12F, System.Drawing.FontStyle.Bold);
            this.lblHeader.ForeColor = System.Drawing.Color.FromArgb(237, 57, 5);
            this.lblHeader.Location = new System.Drawing.Point(105, 62);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(266, 19);
            this.lblHeader.TabIndex = 10;
            this.lblHeader.Text = "Continue Evaluating";
            this.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lblHeader.Visible = false;
            // 
            // UiBtnOK
            // 
            this.UiBtnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.UiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.UiBtnOK.Location = new System.Drawing.Point(245, 26);
            this.UiBtnOK.Name = "UiBtnOK";
            this.UiBtnOK.Size = new System.Drawing.Size(129, 36);
            this.UiBtnOK.TabIndex = 1;
            this.UiBtnOK.Text = "Continue";
            this.UiBtnOK.UseVisualStyleBackColor = true;
            this.UiBtnOK.Click += new System.EventHandler(this.UiBtnOK_Click);
            // 
            // uibtnExtendTrial
            // 
            this.uibtnExtendTrial.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.uibtnExtendTrial.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.uibtnExtendTrial.Location = new System.Drawing.Point(110, 26);
            this.uibtnExtendTrial.Name = "uibtnExtendTrial";
            this.uibtnExtendTrial.Size = new System.Drawing.Size(129, 36);
            this.uibtnExtendTrial.TabIndex = 0;
            this.uibtnExtendTrial.Text = "Extend Trial";
            this.uibtnExtendTrial.UseVisualStyleBackColor = true;
            // 
            // lblConnecting
            // 
            this.lblConnecting.AutoSize = true;
            this.lblConnecting.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.lblConnecting.Location = new System.Drawing.Point(263, 347);
            this.lblConnecting.Name = "lblConnecting";
            this.lblConnecting.Size = new System.Drawing.Size(81, 16);
            this.lblConnecting.TabIndex = 12;
            this.lblConnecting.Text = "Connecting";
            this.lblConnecting.Visible = false;
            // 
            // prgConnecting
            // 
            this.prgConnecting.ForeColor = System.Drawing.Color.FromArgb(255, 128, 0);
            this.prgConnecting.Location = new System.Drawing.Point(121, 345);
            this.prgConnecting.Name = "prgConnecting";
            this.prgConnecting.Size = new System.Drawing.Size(122, 19);
            this.prgConnecting.TabIndex = 13;
            this.prgConnecting.Visible = false;
            // 
            // pnlProgressBar
            // 
            this.pnlProgressBar.BackColor = System.Drawing.Color.White;
            this.pnlProgressBar.Controls.Add(this.pnlProgressBarAmount);
            this.pnlProgressBar.Location = new System.Drawing.Point(0, 383);
            this.pnlProgressBar.Name = "pnlProgressBar";
            this.pnlProgressBar.Size = new System.Drawing.Size(384, 12);
            this.pnlProgressBar.TabIndex = 9;
            // 
            // pnlProgressBarAmount
            // 
            this.pnlProgressBarAmount.BackColor = System.Drawing.Color.FromArgb(255, 128, 0);
            this.pnlProgressBarAmount.Location = new System.Drawing.Point(3, 2);
            this.pnlProgressBarAmount.Name = "pnlProgressBarAmount";
            this.pnlProgressBarAmount.Size = new System.Drawing.Size(55, 61);
            this.pnlProgressBarAmount.TabIndex = 10;
            // 
            // LnkBuySubscription
            // 
            this.LnkBuySubscription.AutoSize = true;
            this.LnkBuySubscription.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.LnkBuySubscription.LinkColor = System.Drawing.Color.FromArgb(255, 128, 0);
            this.LnkBuySubscription.Location = new System.Drawing.Point(121, 346);
            this.LnkBuySubscription.Name = "LnkBuySubscription";
            this.LnkBuySubscription.Size = new System.Drawing.Size(164, 16);
            this.LnkBuySubscription.TabIndex = 11;
            this.LnkBuySubscription.TabStop = true;
            this.LnkBuySubscription.Text = "Purchase a subscription";
            this.LnkBuySubscription.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.LnkBuySubscription_LinkClicked);
            // 
            // uibtnRegister
            // 
            this.uibtnRegister.Enabled = false;
            this.uibtnRegister.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.uibtnRegister.Location = new System.Drawing.Point(261, 290);
            this.uibtnRegister.Name = "uibtnRegister";
            this.uibtnRegister.Size = new System.Drawing.Size(86, 37);
            this.uibtnRegister.TabIndex = 15;
            this.uibtnRegister.Text = "Activate";
            this.uibtnRegister.UseVisualStyleBackColor = true;
            this.uibtnRegister.Click += new System.EventHandler(this.uibtnRegister_Click);
            // 
            // lblBuild
            // 
            this.lblBuild.AutoSize = true;
            this.lblBuild.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.lblBuild.Location = new System.Drawing.Point(300, 5);
            this.lblBuild.Name = "lblBuild";
            this.lblBuild.Size = new System.Drawing.Size(51, 16);
            this.lblBuild.TabIndex = 17;
            this.lblBuild.Text = "lblBuild";
            // 
            // txtSerialNumber
            // 
            this.txtSerialNumber.BackColor = System.Drawing.Color.White;
            this.txtSerialNumber.Font = new System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtSerialNumber.Lines = new string[0];
            this.txtSerialNumber.Location = new System.Drawing.Point(121, 295);
            this.txtSerialNumber.Modified = false;
            this.txtSerialNumber.Name = "txtSerialNumber";
            this.txtSerialNumber.SelectedText = "";
            this.txtSerialNumber.SelectionLength = 0;
            this.txtSerialNumber.SelectionStart = 0;
            this.txtSerialNumber.Size = new System.Drawing.Size(122, 28);
            this.txtSerialNumber.TabIndex = 16;
            this.txtSerialNumber.TextChanged += new System.EventHandler(this.txtSerialNumber_TextChanged);
            // 
            // txtemail
            // 
            this.txtemail.BackColor = System.Drawing.Color.White;
            this.txtemail.Font = new System.Drawing.Font("Tahoma", 12F);
            this.txtemail.Lines = new string[0];
            this.txtemail.Location = new System.Drawing.Point(121, 213);
            this.txtemail.Modified = false;
            this.txtemail.Name = "txtemail";
            this.txtemail.SelectedText = "";
            this.txtemail.SelectionLength = 0;
            this.txtemail.SelectionStart = 0;
            this.txtemail.Size = new System.Drawing.Size(226, 28);
            this.txtemail.TabIndex = 13;
            // 
            // txtContact
            // 
            this.txtContact.BackColor = System.Drawing.Color.White;
            this.txtContact.Font = new System.Drawing.Font("Tahoma", 12F);
            this.txtContact.Lines = new string[0];
            this.txtContact.Location = new System.Drawing.Point(121, 176);
            this.txtContact.Modified = false;
            this.txtContact.Name = "txtContact";
            this.txtContact.SelectedText = "";
            this.txtContact.SelectionLength = 0;
            this.txtContact.SelectionStart = 0;
            this.txtContact.Size = new System.Drawing.Size(226, 28);
            this.txtContact.TabIndex = 12;
            // 
            // frmNagRegistrationAI
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(386, 476);
            this.Controls.Add(this.lblBuild);
            this.Controls.Add(this.txtSerialNumber);
            this.Controls.Add(this.lblConnecting);
            this.Controls.Add(this.uibtnRegister);
            this.Controls.Add(this.txtemail);
            this.Controls.Add(this.txtContact);
            this.Controls.Add(this.LnkBuySubscription);
            this.Controls.Add(this.pnlProgressBar);
            this.Controls.Add(this.panel4);
            this.Controls.Add(this.panel3);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.label6);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.lbl30day);
            this.Controls.Add(this.lblProductName);
            this.Controls.Add(this.prgConnecting);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmNagRegistrationAI";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Registration";
            this.Load += new System.EventHandler(this.frmNagRegistrationAI_Load);
            this.panel4.ResumeLayout(false);
            this.pnlProgressBar.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion
    }
}
