<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogPrintv12
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.uiBtnClose = New System.Windows.Forms.Button
        Me.ListBoxContacts = New System.Windows.Forms.CheckedListBox
        Me.txtDocumentname = New System.Windows.Forms.TextBox
        Me.lblSubject = New System.Windows.Forms.Label
        Me.chkUnique = New System.Windows.Forms.CheckBox
        Me.btnSelectEmailTemplate = New System.Windows.Forms.Button
        Me.cboBefore = New System.Windows.Forms.ComboBox
        Me.cboAfter = New System.Windows.Forms.ComboBox
        Me.chkCreateHistory = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkAttach = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnCreate = New System.Windows.Forms.Button
        Me.listViewTemplates = New System.Windows.Forms.ListView
        Me.TemplateColumn = New System.Windows.Forms.ColumnHeader
        Me.LocationColumn = New System.Windows.Forms.ColumnHeader
        Me.btnAttachments = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnTemplates = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.ListBoxTemplates = New System.Windows.Forms.ListBox
        Me.chkAutoExpand = New System.Windows.Forms.CheckBox
        Me.btnDup = New System.Windows.Forms.Button
        Me.grpOptionsDocument = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.bntOptions = New System.Windows.Forms.Button
        Me.grpOptionsDocument.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnClose
        '
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnClose.Location = New System.Drawing.Point(16, 14)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClose.TabIndex = 2
        Me.uiBtnClose.Text = "&Close"
        '
        'ListBoxContacts
        '
        Me.ListBoxContacts.FormattingEnabled = True
        Me.ListBoxContacts.Location = New System.Drawing.Point(113, 62)
        Me.ListBoxContacts.Name = "ListBoxContacts"
        Me.ListBoxContacts.Size = New System.Drawing.Size(272, 68)
        Me.ListBoxContacts.TabIndex = 1
        '
        'txtDocumentname
        '
        Me.txtDocumentname.Location = New System.Drawing.Point(113, 36)
        Me.txtDocumentname.Name = "txtDocumentname"
        Me.txtDocumentname.Size = New System.Drawing.Size(272, 21)
        Me.txtDocumentname.TabIndex = 0
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.Location = New System.Drawing.Point(11, 38)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(98, 15)
        Me.lblSubject.TabIndex = 6
        Me.lblSubject.Text = "New Document :"
        '
        'chkUnique
        '
        Me.chkUnique.AutoSize = True
        Me.chkUnique.Checked = True
        Me.chkUnique.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUnique.Location = New System.Drawing.Point(57, 138)
        Me.chkUnique.Name = "chkUnique"
        Me.chkUnique.Size = New System.Drawing.Size(330, 19)
        Me.chkUnique.TabIndex = 140
        Me.chkUnique.Text = "Make a separate and unique document for each contact"
        Me.chkUnique.UseVisualStyleBackColor = True
        '
        'btnSelectEmailTemplate
        '
        Me.btnSelectEmailTemplate.Enabled = False
        Me.btnSelectEmailTemplate.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectEmailTemplate.Location = New System.Drawing.Point(322, 207)
        Me.btnSelectEmailTemplate.Name = "btnSelectEmailTemplate"
        Me.btnSelectEmailTemplate.Size = New System.Drawing.Size(23, 21)
        Me.btnSelectEmailTemplate.TabIndex = 139
        Me.btnSelectEmailTemplate.Text = "..."
        '
        'cboBefore
        '
        Me.cboBefore.BackColor = System.Drawing.Color.White
        Me.cboBefore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBefore.FormattingEnabled = True
        Me.cboBefore.Items.AddRange(New Object() {"No Conversion", "Convert to PDF", "Convert to DOC", "Convert to DOCX", "Convert to RTF"})
        Me.cboBefore.Location = New System.Drawing.Point(183, 182)
        Me.cboBefore.Name = "cboBefore"
        Me.cboBefore.Size = New System.Drawing.Size(135, 23)
        Me.cboBefore.TabIndex = 3
        Me.cboBefore.Tag = ""
        '
        'cboAfter
        '
        Me.cboAfter.BackColor = System.Drawing.Color.White
        Me.cboAfter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAfter.FormattingEnabled = True
        Me.cboAfter.Items.AddRange(New Object() {"No Action", "Open Document", "Email Document", "Print Document", "Fax Document"})
        Me.cboAfter.Location = New System.Drawing.Point(183, 206)
        Me.cboAfter.Name = "cboAfter"
        Me.cboAfter.Size = New System.Drawing.Size(135, 23)
        Me.cboAfter.TabIndex = 4
        Me.cboAfter.Tag = ""
        '
        'chkCreateHistory
        '
        Me.chkCreateHistory.AutoSize = True
        Me.chkCreateHistory.Location = New System.Drawing.Point(57, 234)
        Me.chkCreateHistory.Name = "chkCreateHistory"
        Me.chkCreateHistory.Size = New System.Drawing.Size(309, 19)
        Me.chkCreateHistory.TabIndex = 5
        Me.chkCreateHistory.Text = "Create a history this document was created/attached"
        Me.chkCreateHistory.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Select Contacts :"
        '
        'chkAttach
        '
        Me.chkAttach.AutoSize = True
        Me.chkAttach.Checked = True
        Me.chkAttach.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAttach.Location = New System.Drawing.Point(57, 161)
        Me.chkAttach.Name = "chkAttach"
        Me.chkAttach.Size = New System.Drawing.Size(219, 19)
        Me.chkAttach.TabIndex = 2
        Me.chkAttach.Text = "Attach new document to opportunity"
        Me.chkAttach.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(86, 211)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "After Attaching :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(77, 186)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 15)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Before Attaching :"
        '
        'btnCreate
        '
        Me.btnCreate.Enabled = False
        Me.btnCreate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCreate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreate.Location = New System.Drawing.Point(16, 57)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(100, 30)
        Me.btnCreate.TabIndex = 3
        Me.btnCreate.Text = "&Create"
        '
        'listViewTemplates
        '
        Me.listViewTemplates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TemplateColumn, Me.LocationColumn})
        Me.listViewTemplates.FullRowSelect = True
        Me.listViewTemplates.GridLines = True
        Me.listViewTemplates.HideSelection = False
        Me.listViewTemplates.Location = New System.Drawing.Point(19, 464)
        Me.listViewTemplates.MultiSelect = False
        Me.listViewTemplates.Name = "listViewTemplates"
        Me.listViewTemplates.ShowGroups = False
        Me.listViewTemplates.Size = New System.Drawing.Size(406, 147)
        Me.listViewTemplates.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.listViewTemplates.TabIndex = 129
        Me.listViewTemplates.UseCompatibleStateImageBehavior = False
        Me.listViewTemplates.View = System.Windows.Forms.View.Details
        '
        'TemplateColumn
        '
        Me.TemplateColumn.Text = "Template"
        Me.TemplateColumn.Width = 224
        '
        'LocationColumn
        '
        Me.LocationColumn.Text = "Location"
        Me.LocationColumn.Width = 800
        '
        'btnAttachments
        '
        Me.btnAttachments.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAttachments.Location = New System.Drawing.Point(15, 348)
        Me.btnAttachments.Name = "btnAttachments"
        Me.btnAttachments.Size = New System.Drawing.Size(100, 30)
        Me.btnAttachments.TabIndex = 133
        Me.btnAttachments.Text = "Attachments"
        Me.btnAttachments.UseVisualStyleBackColor = True
        Me.btnAttachments.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.Enabled = False
        Me.btnEdit.Location = New System.Drawing.Point(15, 560)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(100, 30)
        Me.btnEdit.TabIndex = 132
        Me.btnEdit.Text = "&Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(15, 469)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(100, 30)
        Me.btnAdd.TabIndex = 130
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Enabled = False
        Me.btnRemove.Location = New System.Drawing.Point(15, 530)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(100, 30)
        Me.btnRemove.TabIndex = 131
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
        'btnTemplates
        '
        Me.btnTemplates.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTemplates.Location = New System.Drawing.Point(15, 313)
        Me.btnTemplates.Name = "btnTemplates"
        Me.btnTemplates.Size = New System.Drawing.Size(100, 30)
        Me.btnTemplates.TabIndex = 4
        Me.btnTemplates.Text = "&Templates ->"
        Me.btnTemplates.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Select template :"
        '
        'ListBoxTemplates
        '
        Me.ListBoxTemplates.FormattingEnabled = True
        Me.ListBoxTemplates.ItemHeight = 15
        Me.ListBoxTemplates.Location = New System.Drawing.Point(109, 39)
        Me.ListBoxTemplates.Name = "ListBoxTemplates"
        Me.ListBoxTemplates.Size = New System.Drawing.Size(284, 64)
        Me.ListBoxTemplates.Sorted = True
        Me.ListBoxTemplates.TabIndex = 0
        '
        'chkAutoExpand
        '
        Me.chkAutoExpand.AutoSize = True
        Me.chkAutoExpand.Checked = True
        Me.chkAutoExpand.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoExpand.Location = New System.Drawing.Point(57, 114)
        Me.chkAutoExpand.Name = "chkAutoExpand"
        Me.chkAutoExpand.Size = New System.Drawing.Size(330, 19)
        Me.chkAutoExpand.TabIndex = 141
        Me.chkAutoExpand.Text = "Auto-expand the table on the template to fit all line items"
        Me.chkAutoExpand.UseVisualStyleBackColor = True
        '
        'btnDup
        '
        Me.btnDup.Enabled = False
        Me.btnDup.Location = New System.Drawing.Point(15, 499)
        Me.btnDup.Name = "btnDup"
        Me.btnDup.Size = New System.Drawing.Size(100, 30)
        Me.btnDup.TabIndex = 138
        Me.btnDup.Text = "&Duplicate"
        Me.btnDup.UseVisualStyleBackColor = True
        '
        'grpOptionsDocument
        '
        Me.grpOptionsDocument.BackColor = System.Drawing.Color.White
        Me.grpOptionsDocument.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.grpOptionsDocument.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.grpOptionsDocument.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.grpOptionsDocument.Controls.Add(Me.listViewTemplates)
        Me.grpOptionsDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOptionsDocument.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOptionsDocument.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionsDocument.Margin = New System.Windows.Forms.Padding(0)
        Me.grpOptionsDocument.Name = "grpOptionsDocument"
        Me.grpOptionsDocument.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.grpOptionsDocument.PanelHelpURL = "http://help.example/help.aspx"
        Me.grpOptionsDocument.PanelShowHelp = False
        Me.grpOptionsDocument.PanelShowVideo = False
        Me.grpOptionsDocument.PanelTitle = "Print Documents"
        Me.grpOptionsDocument.PanelTooltip = "Use this button to open the help video"
        Me.grpOptionsDocument.Size = New System.Drawing.Size(447, 452)
        Me.grpOptionsDocument.TabIndex = 164
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.chkUnique)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.txtDocumentname)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.btnSelectEmailTemplate)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.chkAttach)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label3)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboBefore)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.ListBoxContacts)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label4)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.chkCreateHistory)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboAfter)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.lblSubject)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(20, 44)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Document Options"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(405, 260)
        Me.UsrPanelUrlGallanex1.TabIndex = 165
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.ListBoxTemplates)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkAutoExpand)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(20, 302)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Templates"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(405, 138)
        Me.UsrPanelUrlGallanex2.TabIndex = 165
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.bntOptions)
        Me.Panel1.Controls.Add(Me.uiBtnClose)
        Me.Panel1.Controls.Add(Me.btnCreate)
        Me.Panel1.Controls.Add(Me.btnRemove)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnDup)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnTemplates)
        Me.Panel1.Controls.Add(Me.btnAttachments)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(447, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(127, 452)
        Me.Panel1.TabIndex = 166
        '
        'bntOptions
        '
        Me.bntOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bntOptions.Location = New System.Drawing.Point(15, 407)
        Me.bntOptions.Name = "bntOptions"
        Me.bntOptions.Size = New System.Drawing.Size(100, 30)
        Me.bntOptions.TabIndex = 139
        Me.bntOptions.Text = "Options"
        Me.bntOptions.UseVisualStyleBackColor = True
        '
        'frmDialogPrintv12
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 452)
        Me.Controls.Add(Me.grpOptionsDocument)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDialogPrintv12"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Document(s)"
        Me.grpOptionsDocument.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnClose As System.Windows.Forms.Button
    Friend WithEvents ListBoxContacts As System.Windows.Forms.CheckedListBox
    Friend WithEvents txtDocumentname As System.Windows.Forms.TextBox
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents listViewTemplates As System.Windows.Forms.ListView
    Friend WithEvents TemplateColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents LocationColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAttachments As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkAttach As System.Windows.Forms.CheckBox
    Friend WithEvents btnTemplates As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBoxTemplates As System.Windows.Forms.ListBox
    Friend WithEvents btnDup As System.Windows.Forms.Button
    Friend WithEvents chkCreateHistory As System.Windows.Forms.CheckBox
    Friend WithEvents cboAfter As System.Windows.Forms.ComboBox
    Friend WithEvents cboBefore As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSelectEmailTemplate As System.Windows.Forms.Button
    Friend WithEvents chkUnique As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoExpand As System.Windows.Forms.CheckBox
    Friend WithEvents grpOptionsDocument As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents bntOptions As System.Windows.Forms.Button
End Class
