namespace Gallanex.AI.UI.forms
{
    partial class frmAiError
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.lblMessage = new System.Windows.Forms.Label();
            this.linkDocs = new System.Windows.Forms.LinkLabel();
            this.btnOK = new DevExpress.XtraEditors.DropDownButton();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.panel1 = new System.Windows.Forms.Panel();
            this.btnNo = new DevExpress.XtraEditors.DropDownButton();
            this.btnCopy = new DevExpress.XtraEditors.DropDownButton();
            this.cboSuggestions = new DevExpress.XtraEditors.ComboBoxEdit();
            this.btnSelect = new DevExpress.XtraEditors.DropDownButton();
            this.lblSuggestions = new System.Windows.Forms.Label();
            this.pnlSuggestions = new System.Windows.Forms.Panel();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboSuggestions.Properties)).BeginInit();
            this.pnlSuggestions.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblMessage
            // 
            this.lblMessage.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.lblMessage.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.lblMessage.Location = new System.Drawing.Point(79, 18);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.Size = new System.Drawing.Size(418, 205);
            this.lblMessage.TabIndex = 0;
            this.lblMessage.Text = "lblMessage";
            // 
            // linkDocs
            // 
            this.linkDocs.AutoSize = true;
            this.linkDocs.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.linkDocs.Location = new System.Drawing.Point(7, 14);
            this.linkDocs.Name = "linkDocs";
            this.linkDocs.Size = new System.Drawing.Size(59, 13);
            this.linkDocs.TabIndex = 2;
            this.linkDocs.TabStop = true;
            this.linkDocs.Text = "linkLabel1";
            this.linkDocs.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkDocs_LinkClicked);
            // 
            // btnOK
            // 
            this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOK.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnOK.Appearance.Options.UseFont = true;
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.Yes;
            this.btnOK.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnOK.Location = new System.Drawing.Point(233, 14);
            this.btnOK.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnOK.LookAndFeel.UseWindowsXPTheme = true;
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(119, 35);
            this.btnOK.TabIndex = 322;
            this.btnOK.Text = "Yes";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // pictureBox1
            // 
            this.pictureBox1.Location = new System.Drawing.Point(15, 15);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(55, 53);
            this.pictureBox1.TabIndex = 323;
            this.pictureBox1.TabStop = false;
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.WhiteSmoke;
            this.panel1.Controls.Add(this.btnNo);
            this.panel1.Controls.Add(this.btnCopy);
            this.panel1.Controls.Add(this.btnOK);
            this.panel1.Controls.Add(this.linkDocs);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel1.Location = new System.Drawing.Point(0, 228);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(508, 61);
            this.panel1.TabIndex = 324;
            // 
            // btnNo
            // 
            this.btnNo.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnNo.Appearance.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnNo.Appearance.Options.UseFont = true;
            this.btnNo.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnNo.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnNo.Location = new System.Drawing.Point(377, 14);
            this.btnNo.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnNo.LookAndFeel.UseWindowsXPTheme = true;
            this.btnNo.Name = "btnNo";
            this.btnNo.Size = new System.Drawing.Size(119, 35);
            this.btnNo.TabIndex = 324;
            this.btnNo.Text = "No";
            // 
            // btnCopy
            // 
            this.btnCopy.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCopy.Appearance.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnCopy.Appearance.Options.UseFont = true;
            this.btnCopy.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnCopy.Location = new System.Drawing.Point(5, 32);
            this.btnCopy.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnCopy.LookAndFeel.UseWindowsXPTheme = true;
            this.btnCopy.Name = "btnCopy";
            this.btnCopy.Size = new System.Drawing.Size(115, 24);
            this.btnCopy.TabIndex = 323;
            this.btnCopy.Text = "send support ticket";
            this.btnCopy.Click += new System.EventHandler(this.btnCopy_Click);
            // 
            // cboSuggestions
            // 
            this.cboSuggestions.Location = new System.Drawing.Point(4, 30);
            this.cboSuggestions.Name = "cboSuggestions";
            this.cboSuggestions.Properties.Appearance.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.cboSuggestions.Properties.Appearance.Options.UseFont = true;
            this.cboSuggestions.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cboSuggestions.Size = new System.Drawing.Size(285, 22);
            this.cboSuggestions.TabIndex = 327;
            // 
            // btnSelect
            // 
            this.btnSelect.Appearance.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnSelect.Appearance.Options.UseFont = true;
            this.btnSelect.DialogResult = System.Windows.Forms.DialogResult.Yes;
            this.btnSelect.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;
            this.btnSelect.Location = new System.Drawing.Point(302, 29);
            this.btnSelect.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnSelect.LookAndFeel.UseWindowsXPTheme = true;
            this.btnSelect.Name = "btnSelect";
            this.btnSelect.Size = new System.Drawing.Size(119, 27);
            this.btnSelect.TabIndex = 324;
            this.btnSelect.Text = "Select";
            // 
            // lblSuggestions
            // 
            this.lblSuggestions.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.lblSuggestions.Font = new System.Drawing.Font("Verdana", 9.75F);
            this.lblSuggestions.Location = new System.Drawing.Point(4, 6);
            this.lblSuggestions.Name = "lblSuggestions";
            this.lblSuggestions.Size = new System.Drawing.Size(432, 18);
            this.lblSuggestions.TabIndex = 328;
            this.lblSuggestions.Text = "Select a suggestion";
            // 
            // pnlSuggestions
            // 
            this.pnlSuggestions.Controls.Add(this.lblSuggestions);
            this.pnlSuggestions.Controls.Add(this.cboSuggestions);
            this.pnlSuggestions.Controls.Add(this.btnSelect);
            this.pnlSuggestions.Location = new System.Drawing.Point(75, 160);
            this.pnlSuggestions.Name = "pnlSuggestions";
            this.pnlSuggestions.Size = new System.Drawing.Size(426, 63);
            this.pnlSuggestions.TabIndex = 329;
            // 
            // frmAiError
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(508, 289);
            this.Controls.Add(this.pnlSuggestions);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.pictureBox1);
            this.Controls.Add(this.lblMessage);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmAiError";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Impact AI Studio";
            this.Load += new System.EventHandler(this.frmAiError_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboSuggestions.Properties)).EndInit();
            this.pnlSuggestions.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.Label lblMessage;
        private System.Windows.Forms.LinkLabel linkDocs;
        private DevExpress.XtraEditors.DropDownButton btnOK;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.Panel panel1;
        private DevExpress.XtraEditors.DropDownButton btnCopy;
        private DevExpress.XtraEditors.ComboBoxEdit cboSuggestions;
        private DevExpress.XtraEditors.DropDownButton btnSelect;
        private System.Windows.Forms.Label lblSuggestions;
        private System.Windows.Forms.Panel pnlSuggestions;
        private DevExpress.XtraEditors.DropDownButton btnNo;
    }
}
