<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRunAllMathFunctions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRunAllMathFunctions))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.TextBoxDescription = New System.Windows.Forms.TextBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.pbImport = New System.Windows.Forms.ProgressBar()
        Me.bgwImport3 = New System.ComponentModel.BackgroundWorker()
        Me.btnRunMathForumals = New System.Windows.Forms.Button()
        Me.bgwMathFormulas = New System.ComponentModel.BackgroundWorker()
        Me.lblEntityMath = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpEntities = New System.Windows.Forms.GroupBox()
        Me.cboOpportunities = New System.Windows.Forms.ComboBox()
        Me.cboGroups = New System.Windows.Forms.ComboBox()
        Me.cboCompanies = New System.Windows.Forms.ComboBox()
        Me.cboContact = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpCustom = New System.Windows.Forms.GroupBox()
        Me.cbxSkipCompleted = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbCustomTables = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblAbout = New System.Windows.Forms.Label()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEntities.SuspendLayout()
        Me.grpCustom.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(4, 4)
        Me.LogoPictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(347, 59)
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.Location = New System.Drawing.Point(4, 214)
        Me.TextBoxDescription.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.ReadOnly = True
        Me.TextBoxDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxDescription.Size = New System.Drawing.Size(514, 75)
        Me.TextBoxDescription.TabIndex = 0
        Me.TextBoxDescription.TabStop = False
        Me.TextBoxDescription.Text = resources.GetString("TextBoxDescription.Text")
        '
        'lblVersion
        '
        Me.lblVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersion.Location = New System.Drawing.Point(4, 128)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(357, 18)
        Me.lblVersion.TabIndex = 105
        Me.lblVersion.Text = "Version"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(4, 90)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(357, 27)
        Me.lblTitle.TabIndex = 106
        Me.lblTitle.Text = "Application Title"
        '
        'lblCopyright
        '
        Me.lblCopyright.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCopyright.Location = New System.Drawing.Point(4, 153)
        Me.lblCopyright.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(357, 18)
        Me.lblCopyright.TabIndex = 107
        Me.lblCopyright.Text = "Copyright"
        '
        'lblCompany
        '
        Me.lblCompany.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompany.Location = New System.Drawing.Point(4, 180)
        Me.lblCompany.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(341, 18)
        Me.lblCompany.TabIndex = 108
        Me.lblCompany.Text = "CompanyName"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(352, 180)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(169, 16)
        Me.LinkLabel1.TabIndex = 110
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.product-site.example"
        '
        'pbImport
        '
        Me.pbImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbImport.Location = New System.Drawing.Point(15, 199)
        Me.pbImport.Name = "pbImport"
        Me.pbImport.Size = New System.Drawing.Size(507, 23)
        Me.pbImport.TabIndex = 113
        Me.pbImport.Visible = False
        '
        'bgwImport3
        '
        '
        'btnRunMathForumals
        '
        Me.btnRunMathForumals.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunMathForumals.Location = New System.Drawing.Point(163, 228)
        Me.btnRunMathForumals.Name = "btnRunMathForumals"
        Me.btnRunMathForumals.Size = New System.Drawing.Size(199, 42)
        Me.btnRunMathForumals.TabIndex = 115
        Me.btnRunMathForumals.Text = "&Run Math Formulas Now"
        Me.btnRunMathForumals.UseVisualStyleBackColor = True
        '
        'bgwMathFormulas
        '
        Me.bgwMathFormulas.WorkerReportsProgress = True
        '
        'lblEntityMath
        '
        Me.lblEntityMath.AutoSize = True
        Me.lblEntityMath.Location = New System.Drawing.Point(23, 499)
        Me.lblEntityMath.Name = "lblEntityMath"
        Me.lblEntityMath.Size = New System.Drawing.Size(0, 16)
        Me.lblEntityMath.TabIndex = 116
        Me.lblEntityMath.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 16)
        Me.Label1.TabIndex = 118
        Me.Label1.Text = "Contacts"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 16)
        Me.Label2.TabIndex = 119
        Me.Label2.Text = "Companies"
        '
        'grpEntities
        '
        Me.grpEntities.Controls.Add(Me.cboOpportunities)
        Me.grpEntities.Controls.Add(Me.cboGroups)
        Me.grpEntities.Controls.Add(Me.cboCompanies)
        Me.grpEntities.Controls.Add(Me.cboContact)
        Me.grpEntities.Controls.Add(Me.Label3)
        Me.grpEntities.Controls.Add(Me.Label4)
        Me.grpEntities.Controls.Add(Me.Label1)
        Me.grpEntities.Controls.Add(Me.Label2)
        Me.grpEntities.Location = New System.Drawing.Point(15, 14)
        Me.grpEntities.Name = "grpEntities"
        Me.grpEntities.Size = New System.Drawing.Size(282, 162)
        Me.grpEntities.TabIndex = 120
        Me.grpEntities.TabStop = False
        Me.grpEntities.Text = "Internal Tables"
        '
        'cboOpportunities
        '
        Me.cboOpportunities.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOpportunities.Enabled = False
        Me.cboOpportunities.FormattingEnabled = True
        Me.cboOpportunities.Items.AddRange(New Object() {"Current Lookup", "All Opportunities", "None"})
        Me.cboOpportunities.Location = New System.Drawing.Point(124, 114)
        Me.cboOpportunities.Name = "cboOpportunities"
        Me.cboOpportunities.Size = New System.Drawing.Size(142, 24)
        Me.cboOpportunities.TabIndex = 125
        '
        'cboGroups
        '
        Me.cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroups.Enabled = False
        Me.cboGroups.FormattingEnabled = True
        Me.cboGroups.Items.AddRange(New Object() {"Current Lookup", "All Groups", "None"})
        Me.cboGroups.Location = New System.Drawing.Point(124, 84)
        Me.cboGroups.Name = "cboGroups"
        Me.cboGroups.Size = New System.Drawing.Size(142, 24)
        Me.cboGroups.TabIndex = 124
        '
        'cboCompanies
        '
        Me.cboCompanies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompanies.Enabled = False
        Me.cboCompanies.FormattingEnabled = True
        Me.cboCompanies.Items.AddRange(New Object() {"Current Lookup", "All Companies", "None"})
        Me.cboCompanies.Location = New System.Drawing.Point(124, 54)
        Me.cboCompanies.Name = "cboCompanies"
        Me.cboCompanies.Size = New System.Drawing.Size(142, 24)
        Me.cboCompanies.TabIndex = 123
        '
        'cboContact
        '
        Me.cboContact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContact.Enabled = False
        Me.cboContact.FormattingEnabled = True
        Me.cboContact.Items.AddRange(New Object() {"Current Lookup", "All Contacts", "None"})
        Me.cboContact.Location = New System.Drawing.Point(124, 24)
        Me.cboContact.Name = "cboContact"
        Me.cboContact.Size = New System.Drawing.Size(142, 24)
        Me.cboContact.TabIndex = 122
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 16)
        Me.Label3.TabIndex = 120
        Me.Label3.Text = "Groups"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 16)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "Opportunities"
        '
        'grpCustom
        '
        Me.grpCustom.Controls.Add(Me.cbxSkipCompleted)
        Me.grpCustom.Controls.Add(Me.Label5)
        Me.grpCustom.Controls.Add(Me.lbCustomTables)
        Me.grpCustom.Enabled = False
        Me.grpCustom.Location = New System.Drawing.Point(313, 14)
        Me.grpCustom.Name = "grpCustom"
        Me.grpCustom.Size = New System.Drawing.Size(216, 162)
        Me.grpCustom.TabIndex = 121
        Me.grpCustom.TabStop = False
        Me.grpCustom.Text = "Custom Tables"
        '
        'cbxSkipCompleted
        '
        Me.cbxSkipCompleted.AutoSize = True
        Me.cbxSkipCompleted.Location = New System.Drawing.Point(12, 139)
        Me.cbxSkipCompleted.Name = "cbxSkipCompleted"
        Me.cbxSkipCompleted.Size = New System.Drawing.Size(163, 20)
        Me.cbxSkipCompleted.TabIndex = 2
        Me.cbxSkipCompleted.Text = "Skip Completed Fields"
        Me.cbxSkipCompleted.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Select Tables"
        '
        'lbCustomTables
        '
        Me.lbCustomTables.FormattingEnabled = True
        Me.lbCustomTables.ItemHeight = 16
        Me.lbCustomTables.Location = New System.Drawing.Point(9, 49)
        Me.lbCustomTables.Name = "lbCustomTables"
        Me.lbCustomTables.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbCustomTables.Size = New System.Drawing.Size(201, 84)
        Me.lbCustomTables.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LogoPictureBox)
        Me.Panel1.Controls.Add(Me.TextBoxDescription)
        Me.Panel1.Controls.Add(Me.lblTitle)
        Me.Panel1.Controls.Add(Me.lblVersion)
        Me.Panel1.Controls.Add(Me.lblCopyright)
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.lblCompany)
        Me.Panel1.Location = New System.Drawing.Point(532, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(15, 15)
        Me.Panel1.TabIndex = 122
        Me.Panel1.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(368, 228)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(154, 42)
        Me.btnCancel.TabIndex = 123
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblAbout
        '
        Me.lblAbout.AutoSize = True
        Me.lblAbout.Location = New System.Drawing.Point(21, 178)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(387, 16)
        Me.lblAbout.TabIndex = 124
        Me.lblAbout.Text = "To enable different tables please navigate to that tables list view"
        '
        'frmRunAllMathFunctions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(539, 279)
        Me.Controls.Add(Me.lblAbout)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpCustom)
        Me.Controls.Add(Me.grpEntities)
        Me.Controls.Add(Me.lblEntityMath)
        Me.Controls.Add(Me.btnRunMathForumals)
        Me.Controls.Add(Me.pbImport)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRunAllMathFunctions"
        Me.Padding = New System.Windows.Forms.Padding(12, 11, 12, 11)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Run Math Formulas"
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEntities.ResumeLayout(False)
        Me.grpEntities.PerformLayout()
        Me.grpCustom.ResumeLayout(False)
        Me.grpCustom.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents pbImport As System.Windows.Forms.ProgressBar
    Friend WithEvents bgwImport3 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnRunMathForumals As System.Windows.Forms.Button
    Friend WithEvents bgwMathFormulas As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblEntityMath As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpEntities As System.Windows.Forms.GroupBox
    Friend WithEvents cboOpportunities As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroups As System.Windows.Forms.ComboBox
    Friend WithEvents cboCompanies As System.Windows.Forms.ComboBox
    Friend WithEvents cboContact As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpCustom As System.Windows.Forms.GroupBox
    Friend WithEvents lbCustomTables As System.Windows.Forms.ListBox
    Friend WithEvents cbxSkipCompleted As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblAbout As System.Windows.Forms.Label

End Class
