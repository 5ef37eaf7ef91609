' Defines the designer-built layout of an import wizard dialog that maps spreadsheet columns onto
' ACT! fields. The top row holds a sheet picker and an overwrite-action choice. Below them is a
' mapping grid with Load, Reset and Save Map buttons. The bottom row has a progress bar, a status
' label, and Import, Stop and Close buttons. InitializeComponent creates every control and four
' BackgroundWorker components, and it suspends layout on the group boxes and the form until all
' properties are set. The private fields at the end keep the host framework, application,
' preferences and one current record of each entity type for the form's runtime code.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmImportFromEntity
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form release its handle and controls even if disposing
        ' the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed objects must
            ' not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportFromEntity))
        Me.btnImportMapping = New System.Windows.Forms.Button
        Me.btnResetMapping = New System.Windows.Forms.Button
        Me.lblKey = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.btnSaveMapping = New System.Windows.Forms.Button
        Me.chkHeader = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboChildRecordMerge = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboSheetNames = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblProgress = New System.Windows.Forms.Label
        Me.btnImport = New System.Windows.Forms.Button
        Me.bgwContact = New System.ComponentModel.BackgroundWorker
        Me.bgwCompany = New System.ComponentModel.BackgroundWorker
        Me.bgwGroup = New System.ComponentModel.BackgroundWorker
        Me.bgwOpportunity = New System.ComponentModel.BackgroundWorker
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnImportMapping
        '
        Me.btnImportMapping.Location = New System.Drawing.Point(566, 47)
        Me.btnImportMapping.Name = "btnImportMapping"
        Me.btnImportMapping.Size = New System.Drawing.Size(74, 27)
        Me.btnImportMapping.TabIndex = 21
        Me.btnImportMapping.Text = "Load Map"
        Me.btnImportMapping.UseVisualStyleBackColor = True
        '
        'btnResetMapping
        '
        Me.btnResetMapping.Location = New System.Drawing.Point(488, 47)
        Me.btnResetMapping.Name = "btnResetMapping"
        Me.btnResetMapping.Size = New System.Drawing.Size(74, 27)
        Me.btnResetMapping.TabIndex = 24
        Me.btnResetMapping.Text = "Reset Map"
        Me.btnResetMapping.UseVisualStyleBackColor = True
        '
        'lblKey
        '
        Me.lblKey.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKey.BackColor = System.Drawing.Color.Transparent
        Me.lblKey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblKey.Location = New System.Drawing.Point(6, 54)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(418, 20)
        Me.lblKey.TabIndex = 25
        Me.lblKey.Text = "NOTE - Remember to select your entity KEY fields to match incoming data!"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.Location = New System.Drawing.Point(14, 80)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(704, 282)
        Me.DataGridView1.TabIndex = 22
        '
        'btnSaveMapping
        '
        Me.btnSaveMapping.Location = New System.Drawing.Point(644, 47)
        Me.btnSaveMapping.Name = "btnSaveMapping"
        Me.btnSaveMapping.Size = New System.Drawing.Size(74, 27)
        Me.btnSaveMapping.TabIndex = 23
        Me.btnSaveMapping.Text = "Save Map"
        Me.btnSaveMapping.UseVisualStyleBackColor = True
        '
        'chkHeader
        '
        Me.chkHeader.AutoSize = True
        Me.chkHeader.Checked = True
        Me.chkHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHeader.Location = New System.Drawing.Point(490, 19)
        Me.chkHeader.Name = "chkHeader"
        Me.chkHeader.Size = New System.Drawing.Size(100, 17)
        Me.chkHeader.TabIndex = 27
        Me.chkHeader.Text = "Header first row"
        Me.chkHeader.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(6, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(387, 35)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Use the list below to map each Excel field into the appropriate ACT! field. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click the [Import Now] butt" & _
            "on when finished."
        '
        'Label7
        '
        Me.Label7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(6, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(257, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Action to be performed if source matches destination."
        '
        'cboChildRecordMerge
        '
        Me.cboChildRecordMerge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChildRecordMerge.FormattingEnabled = True
        Me.cboChildRecordMerge.Items.AddRange(New Object() {"Do Not Change ( Do nothing ) ", "Replace with Source ( Overwrite )"})
        Me.cboChildRecordMerge.Location = New System.Drawing.Point(6, 44)
        Me.cboChildRecordMerge.Name = "cboChildRecordMerge"
        Me.cboChildRecordMerge.Size = New System.Drawing.Size(257, 21)
        Me.cboChildRecordMerge.TabIndex = 32
        '
        'Label2
        '
        Me.Label2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(11, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "'Sheet1' is default."
        '
        'cboSheetNames
        '
        Me.cboSheetNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSheetNames.FormattingEnabled = True
        Me.cboSheetNames.Location = New System.Drawing.Point(14, 44)
        Me.cboSheetNames.Name = "cboSheetNames"
        Me.cboSheetNames.Size = New System.Drawing.Size(257, 21)
        Me.cboSheetNames.TabIndex = 34
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboSheetNames)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(340, 133)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Excel Sheet"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Controls.Add(Me.btnImportMapping)
        Me.GroupBox2.Controls.Add(Me.chkHeader)
        Me.GroupBox2.Controls.Add(Me.btnResetMapping)
        Me.GroupBox2.Controls.Add(Me.btnSaveMapping)
        Me.GroupBox2.Controls.Add(Me.lblKey)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 151)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(724, 373)
        Me.GroupBox2.TabIndex = 37
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Map Excel fields to ACT! fields."
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cboChildRecordMerge)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(358, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(378, 133)
        Me.GroupBox3.TabIndex = 38
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Data overwrite actions"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 530)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(249, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 40
        Me.ProgressBar1.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress.ForeColor = System.Drawing.Color.Red
        Me.lblProgress.Location = New System.Drawing.Point(267, 533)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(199, 20)
        Me.lblProgress.TabIndex = 41
        Me.lblProgress.Text = "Importing"
        Me.lblProgress.Visible = False
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(562, 526)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(84, 27)
        Me.btnImport.TabIndex = 28
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(472, 526)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 27)
        Me.btnCancel.TabIndex = 42
        Me.btnCancel.Text = "Stop"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(652, 526)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 27)
        Me.btnClose.TabIndex = 43
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmImportFromEntity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(748, 567)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportFromEntity"
        Me.Text = "Import Wizard"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnImportMapping As System.Windows.Forms.Button
    Friend WithEvents btnResetMapping As System.Windows.Forms.Button
    Friend WithEvents lblKey As System.Windows.Forms.Label
    ''' <summary>
    ''' Users cannot add, delete or resize rows, and only one cell is selected at a time, so the
    ''' rows are set by code and the user only edits cell values.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnSaveMapping As System.Windows.Forms.Button
    ''' <summary>
    ''' Checked by default, so the first sheet row is taken as column headers unless the user clears
    ''' it.
    ''' </summary>
    Friend WithEvents chkHeader As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' Item 0 leaves matched records unchanged and item 1 overwrites them with source values.
    ''' Reordering the designer items changes what each index means.
    ''' </summary>
    Friend WithEvents cboChildRecordMerge As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The designer gives this DropDownList no items, so its sheet names must be added at runtime,
    ''' and the user cannot type a name that is not in the list.
    ''' </summary>
    Friend WithEvents cboSheetNames As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Step is 1, so each PerformStep call moves the bar by one unit. The bar and lblProgress both
    ''' start hidden and appear only when code shows them.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents btnImport As System.Windows.Forms.Button
    ''' <summary>
    ''' Each worker serves one entity type: contacts, companies, groups or opportunities.
    ''' </summary>
    Friend WithEvents bgwContact As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwCompany As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwGroup As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwOpportunity As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Labelled "Stop" and hidden at start. It stops an import in progress, while btnClose closes
    ''' the dialog.
    ''' </summary>
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    ''' <summary>
    ''' Together with the four record fields below, this holds the per-dialog context for one
    ''' import; the four records match the four background workers' entity types.
    ''' </summary>
    Private gEntity As Utilities.GallanexEnumorators.ParentEntity
    Private gPreferencesImpact As Classes.Preferences_Impact
    Private gPreferencesView As Classes.Preferences_View
    Private gHostFramework As Act.Framework.ActFramework
    Private gHostApplication As Act.UI.ActApplication
    Private gEntityManager As Act.Framework.CustomEntities.CustomEntityManager(Of Classes.CustomSubEntityGallanex)
    Private gContact As Act.Framework.Contacts.Contact
    Private gCompany As Act.Framework.Companies.Company
    Private gGroup As Act.Framework.Groups.Group
    Private gOpportunity As Act.Framework.Opportunities.Opportunity
    Private LogFile As Boolean
    Private q, u, v, y, z As Date

End Class
