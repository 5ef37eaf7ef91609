/*
 * Shows a subscription status dialog filled from one DataRow. The constructor first builds the
 * controls, then copies the row's code, subscription kind, message, reason, serial number and
 * expiry date into labels. The subscription value decides whether the upgrade link and the expiry
 * date are visible. The link labels open store pages in the default browser through the shell, and
 * the Close and hidden Extend buttons carry Cancel and OK dialog results.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Data;
using System.Windows.Forms;

namespace Gallanex.AI
{
    public class frmSubscriptionMessage : Form
    {
        // Fields:
        private readonly DataRow _dataRow;
        internal Panel Panel1;
        internal Button btnCancel;
        internal Button btnOK;
        internal Label lblcode;
        internal Label lblsubscription;
        internal Label lblmessage;
        internal Label lblexpiresdate;
        internal Label Label2;
        internal Label Label3;
        internal Label lblreason;
        internal PictureBox PictureBox1;
        internal LinkLabel llRenewSubscriptions;
        internal LinkLabel LinkLabel1;

        internal Panel Panel2;
        internal Label Label4;
        internal Label lblSerialNumber;

        internal LinkLabel llPurchaseUpgrade;

        internal Panel Panel3;

        private IContainer components = null;

        // Constructors:
        public frmSubscriptionMessage(DataRow dataRow)
        {
            // Must run before the row is read, because the labels filled below are only created
            // here.
            InitializeComponent();
            _dataRow = dataRow ?? throw new ArgumentNullException(nameof(dataRow));

            try
            {
                lblcode.Text = Convert.ToString(_dataRow["code"]);

                // Convert.ToInt32 throws on DBNull or non-numeric text; that, like a missing
                // column, ends in the catch below.
                int sub = Convert.ToInt32(_dataRow["subscription"]);
                switch (sub)
                {
                    // Values 0 and 1 show the expiry date and hide the upgrade link; 2 and 3 do
                    // the reverse.
                    case 0:
                        lblsubscription.Text = "Monthly";
                        llPurchaseUpgrade.Visible = false;
                        lblexpiresdate.Visible=true;
                        break;
                    case 1:
                        lblsubscription.Text = "Yearly";
                        llPurchaseUpgrade.Visible = false;
                        lblexpiresdate.Visible = true;
                        break;
                    case 2:
                    case 3:
                        lblsubscription.Text = "None";
                        llPurchaseUpgrade.Visible = true;
                        lblexpiresdate.Visible = false;
                        break;
                    // Any other value leaves both controls visible, as the designer set them.
                    default:
                        lblsubscription.Text = "unknown";
                        break;
                }

                lblmessage.Text = Convert.ToString(_dataRow["message"]);
                lblreason.Text = Convert.ToString(_dataRow["reason"]);

                lblSerialNumber.Text = Convert.ToString(_dataRow["serialnumber"]);

                // Convert.ToDateTime throws on DBNull, so a null expiry date becomes empty text
                // instead.
                if (!DBNull.Value.Equals(_dataRow["expiresdate"]))
                {
                    lblexpiresdate.Text = Convert.ToDateTime(_dataRow["expiresdate"]).ToShortDateString();
                }
                else
                 lblexpiresdate.Text = string.Empty;
            }
            catch (Exception ex)
            {
                // Any failure is rethrown with the form name as message and the original as inner
                // exception.
                throw new Exception("frmSubscriptionMessage", ex);
            }
        }

        private void frmSubscriptionMessage_Load(object sender, EventArgs e)
        {
        }

        private void llRenewSubscriptions_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            OpenUrl("https://www.store.example/item.aspx?sku=DCIMP80Y&Action=Add");
        }

        private void LinkLabel1_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            OpenUrl("https://www.store.example/ProfileLogon.aspx?action=Clear");
        }

        private void llPurchaseUpgrade_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            OpenUrl("https://www.store.example/item.aspx?sku=DCIMP80UPG&Action=Add");
        }
        private static void OpenUrl(string url)
        {
            // UseShellExecute lets the shell open the address in the default browser; without it,
            // starting a URL as a program fails.
            Process.Start(new ProcessStartInfo { FileName = url, UseShellExecute = true });
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The bottom-docked Panel1 holds both buttons, and SuspendLayout/ResumeLayout defer layout
        /// until every control is configured.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(frmSubscriptionMessage));
            this.Panel1 = new Panel();
            this.btnCancel = new Button();
            this.btnOK = new Button();
            this.lblcode = new Label();
            this.lblsubscription = new Label();
            this.lblmessage = new Label();
            this.lblexpiresdate = new Label();
            this.Label2 = new Label();
            this.Label3 = new Label();
            this.lblreason = new Label();
            this.PictureBox1 = new PictureBox();
            this.llRenewSubscriptions = new LinkLabel();
            this.LinkLabel1 = new LinkLabel();
            this.Panel2 = new Panel();
            this.Label4 = new Label();
            this.lblSerialNumber = new Label();
            this.llPurchaseUpgrade = new LinkLabel();
            this.Panel3 = new Panel();
            this.Panel1.SuspendLayout();
            ((ISupportInitialize)this.PictureBox1).BeginInit();
            this.Panel2.SuspendLayout();
            this.Panel3.SuspendLayout();
            this.SuspendLayout();
            // 
            // Panel1
            // 
            this.Panel1.BackColor = Color.WhiteSmoke;
            this.Panel1.Controls.Add(this.btnCancel);
            this.Panel1.Controls.Add(this.btnOK);
            this.Panel1.Controls.Add(this.lblcode);
            this.Panel1.Dock = DockStyle.Bottom;
            this.Panel1.Location = new Point(0, 354);
            this.Panel1.Name = "Panel1";
            this.Panel1.Size = new Size(614, 65);
            this.Panel1.TabIndex = 9;
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnCancel.BackColor = Color.FromArgb(230, 230, 230);
            this.btnCancel.DialogResult = DialogResult.Cancel;
            this.btnCancel.FlatAppearance.BorderColor = Color.FromArgb(255, 192, 128);
            this.btnCancel.FlatAppearance.MouseDownBackColor = Color.FromArgb(255, 128, 0);
            this.btnCancel.FlatAppearance.MouseOverBackColor = Color.FromArgb(255, 192, 128);
            this.btnCancel.FlatStyle = FlatStyle.System;
            this.btnCancel.Location = new Point(478, 17);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new Size(115, 36);
            this.btnCancel.TabIndex = 1;
            this.btnCancel.Text = "&Close";
            this.btnCancel.UseVisualStyleBackColor = false;
            // 
            // btnOK
            // 
            this.btnOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnOK.BackColor = Color.FromArgb(230, 230, 230);
            this.btnOK.DialogResult = DialogResult.OK;
            this.btnOK.FlatAppearance.BorderColor = Color.FromArgb(255, 192, 128);
            this.btnOK.FlatAppearance.MouseDownBackColor = Color.FromArgb(255, 128, 0);
            this.btnOK.FlatAppearance.MouseOverBackColor = Color.FromArgb(255, 192, 128);
            this.btnOK.FlatStyle = FlatStyle.System;
            this.btnOK.Location = new Point(339, 17);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new Size(115, 36);
            this.btnOK.TabIndex = 3;
            this.btnOK.Text = "&Extend";
            this.btnOK.UseVisualStyleBackColor = false;
            this.btnOK.Visible = false;
            // 
            // lblcode
            // 
            this.lblcode.Font = new Font("Verdana", 9.75F, FontStyle.Regular, GraphicsUnit.Point, 0);
            this.lblcode.Location = new Point(12, 35);
            this.lblcode.Name = "lblcode";
            this.lblcode.Size = new Size(68, 18);
            this.lblcode.TabIndex = 11;
            this.lblcode.Text = "lblcode";
            // 
            // lblsubscription
            // 
            this.lblsubscription.Font = new Font("Verdana", 9.75F);
            this.lblsubscription.Location = new Point(173, 52);
            this.lblsubscription.Name = "lblsubscription";
            this.lblsubscription.Size = new Size(166, 18);
            this.lblsubscription.TabIndex = 12;
            this.lblsubscription.Text = "lblsubscription";
            // 
            // lblmessage
            // 
            this.lblmessage.Font = new Font("Verdana", 11.25F);
            this.lblmessage.Location = new Point(5, 46);
            this.lblmessage.Name = "lblmessage";
            this.lblmessage.Size = new Size(443, 54);
            this.lblmessage.TabIndex = 13;
            this.lblmessage.Text = "lblmessage";
            // 
            // lblexpiresdate
            // 
            this.lblexpiresdate.Font = new Font("Verdana", 9.75F);
            this.lblexpiresdate.Location = new Point(173, 32);
            this.lblexpiresdate.Name = "lblexpiresdate";
            this.lblexpiresdate.Size = new Size(166, 18);
            this.lblexpiresdate.TabIndex = 14;
            this.lblexpiresdate.Text = "lblexpiresdate";
            // 
            // Label2
            // 
            this.Label2.Font = new Font("Verdana", 9.75F);
            this.Label2.Location = new Point(12, 32);
            this.Label2.Name = "Label2";
            this.Label2.Size = new Size(155, 18);
            this.Label2.TabIndex = 15;
            this.Label2.Text = "Subscription Expires:";
            // 
            // Label3
            // 
            this.Label3.Font = new Font("Verdana", 9.75F);
            this.Label3.Location = new Point(12, 52);
            this.Label3.Name = "Label3";
            this.Label3.Size = new Size(155, 18);
            this.Label3.TabIndex = 16;
            this.Label3.Text = "Type of subscription:";
            // 
            // lblreason
            // 
            this.lblreason.Font = new Font("Verdana", 9.75F, FontStyle.Bold);
            this.lblreason.Location = new Point(6, 9);
            this.lblreason.Name = "lblreason";
            this.lblreason.Size = new Size(443, 38);
            this.lblreason.TabIndex = 17;
            this.lblreason.Text = "lblreason";
            // 
            // PictureBox1
            // 
            this.PictureBox1.Location = new Point(20, 13);
            this.PictureBox1.Name = "PictureBox1";
            this.PictureBox1.Size = new Size(53, 51);
            this.PictureBox1.TabIndex = 20;
            this.PictureBox1.TabStop = false;
            // 
            // llRenewSubscriptions
            // 
            this.llRenewSubscriptions.AutoSize = true;
            this.llRenewSubscriptions.Font = new Font("Verdana", 12F);
            this.llRenewSubscriptions.Location = new Point(117, 278);
            this.llRenewSubscriptions.Name = "llRenewSubscriptions";
            this.llRenewSubscriptions.Size = new Size(311, 18);
            this.llRenewSubscriptions.TabIndex = 22;
            this.llRenewSubscriptions.TabStop = true;
            this.llRenewSubscriptions.Text = "Click here to purchase a subscription";
            this.llRenewSubscriptions.LinkClicked += new LinkLabelLinkClickedEventHandler(this.llRenewSubscriptions_LinkClicked);
            // 
            // LinkLabel1
            // 
            this.LinkLabel1.AutoSize = true;
            this.LinkLabel1.Font = new Font("Verdana", 12F);
            this.LinkLabel1.Location = new Point(117, 320);
            this.LinkLabel1.Name = "LinkLabel1";
            this.LinkLabel1.Size = new Size(290, 18);
            this.LinkLabel1.TabIndex = 23;
            this.LinkLabel1.TabStop = true;
            this.LinkLabel1.Text = "Click here to log into your account";
            this.LinkLabel1.LinkClicked += new LinkLabelLinkClickedEventHandler(this.LinkLabel1_LinkClicked);
            // 
            // Panel2
            // 
            this.Panel2.BackColor = Color.WhiteSmoke;
            this.Panel2.Controls.Add(this.Label4);
            this.Panel2.Controls.Add(this.lblSerialNumber);
            this.Panel2.Controls.Add(this.Label2);
            this.Panel2.Controls.Add(this.Label3);
            this.Panel2.Controls.Add(this.lblexpiresdate);
            this.Panel2.Controls.Add(this.lblsubscription);
            this.Panel2.Location = new Point(120, 10);
            this.Panel2.Name = "Panel2";
            this.Panel2.Size = new Size(459, 77);
            this.Panel2.TabIndex = 12;
            // 
            // Label4
            // 
            this.Label4.Font = new Font("Verdana", 9.75F);
            this.Label4.Location = new Point(12, 12);
            this.Label4.Name = "Label4";
            this.Label4.Size = new Size(155, 18);
            this.Label4.TabIndex = 18;
            this.Label4.Text = "Serial Number:";
            // 
            // lblSerialNumber
            // 
            this.lblSerialNumber.Font = new Font("Consolas", 14.25F);
            this.lblSerialNumber.Location = new Point(173, 7);
            this.lblSerialNumber.Name = "lblSerialNumber";
            this.lblSerialNumber.Size = new Size(166, 20);
            this.lblSerialNumber.TabIndex = 17;
            this.lblSerialNumber.Text = "lblSerialNumber";
            // 
            // llPurchaseUpgrade
            // 
            this.llPurchaseUpgrade.AutoSize = true;
            this.llPurchaseUpgrade.Font = new Font("Verdana", 12F);
            this.llPurchaseUpgrade.Location = new Point(119, 237);
            this.llPurchaseUpgrade.Name = "llPurchaseUpgrade";
            this.llPurchaseUpgrade.Size = new Size(288, 18);
            this.llPurchaseUpgrade.TabIndex = 24;
            this.llPurchaseUpgrade.TabStop = true;
            this.llPurchaseUpgrade.Text = "Click here to purchase an upgrade";
            this.llPurchaseUpgrade.LinkClicked += new LinkLabelLinkClickedEventHandler(this.llPurchaseUpgrade_LinkClicked);
            // 
            // Panel3
            // 
            this.Panel3.BackColor = SystemColors.Info;
            this.Panel3.Controls.Add(this.lblreason);
            this.Panel3.Controls.Add(this.lblmessage);
            this.Panel3.Location = new Point(120, 103);
            this.Panel3.Name = "Panel3";
            this.Panel3.Size = new Size(459, 113);
            this.Panel3.TabIndex = 19;
            // 
            // frmSubscriptionMessage
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = Color.White;
            this.ClientSize = new Size(614, 419);
            this.Controls.Add(this.Panel3);
            this.Controls.Add(this.llPurchaseUpgrade);
            this.Controls.Add(this.Panel2);
            this.Controls.Add(this.LinkLabel1);
            this.Controls.Add(this.llRenewSubscriptions);
            this.Controls.Add(this.PictureBox1);
            this.Controls.Add(this.Panel1);
            this.Icon = (Icon)resources.GetObject("$this.Icon");
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmSubscriptionMessage";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Subscription Manager";
            this.Load += new EventHandler(this.frmSubscriptionMessage_Load);
            this.Panel1.ResumeLayout(false);
            ((ISupportInitialize)this.PictureBox1).EndInit();
            this.Panel2.ResumeLayout(false);
            this.Panel3.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
