#pragma warning disable 1591

namespace Gallanex.UI.Designer
{
    partial class QuickProperties
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(QuickProperties));
            Janus.Windows.Common.SuperTipSettings superTipSettings1 = new Janus.Windows.Common.SuperTipSettings();
            this.uiBtnProperties = new System.Windows.Forms.Button();
            this.uiBtnSecurity = new System.Windows.Forms.Button();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.cboTables = new System.Windows.Forms.ComboBox();
            this.txtSecurity = new System.Windows.Forms.TextBox();
            this.label7 = new System.Windows.Forms.Label();
            this.cboFields = new System.Windows.Forms.ComboBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.uitxtToolTip = new System.Windows.Forms.TextBox();
            this.btnBackColor = new Janus.Windows.EditControls.UIColorButton();
            this.label4 = new System.Windows.Forms.Label();
            this.btnForeColor = new Janus.Windows.EditControls.UIColorButton();
            this.label5 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.janusSuperTip1 = new Janus.Windows.Common.JanusSuperTip(this.components);
            this.propertyGrid1 = new System.Windows.Forms.PropertyGrid();
            this.ImageListVisible = new System.Windows.Forms.ImageList(this.components);
            this.ImageListDisabled = new System.Windows.Forms.ImageList(this.components);
            this.imageListRemovable = new System.Windows.Forms.ImageList(this.components);
            this.panel1 = new System.Windows.Forms.Panel();
            this.lblShowHelp = new System.Windows.Forms.Label();
            this.uiBtnSelectFont = new Janus.Windows.EditControls.UIButton();
            this.label15 = new System.Windows.Forms.Label();
            this.label14 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.txtName = new System.Windows.Forms.TextBox();
            this.label13 = new System.Windows.Forms.Label();
            this.numHeight = new Janus.Windows.GridEX.EditControls.NumericEditBox();
            this.label12 = new System.Windows.Forms.Label();
            this.numLeft = new Janus.Windows.GridEX.EditControls.NumericEditBox();
            this.numTop = new Janus.Windows.GridEX.EditControls.NumericEditBox();
            this.numWidth = new Janus.Windows.GridEX.EditControls.NumericEditBox();
            this.usrPanelUrlGallanex2 = new Gallanex.Common.Classes.usrPanelUrlGallanex();
            this.panel1.SuspendLayout();
            this.usrPanelUrlGallanex2.SuspendLayout();
            this.SuspendLayout();
            // 
            // uiBtnProperties
            // 
            this.uiBtnProperties.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.uiBtnProperties.Location = new System.Drawing.Point(171, 33);
            this.uiBtnProperties.Name = "uiBtnProperties";
            this.uiBtnProperties.Size = new System.Drawing.Size(70, 23);
            this.uiBtnProperties.TabIndex = 15;
            this.uiBtnProperties.Text = "Properties";
            this.uiBtnProperties.UseVisualStyleBackColor = true;
            this.uiBtnProperties.Click += new System.EventHandler(this.btnFieldProperties_Click);
            // 
            // uiBtnSecurity
            // 
            this.uiBtnSecurity.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.uiBtnSecurity.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.uiBtnSecurity.ImageKey = "lock.png";
            this.uiBtnSecurity.ImageList = this.imageList1;
            this.uiBtnSecurity.Location = new System.Drawing.Point(172, 7);
            this.uiBtnSecurity.Name = "uiBtnSecurity";
            this.uiBtnSecurity.Size = new System.Drawing.Size(69, 23);
            this.uiBtnSecurity.TabIndex = 14;
            this.uiBtnSecurity.Text = "Security";
            this.uiBtnSecurity.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.uiBtnSecurity.UseVisualStyleBackColor = true;
            this.uiBtnSecurity.Click += new System.EventHandler(this.uiBtnSecurity_Click);
            // 
            // imageList1
            // 
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Fuchsia;
            this.imageList1.Images.SetKeyName(0, "lock.png");
            // 
            // cboTables
            // 
            this.cboTables.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cboTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboTables.DropDownWidth = 180;
            this.cboTables.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.cboTables.FormattingEnabled = true;
            this.cboTables.Location = new System.Drawing.Point(34, 7);
            this.cboTables.Name = "cboTables";
            this.cboTables.Size = new System.Drawing.Size(132, 21);
            this.cboTables.TabIndex = 10;
            this.cboTables.SelectedIndexChanged += new System.EventHandler(this.cboTables_SelectedIndexChanged);
            // 
            // txtSecurity
            // 
            this.txtSecurity.Location = new System.Drawing.Point(65, 0);
            this.txtSecurity.Name = "txtSecurity";
            this.txtSecurity.ReadOnly = true;
            this.txtSecurity.Size = new System.Drawing.Size(11, 20);
            this.txtSecurity.TabIndex = 12;
            this.txtSecurity.Visible = false;
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F);
            this.label7.Location = new System.Drawing.Point(8, 37);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(25, 12);
            this.label7.TabIndex = 9;
            this.label7.Text = "Field";
            this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // cboFields
            // 
            this.cboFields.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cboFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboFields.DropDownWidth = 180;
            this.cboFields.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.cboFields.FormattingEnabled = true;
            this.cboFields.Location = new System.Drawing.Point(34, 33);
            this.cboFields.Name = "cboFields";
            this.cboFields.Size = new System.Drawing.Size(133, 21);
            this.cboFields.TabIndex = 8;
            this.cboFields.SelectedIndexChanged += new System.EventHandler(this.cboFields_SelectedIndexChanged);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F);
            this.label2.Location = new System.Drawing.Point(6, 10);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(27, 12);
            this.label2.TabIndex = 3;
            this.label2.Text = "Table";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F);
            this.label3.Location = new System.Drawing.Point(1, 144);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(32, 12);
            this.label3.TabIndex = 5;
            this.label3.Text = "Tooltip";
            this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // uitxtToolTip
            // 
            this.uitxtToolTip.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.uitxtToolTip.BackColor = System.Drawing.Color.AliceBlue;
            this.uitxtToolTip.Location = new System.Drawing.Point(34, 142);
            this.uitxtToolTip.Multiline = true;
            this.uitxtToolTip.Name = "uitxtToolTip";
            this.uitxtToolTip.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.uitxtToolTip.Size = new System.Drawing.Size(207, 38);
            this.uitxtToolTip.TabIndex = 4;
            this.uitxtToolTip.TextChanged += new System.EventHandler(this.uitxtToolTip_TextChanged);
            // 
            // btnBackColor
            // 
            this.btnBackColor.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.btnBackColor.ColorPicker.AutomaticButtonText = "Default";
            this.btnBackColor.ColorPicker.AutomaticColor = System.Drawing.Color.Empty;
            this.btnBackColor.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None;
            this.btnBackColor.ColorPicker.ColorItemSize = new System.Drawing.Size(24, 24);
            this.btnBackColor.ColorPicker.Location = new System.Drawing.Point(0, 0);
            this.btnBackColor.ColorPicker.Name = "";
            this.btnBackColor.ColorPicker.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom;
            this.btnBackColor.ColorPicker.OfficeCustomColor = System.Drawing.Color.FromArgb(((int)(((byte)(234)))), ((int)(((byte)(234)))), ((int)(((byte)(234)))));
            this.btnBackColor.ColorPicker.SelectedColor = System.Drawing.Color.Black;
            this.btnBackColor.ColorPicker.Size = new System.Drawing.Size(100, 100);
            this.btnBackColor.ColorPicker.TabIndex = 0;
            this.btnBackColor.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.VS2010;
            this.btnBackColor.ColorPicker.AutomaticButtonClick += new System.EventHandler(this.btnBackColor_ColorPicker_AutomaticButtonClick);
            this.btnBackColor.ColorPicker.MoreColorsButtonClick += new System.EventHandler(this.btnBackColor_ColorPicker_MoreColorsButtonClick);
            this.btnBackColor.Location = new System.Drawing.Point(34, 112);
            this.btnBackColor.Name = "btnBackColor";
            this.btnBackColor.SelectedColor = System.Drawing.Color.Black;
            this.btnBackColor.Size = new System.Drawing.Size(207, 23);
            this.btnBackColor.TabIndex = 9;
            this.btnBackColor.Text = "Button";
            this.btnBackColor.SelectedColorChanged += new System.EventHandler(this.btnBackColor_SelectedColorChanged);
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F);
            this.label4.Location = new System.Drawing.Point(9, 92);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(24, 12);
            this.label4.TabIndex = 8;
            this.label4.Text = "Fore";
            this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // btnForeColor
            // 
            this.btnForeColor.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.btnForeColor.ColorPicker.AutomaticButtonText = "Default";
            this.btnForeColor.ColorPicker.AutomaticColor = System.Drawing.Color.Empty;
            this.btnForeColor.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None;
            this.btnForeColor.ColorPicker.ColorItemSize = new System.Drawing.Size(24, 24);
            this.btnForeColor.ColorPicker.Location = new System.Drawing.Point(0, 0);
            this.btnForeColor.ColorPicker.Name = "";
            this.btnForeColor.ColorPicker.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom;
            this.btnForeColor.ColorPicker.OfficeCustomColor = System.Drawing.Color.FromArgb(((int)(((byte)(234)))), ((int)(((byte)(234)))), ((int)(((byte)(234)))));
            this.btnForeColor.ColorPicker.SelectedColor = System.Drawing.Color.Black;
            this.btnForeColor.ColorPicker.Size = new System.Drawing.Size(100, 100);
            this.btnForeColor.ColorPicker.TabIndex = 0;
            this.btnForeColor.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.VS2010;
            this.btnForeColor.Location = new System.Drawing.Point(34, 86);
            this.btnForeColor.Name = "btnForeColor";
            this.btnForeColor.SelectedColor = System.Drawing.Color.Black;
            this.btnForeColor.Size = new System.Drawing.Size(207, 23);
            this.btnForeColor.TabIndex = 0;
            this.btnForeColor.Text = "uiColorButton1";
            this.btnForeColor.SelectedColorChanged += new System.EventHandler(this.btnForColor_SelectedColorChanged);
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Font = new System.Drawing.Font("Verdana", 6.75F);
            this.label5.Location = new System.Drawing.Point(3, 119);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(30, 12);
            this.label5.TabIndex = 7;
            this.label5.Text = "Back";
            this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F);
            this.label6.Location = new System.Drawing.Point(9, 64);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(24, 12);
            this.label6.TabIndex = 6;
            this.label6.Text = "Font";
            this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // janusSuperTip1
            // 
            this.janusSuperTip1.AutoPopDelay = 2000;
            this.janusSuperTip1.ImageList = null;
            this.janusSuperTip1.ShowAlways = true;
            // 
            // propertyGrid1
            // 
            this.propertyGrid1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.propertyGrid1.HelpVisible = false;
            this.propertyGrid1.Location = new System.Drawing.Point(34, 179);
            this.propertyGrid1.Name = "propertyGrid1";
            this.propertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
            this.propertyGrid1.Size = new System.Drawing.Size(207, 93);
            superTipSettings1.ImageListProvider = null;
            this.janusSuperTip1.SetSuperTip(this.propertyGrid1, superTipSettings1);
            this.propertyGrid1.TabIndex = 1;
            this.propertyGrid1.ToolbarVisible = false;
            // 
            // ImageListVisible
            // 
            this.ImageListVisible.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageListVisible.ImageStream")));
            this.ImageListVisible.TransparentColor = System.Drawing.Color.Fuchsia;
            this.ImageListVisible.Images.SetKeyName(0, "ButtonMarker_BlueON.bmp");
            this.ImageListVisible.Images.SetKeyName(1, "ButtonMarker_BlueOFF.bmp");
            // 
            // ImageListDisabled
            // 
            this.ImageListDisabled.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageListDisabled.ImageStream")));
            this.ImageListDisabled.TransparentColor = System.Drawing.Color.Fuchsia;
            this.ImageListDisabled.Images.SetKeyName(0, "ButtonMarker_RedON.bmp");
            this.ImageListDisabled.Images.SetKeyName(1, "ButtonMarker_RedOFF.bmp");
            // 
            // imageListRemovable
            // 
            this.imageListRemovable.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListRemovable.ImageStream")));
            this.imageListRemovable.TransparentColor = System.Drawing.Color.Fuchsia;
            this.imageListRemovable.Images.SetKeyName(0, "ButtonMarker_WhitON.bmp");
            this.imageListRemovable.Images.SetKeyName(1, "ButtonMarker_WhitOFF.bmp");
            // 
            // panel1
            // 
            this.panel1.AutoScroll = true;
            this.panel1.Controls.Add(this.lblShowHelp);
            this.panel1.Controls.Add(this.uiBtnSelectFont);
            this.panel1.Controls.Add(this.btnBackColor);
            this.panel1.Controls.Add(this.uiBtnProperties);
            this.panel1.Controls.Add(this.propertyGrid1);
            this.panel1.Controls.Add(this.uiBtnSecurity);
            this.panel1.Controls.Add(this.cboTables);
            this.panel1.Controls.Add(this.cboFields);
            this.panel1.Controls.Add(this.btnForeColor);
            this.panel1.Controls.Add(this.txtSecurity);
            this.panel1.Controls.Add(this.uitxtToolTip);
            this.panel1.Controls.Add(this.usrPanelUrlGallanex2);
            this.panel1.Controls.Add(this.label7);
            this.panel1.Controls.Add(this.label2);
            this.panel1.Controls.Add(this.label6);
            this.panel1.Controls.Add(this.label4);
            this.panel1.Controls.Add(this.label3);
            this.panel1.Controls.Add(this.label5);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(250, 280);
            this.panel1.TabIndex = 19;
            // 
            // lblShowHelp
            // 
            this.lblShowHelp.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.lblShowHelp.AutoSize = true;
            this.lblShowHelp.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F);
            this.lblShowHelp.Location = new System.Drawing.Point(9, 256);
            this.lblShowHelp.Name = "lblShowHelp";
            this.lblShowHelp.Size = new System.Drawing.Size(24, 12);
            this.lblShowHelp.TabIndex = 181;
            this.lblShowHelp.Text = "Help";
            this.lblShowHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lblShowHelp.Click += new System.EventHandler(this.lblShowHelp_Click);
            // 
            // uiBtnSelectFont
            // 
            this.uiBtnSelectFont.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.uiBtnSelectFont.Location = new System.Drawing.Point(34, 59);
            this.uiBtnSelectFont.Name = "uiBtnSelectFont";
            this.uiBtnSelectFont.Size = new System.Drawing.Size(207, 23);
            this.uiBtnSelectFont.TabIndex = 12;
            this.uiBtnSelectFont.Text = "Change";
            this.uiBtnSelectFont.Click += new System.EventHandler(this.uiBtnSelectFont_Click);
            // 
            // label15
            // 
            this.label15.AutoSize = true;
            this.label15.Location = new System.Drawing.Point(27, 41);
            this.label15.Name = "label15";
            this.label15.Size = new System.Drawing.Size(41, 15);
            this.label15.TabIndex = 11;
            this.label15.Text = "Width:";
            this.label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label14
            // 
            this.label14.AutoSize = true;
            this.label14.Location = new System.Drawing.Point(136, 42);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(46, 15);
            this.label14.TabIndex = 13;
            this.label14.Text = "Height:";
            this.label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(27, 95);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(44, 15);
            this.label1.TabIndex = 1;
            this.label1.Text = "Name:";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // txtName
            // 
            this.txtName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtName.Location = new System.Drawing.Point(74, 93);
            this.txtName.Name = "txtName";
            this.txtName.Size = new System.Drawing.Size(0, 21);
            this.txtName.TabIndex = 0;
            // 
            // label13
            // 
            this.label13.AutoSize = true;
            this.label13.Location = new System.Drawing.Point(36, 65);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(31, 15);
            this.label13.TabIndex = 15;
            this.label13.Text = "Top:";
            this.label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // numHeight
            // 
            this.numHeight.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.numHeight.DecimalDigits = 0;
            this.numHeight.Location = new System.Drawing.Point(182, 38);
            this.numHeight.Name = "numHeight";
            this.numHeight.Size = new System.Drawing.Size(0, 21);
            this.numHeight.TabIndex = 20;
            this.numHeight.Text = "0";
            this.numHeight.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // label12
            // 
            this.label12.AutoSize = true;
            this.label12.Location = new System.Drawing.Point(149, 66);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(30, 15);
            this.label12.TabIndex = 17;
            this.label12.Text = "Left:";
            this.label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // numLeft
            // 
            this.numLeft.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.numLeft.DecimalDigits = 0;
            this.numLeft.Location = new System.Drawing.Point(182, 64);
            this.numLeft.Name = "numLeft";
            this.numLeft.Size = new System.Drawing.Size(0, 21);
            this.numLeft.TabIndex = 21;
            this.numLeft.Text = "0";
            this.numLeft.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // numTop
            // 
            this.numTop.DecimalDigits = 0;
            this.numTop.Location = new System.Drawing.Point(74, 65);
            this.numTop.Name = "numTop";
            this.numTop.Size = new System.Drawing.Size(50, 21);
            this.numTop.TabIndex = 19;
            this.numTop.Text = "0";
            this.numTop.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // numWidth
            // 
            this.numWidth.DecimalDigits = 0;
            this.numWidth.Location = new System.Drawing.Point(74, 39);
            this.numWidth.Name = "numWidth";
            this.numWidth.Size = new System.Drawing.Size(50, 21);
            this.numWidth.TabIndex = 18;
            this.numWidth.Text = "0";
            this.numWidth.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // usrPanelUrlGallanex2
            // 
            this.usrPanelUrlGallanex2.BackColor = System.Drawing.Color.White;
            this.usrPanelUrlGallanex2.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(240)))), ((int)(((byte)(240)))));
            this.usrPanelUrlGallanex2.ColorTitleSelected = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(240)))), ((int)(((byte)(240)))));
            this.usrPanelUrlGallanex2.ColorTitleUnSelected = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(240)))), ((int)(((byte)(240)))));
            this.usrPanelUrlGallanex2.Controls.Add(this.numWidth);
            this.usrPanelUrlGallanex2.Controls.Add(this.numTop);
            this.usrPanelUrlGallanex2.Controls.Add(this.numLeft);
            this.usrPanelUrlGallanex2.Controls.Add(this.label12);
            this.usrPanelUrlGallanex2.Controls.Add(this.numHeight);
            this.usrPanelUrlGallanex2.Controls.Add(this.label13);
            this.usrPanelUrlGallanex2.Controls.Add(this.txtName);
            this.usrPanelUrlGallanex2.Controls.Add(this.label1);
            this.usrPanelUrlGallanex2.Controls.Add(this.label14);
            this.usrPanelUrlGallanex2.Controls.Add(this.label15);
            this.usrPanelUrlGallanex2.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F);
            this.usrPanelUrlGallanex2.Location = new System.Drawing.Point(119, 200);
            this.usrPanelUrlGallanex2.Margin = new System.Windows.Forms.Padding(0);
            this.usrPanelUrlGallanex2.Name = "usrPanelUrlGallanex2";
            this.usrPanelUrlGallanex2.Padding = new System.Windows.Forms.Padding(1, 1, 1, 0);
            this.usrPanelUrlGallanex2.PanelHelpURL = "http://support.example/help.aspx";
            this.usrPanelUrlGallanex2.PanelHotTrack = false;
            this.usrPanelUrlGallanex2.PanelShowHelp = false;
            this.usrPanelUrlGallanex2.PanelShowVideo = false;
            this.usrPanelUrlGallanex2.PanelTitle = "Size and Location";
            this.usrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video";
            this.usrPanelUrlGallanex2.Size = new System.Drawing.Size(21, 35);
            this.usrPanelUrlGallanex2.TabIndex = 180;
            this.usrPanelUrlGallanex2.Visible = false;
            // 
            // QuickProperties
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.panel1);
            this.Name = "QuickProperties";
            this.Size = new System.Drawing.Size(250, 280);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.usrPanelUrlGallanex2.ResumeLayout(false);
            this.usrPanelUrlGallanex2.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox uitxtToolTip;
        private System.Windows.Forms.Label label2;
        private Janus.Windows.EditControls.UIColorButton btnBackColor;
        private System.Windows.Forms.Label label4;
        private Janus.Windows.EditControls.UIColorButton btnForeColor;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label6;
        private Janus.Windows.Common.JanusSuperTip janusSuperTip1;
        private System.Windows.Forms.ImageList ImageListVisible;
        private System.Windows.Forms.ImageList ImageListDisabled;
        private System.Windows.Forms.ImageList imageListRemovable;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.ComboBox cboFields;
        private System.Windows.Forms.ComboBox cboTables;
        private System.Windows.Forms.Button uiBtnSecurity;
        private System.Windows.Forms.TextBox txtSecurity;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Button uiBtnProperties;
        public event System.ComponentModel.PropertyChangedEventHandler IsDirty;
        private System.Windows.Forms.PropertyGrid propertyGrid1;
        private Janus.Windows.EditControls.UIButton uiBtnSelectFont;
        private System.Windows.Forms.ImageList imageList1;
        private System.Windows.Forms.Label lblShowHelp;
        internal Common.Classes.usrPanelUrlGallanex usrPanelUrlGallanex2;
        private Janus.Windows.GridEX.EditControls.NumericEditBox numWidth;
        private Janus.Windows.GridEX.EditControls.NumericEditBox numTop;
        private Janus.Windows.GridEX.EditControls.NumericEditBox numLeft;
        private System.Windows.Forms.Label label12;
        private Janus.Windows.GridEX.EditControls.NumericEditBox numHeight;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.TextBox txtName;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Label label15;
    }
}
