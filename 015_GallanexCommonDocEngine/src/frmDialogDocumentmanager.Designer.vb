<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogDocumentmanager
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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
    Friend WithEvents btnDup As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnDup = New System.Windows.Forms.Button
        Me.btnAttachments = New System.Windows.Forms.Button
        Me.LocationColumn = New System.Windows.Forms.ColumnHeader
        Me.btnEdit = New System.Windows.Forms.Button
        Me.TemplateColumn = New System.Windows.Forms.ColumnHeader
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.chkAutoExpand = New DevExpress.XtraEditors.CheckEdit
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ListBoxTemplates = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnTemplates = New System.Windows.Forms.Button
        Me.listViewTemplates = New System.Windows.Forms.ListView
        Me.chkUnique = New DevExpress.XtraEditors.CheckEdit
        Me.btnCreate = New System.Windows.Forms.Button
        Me.btnSelectEmailTemplate = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboBefore = New Gallanex.Common.Classes.CustomControls.ComboBoxGallanex
        Me.cboAfter = New Gallanex.Common.Classes.CustomControls.ComboBoxGallanex
        Me.chkCreateHistory = New DevExpress.XtraEditors.CheckEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkAttach = New DevExpress.XtraEditors.CheckEdit
        Me.ListBoxContacts = New System.Windows.Forms.CheckedListBox
        Me.txtDocumentname = New System.Windows.Forms.TextBox
        Me.lblSubject = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.uiBtnClose = New System.Windows.Forms.Button
        CType(Me.chkAutoExpand.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.chkUnique.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkCreateHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAttach.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnDup
        '
        Me.btnDup.Enabled = False
        Me.btnDup.Location = New System.Drawing.Point(431, 456)
        Me.btnDup.Name = "btnDup"
        Me.btnDup.Size = New System.Drawing.Size(100, 30)
        Me.btnDup.TabIndex = 149
        Me.btnDup.Text = "&Duplicate"
        Me.btnDup.UseVisualStyleBackColor = True
        '
        'btnAttachments
        '
        Me.btnAttachments.Location = New System.Drawing.Point(431, 335)
        Me.btnAttachments.Name = "btnAttachments"
        Me.btnAttachments.Size = New System.Drawing.Size(100, 30)
        Me.btnAttachments.TabIndex = 148
        Me.btnAttachments.Text = "Attachments"
        Me.btnAttachments.UseVisualStyleBackColor = True
        Me.btnAttachments.Visible = False
        '
        'LocationColumn
        '
        Me.LocationColumn.Text = "Location"
        Me.LocationColumn.Width = 800
        '
        'btnEdit
        '
        Me.btnEdit.Enabled = False
        Me.btnEdit.Location = New System.Drawing.Point(431, 517)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(100, 30)
        Me.btnEdit.TabIndex = 147
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'TemplateColumn
        '
        Me.TemplateColumn.Text = "Template"
        Me.TemplateColumn.Width = 224
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(431, 426)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(100, 30)
        Me.btnAdd.TabIndex = 145
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Enabled = False
        Me.btnRemove.Location = New System.Drawing.Point(431, 487)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(100, 30)
        Me.btnRemove.TabIndex = 146
        Me.btnRemove.Text = "&Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'chkAutoExpand
        '
        Me.chkAutoExpand.EditValue = True
        Me.chkAutoExpand.Location = New System.Drawing.Point(103, 90)
        Me.chkAutoExpand.Name = "chkAutoExpand"
        Me.chkAutoExpand.Properties.Caption = "Auto-expand the table on the template to fit all line items"
        Me.chkAutoExpand.Size = New System.Drawing.Size(288, 19)
        Me.chkAutoExpand.TabIndex = 141
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkAutoExpand)
        Me.GroupBox2.Controls.Add(Me.ListBoxTemplates)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(11, 274)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(410, 114)
        Me.GroupBox2.TabIndex = 140
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Templates"
        '
        'ListBoxTemplates
        '
        Me.ListBoxTemplates.FormattingEnabled = True
        Me.ListBoxTemplates.Location = New System.Drawing.Point(104, 15)
        Me.ListBoxTemplates.Name = "ListBoxTemplates"
        Me.ListBoxTemplates.Size = New System.Drawing.Size(296, 69)
        Me.ListBoxTemplates.Sorted = True
        Me.ListBoxTemplates.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "From this template :"
        '
        'btnTemplates
        '
        Me.btnTemplates.Location = New System.Drawing.Point(431, 300)
        Me.btnTemplates.Name = "btnTemplates"
        Me.btnTemplates.Size = New System.Drawing.Size(100, 30)
        Me.btnTemplates.TabIndex = 143
        Me.btnTemplates.Text = "&Templates ->"
        Me.btnTemplates.UseVisualStyleBackColor = True
        '
        'listViewTemplates
        '
        Me.listViewTemplates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TemplateColumn, Me.LocationColumn})
        Me.listViewTemplates.FullRowSelect = True
        Me.listViewTemplates.GridLines = True
        Me.listViewTemplates.HideSelection = False
        Me.listViewTemplates.Location = New System.Drawing.Point(10, 426)
        Me.listViewTemplates.MultiSelect = False
        Me.listViewTemplates.Name = "listViewTemplates"
        Me.listViewTemplates.ShowGroups = False
        Me.listViewTemplates.Size = New System.Drawing.Size(406, 147)
        Me.listViewTemplates.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.listViewTemplates.TabIndex = 144
        Me.listViewTemplates.UseCompatibleStateImageBehavior = False
        Me.listViewTemplates.View = System.Windows.Forms.View.Details
        '
        'chkUnique
        '
        Me.chkUnique.EditValue = True
        Me.chkUnique.Location = New System.Drawing.Point(104, 136)
        Me.chkUnique.Name = "chkUnique"
        Me.chkUnique.Properties.Caption = "Make a separate and unique document for each contact"
        Me.chkUnique.Size = New System.Drawing.Size(293, 19)
        Me.chkUnique.TabIndex = 140
        '
        'btnCreate
        '
        Me.btnCreate.Enabled = False
        Me.btnCreate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreate.Location = New System.Drawing.Point(432, 49)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(100, 30)
        Me.btnCreate.TabIndex = 142
        Me.btnCreate.Text = "&Create"
        '
        'btnSelectEmailTemplate
        '
        Me.btnSelectEmailTemplate.Enabled = False
        Me.btnSelectEmailTemplate.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectEmailTemplate.Location = New System.Drawing.Point(379, 199)
        Me.btnSelectEmailTemplate.Name = "btnSelectEmailTemplate"
        Me.btnSelectEmailTemplate.Size = New System.Drawing.Size(23, 21)
        Me.btnSelectEmailTemplate.TabIndex = 139
        Me.btnSelectEmailTemplate.Text = "..."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkUnique)
        Me.GroupBox1.Controls.Add(Me.btnSelectEmailTemplate)
        Me.GroupBox1.Controls.Add(Me.cboBefore)
        Me.GroupBox1.Controls.Add(Me.cboAfter)
        Me.GroupBox1.Controls.Add(Me.chkCreateHistory)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkAttach)
        Me.GroupBox1.Controls.Add(Me.ListBoxContacts)
        Me.GroupBox1.Controls.Add(Me.txtDocumentname)
        Me.GroupBox1.Controls.Add(Me.lblSubject)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(410, 256)
        Me.GroupBox1.TabIndex = 139
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Document Options"
        '
        'cboBefore
        '
        Me.cboBefore.ACTBindable = True
        Me.cboBefore.ACTField = Nothing
        Me.cboBefore.ACTFieldDescriptor = Nothing
        Me.cboBefore.ACTFieldType = CType(1, Act.Framework.Database.FieldDataType)
        Me.cboBefore.ACTisRemovable = "True"
        Me.cboBefore.ACTPropertyName = "Value"
        Me.cboBefore.ACTSecurity = ""
        Me.cboBefore.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboBefore.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBefore.BackColor = System.Drawing.Color.White
        Me.cboBefore.CascadeField = ""
        Me.cboBefore.CheckOnClick = True
        Me.cboBefore.DisplayMember = "DisplayName"
        Me.cboBefore.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cboBefore.DropDownHeight = 1
        Me.cboBefore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBefore.EntityBindingSource = Nothing
        Me.cboBefore.EntityBitMap = Nothing
        Me.cboBefore.EntityDescriptor = Nothing
        Me.cboBefore.EntityIcon = Nothing
        Me.cboBefore.EntityList = Nothing
        Me.cboBefore.EntityManager = Nothing
        Me.cboBefore.EntityName = ""
        Me.cboBefore.FieldDescriptor = Nothing
        Me.cboBefore.FormattingEnabled = True
        Me.cboBefore.HostFramework = Nothing
        Me.cboBefore.IntegralHeight = False
        Me.cboBefore.intListType = Gallanex.Common.Classes.CustomControls.ComboBoxMultiSelect.ListType.Undefined
        Me.cboBefore.isEnabled = True
        Me.cboBefore.IsReadOnly = False
        Me.cboBefore.isVisible = True
        Me.cboBefore.Items.AddRange(New Object() {"No Conversion", "Convert to PDF", "Convert to DOC", "Convert to RTF"})
        Me.cboBefore.Location = New System.Drawing.Point(235, 178)
        Me.cboBefore.MaxDropDownItems = 12
        Me.cboBefore.Name = "cboBefore"
        Me.cboBefore.Size = New System.Drawing.Size(143, 22)
        Me.cboBefore.TabControlName = ""
        Me.cboBefore.TabControlShowTabs = "True"
        Me.cboBefore.TabIndex = 3
        Me.cboBefore.Tag = ""
        Me.cboBefore.Tooltip = ""
        Me.cboBefore.Value = ""
        Me.cboBefore.ValueDecimal = 0
        Me.cboBefore.ValueMember = "Value"
        Me.cboBefore.ValueNumber = 0
        Me.cboBefore.ValueSeparator = "; "
        '
        'cboAfter
        '
        Me.cboAfter.ACTBindable = True
        Me.cboAfter.ACTField = Nothing
        Me.cboAfter.ACTFieldDescriptor = Nothing
        Me.cboAfter.ACTFieldType = CType(1, Act.Framework.Database.FieldDataType)
        Me.cboAfter.ACTisRemovable = "True"
        Me.cboAfter.ACTPropertyName = "Value"
        Me.cboAfter.ACTSecurity = ""
        Me.cboAfter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAfter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAfter.BackColor = System.Drawing.Color.White
        Me.cboAfter.CascadeField = ""
        Me.cboAfter.CheckOnClick = True
        Me.cboAfter.DisplayMember = "DisplayName"
        Me.cboAfter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cboAfter.DropDownHeight = 1
        Me.cboAfter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAfter.EntityBindingSource = Nothing
        Me.cboAfter.EntityBitMap = Nothing
        Me.cboAfter.EntityDescriptor = Nothing
        Me.cboAfter.EntityIcon = Nothing
        Me.cboAfter.EntityList = Nothing
        Me.cboAfter.EntityManager = Nothing
        Me.cboAfter.EntityName = ""
        Me.cboAfter.FieldDescriptor = Nothing
        Me.cboAfter.FormattingEnabled = True
        Me.cboAfter.HostFramework = Nothing
        Me.cboAfter.IntegralHeight = False
        Me.cboAfter.intListType = Gallanex.Common.Classes.CustomControls.ComboBoxMultiSelect.ListType.Undefined
        Me.cboAfter.isEnabled = True
        Me.cboAfter.IsReadOnly = False
        Me.cboAfter.isVisible = True
        Me.cboAfter.Items.AddRange(New Object() {"No Action", "Open document", "Email document"})
        Me.cboAfter.Location = New System.Drawing.Point(235, 198)
        Me.cboAfter.MaxDropDownItems = 12
        Me.cboAfter.Name = "cboAfter"
        Me.cboAfter.Size = New System.Drawing.Size(143, 22)
        Me.cboAfter.TabControlName = ""
        Me.cboAfter.TabControlShowTabs = "True"
        Me.cboAfter.TabIndex = 4
        Me.cboAfter.Tag = ""
        Me.cboAfter.Tooltip = ""
        Me.cboAfter.Value = ""
        Me.cboAfter.ValueDecimal = 0
        Me.cboAfter.ValueMember = "Value"
        Me.cboAfter.ValueNumber = 0
        Me.cboAfter.ValueSeparator = "; "
        '
        'chkCreateHistory
        '
        Me.chkCreateHistory.EditValue = True
        Me.chkCreateHistory.Location = New System.Drawing.Point(104, 224)
        Me.chkCreateHistory.Name = "chkCreateHistory"
        Me.chkCreateHistory.Properties.Caption = "Create a history this document was created/attached"
        Me.chkCreateHistory.Size = New System.Drawing.Size(276, 19)
        Me.chkCreateHistory.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Select Contacts :"
        '
        'chkAttach
        '
        Me.chkAttach.EditValue = True
        Me.chkAttach.Location = New System.Drawing.Point(104, 160)
        Me.chkAttach.Name = "chkAttach"
        Me.chkAttach.Properties.Caption = "Attach new document to contact(s)"
        Me.chkAttach.Size = New System.Drawing.Size(192, 19)
        Me.chkAttach.TabIndex = 2
        '
        'ListBoxContacts
        '
        Me.ListBoxContacts.FormattingEnabled = True
        Me.ListBoxContacts.Location = New System.Drawing.Point(104, 49)
        Me.ListBoxContacts.Name = "ListBoxContacts"
        Me.ListBoxContacts.Size = New System.Drawing.Size(295, 68)
        Me.ListBoxContacts.TabIndex = 1
        '
        'txtDocumentname
        '
        Me.txtDocumentname.Location = New System.Drawing.Point(104, 23)
        Me.txtDocumentname.Name = "txtDocumentname"
        Me.txtDocumentname.Size = New System.Drawing.Size(295, 21)
        Me.txtDocumentname.TabIndex = 0
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.Location = New System.Drawing.Point(15, 26)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(86, 13)
        Me.lblSubject.TabIndex = 6
        Me.lblSubject.Text = "New Document :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(152, 203)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "After Attaching :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(143, 182)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Before Attaching :"
        '
        'uiBtnClose
        '
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnClose.Location = New System.Drawing.Point(432, 16)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClose.TabIndex = 141
        Me.uiBtnClose.Text = "&Close"
        '
        'frmDialogDocumentmanager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(555, 580)
        Me.Controls.Add(Me.btnDup)
        Me.Controls.Add(Me.btnAttachments)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnTemplates)
        Me.Controls.Add(Me.listViewTemplates)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.uiBtnClose)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDialogDocumentmanager"
        Me.ShowInTaskbar = False
        Me.Text = "Document Manager"
        CType(Me.chkAutoExpand.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.chkUnique.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.chkCreateHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAttach.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAttachments As System.Windows.Forms.Button
    Friend WithEvents LocationColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents TemplateColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkAutoExpand As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBoxTemplates As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnTemplates As System.Windows.Forms.Button
    Friend WithEvents listViewTemplates As System.Windows.Forms.ListView
    Friend WithEvents chkUnique As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents btnSelectEmailTemplate As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboBefore As Gallanex.Common.Classes.CustomControls.ComboBoxGallanex
    Friend WithEvents cboAfter As Gallanex.Common.Classes.CustomControls.ComboBoxGallanex
    Friend WithEvents chkCreateHistory As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkAttach As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ListBoxContacts As System.Windows.Forms.CheckedListBox
    Friend WithEvents txtDocumentname As System.Windows.Forms.TextBox
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uiBtnClose As System.Windows.Forms.Button
End Class
