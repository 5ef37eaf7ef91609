<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogPrintv12
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialogPrintv12))
        Me.uiBtnClose = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.ListBoxContacts = New System.Windows.Forms.CheckedListBox()
        Me.txtDocumentname = New System.Windows.Forms.TextBox()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.chkUnique = New DevExpress.XtraEditors.CheckEdit()
        Me.btnSelectEmailTemplate = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.cboBefore = New System.Windows.Forms.ComboBox()
        Me.cboAfter = New System.Windows.Forms.ComboBox()
        Me.chkCreateHistory = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAttach = New DevExpress.XtraEditors.CheckEdit()
        Me.btnCreate = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.chkAutoExpand = New DevExpress.XtraEditors.CheckEdit()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.bntOptions = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.pnlOptions = New DevExpress.XtraEditors.GroupControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstTemplates = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlTemplates = New DevExpress.XtraEditors.GroupControl()
        Me.uiBtnNew = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnDuplicate = New DevExpress.XtraEditors.DropDownButton()
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.UiBtnModify = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnAddTemplate = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnRemove = New DevExpress.XtraEditors.DropDownButton()
        Me.imgListBoxes = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.chkUnique.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreateHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAttach.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoExpand.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pnlOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptions.SuspendLayout()
        CType(Me.lstTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTemplates.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 501)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(569, 65)
        Me.pnlBottonMaster.Visible = False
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
        Me.ListBoxContacts.Location = New System.Drawing.Point(15, 69)
        Me.ListBoxContacts.Name = "ListBoxContacts"
        Me.ListBoxContacts.Size = New System.Drawing.Size(300, 68)
        Me.ListBoxContacts.TabIndex = 1
        '
        'txtDocumentname
        '
        Me.txtDocumentname.Location = New System.Drawing.Point(15, 35)
        Me.txtDocumentname.Name = "txtDocumentname"
        Me.txtDocumentname.Size = New System.Drawing.Size(300, 21)
        Me.txtDocumentname.TabIndex = 0
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.BackColor = System.Drawing.Color.Transparent
        Me.lblSubject.Location = New System.Drawing.Point(320, 38)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(85, 13)
        Me.lblSubject.TabIndex = 6
        Me.lblSubject.Text = "Document Name"
        '
        'chkUnique
        '
        Me.chkUnique.EditValue = True
        Me.chkUnique.Location = New System.Drawing.Point(15, 149)
        Me.chkUnique.Name = "chkUnique"
        Me.chkUnique.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUnique.Properties.Appearance.Options.UseBackColor = True
        Me.chkUnique.Properties.Caption = "Make a separate and unique document for each contact"
        Me.chkUnique.Size = New System.Drawing.Size(294, 20)
        Me.chkUnique.TabIndex = 140
        '
        'btnSelectEmailTemplate
        '
        Me.btnSelectEmailTemplate.Enabled = False
        Me.btnSelectEmailTemplate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSelectEmailTemplate.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectEmailTemplate.Location = New System.Drawing.Point(252, 196)
        Me.btnSelectEmailTemplate.Name = "btnSelectEmailTemplate"
        Me.btnSelectEmailTemplate.Size = New System.Drawing.Size(157, 45)
        Me.btnSelectEmailTemplate.TabIndex = 139
        Me.btnSelectEmailTemplate.Text = "..."
        '
        'cboBefore
        '
        Me.cboBefore.BackColor = System.Drawing.Color.White
        Me.cboBefore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBefore.FormattingEnabled = True
        Me.cboBefore.Items.AddRange(New Object() {"Same As template", "Convert to PDF", "Convert to DOC", "Convert to RTF", "Convert to Email", "Convert to Word.PDF"})
        Me.cboBefore.Location = New System.Drawing.Point(113, 220)
        Me.cboBefore.Name = "cboBefore"
        Me.cboBefore.Size = New System.Drawing.Size(135, 21)
        Me.cboBefore.TabIndex = 3
        Me.cboBefore.Tag = ""
        '
        'cboAfter
        '
        Me.cboAfter.BackColor = System.Drawing.Color.White
        Me.cboAfter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAfter.FormattingEnabled = True
        Me.cboAfter.Items.AddRange(New Object() {"No Action", "Open document", "Email as attachment", "Email as body", "Print Document", "Fax Document"})
        Me.cboAfter.Location = New System.Drawing.Point(113, 196)
        Me.cboAfter.Name = "cboAfter"
        Me.cboAfter.Size = New System.Drawing.Size(135, 21)
        Me.cboAfter.TabIndex = 4
        Me.cboAfter.Tag = ""
        '
        'chkCreateHistory
        '
        Me.chkCreateHistory.Location = New System.Drawing.Point(15, 251)
        Me.chkCreateHistory.Name = "chkCreateHistory"
        Me.chkCreateHistory.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateHistory.Properties.Appearance.Options.UseBackColor = True
        Me.chkCreateHistory.Properties.Caption = "Create a history this document was created/attached"
        Me.chkCreateHistory.Size = New System.Drawing.Size(283, 20)
        Me.chkCreateHistory.TabIndex = 5
        '
        'chkAttach
        '
        Me.chkAttach.EditValue = True
        Me.chkAttach.Location = New System.Drawing.Point(15, 171)
        Me.chkAttach.Name = "chkAttach"
        Me.chkAttach.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAttach.Properties.Appearance.Options.UseBackColor = True
        Me.chkAttach.Properties.Caption = "Attach new document to opportunity"
        Me.chkAttach.Size = New System.Drawing.Size(203, 20)
        Me.chkAttach.TabIndex = 2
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
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'chkAutoExpand
        '
        Me.chkAutoExpand.EditValue = True
        Me.chkAutoExpand.Location = New System.Drawing.Point(15, 274)
        Me.chkAutoExpand.Name = "chkAutoExpand"
        Me.chkAutoExpand.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoExpand.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoExpand.Properties.Caption = "Auto-expand the table on the template to fit all line items"
        Me.chkAutoExpand.Size = New System.Drawing.Size(300, 20)
        Me.chkAutoExpand.TabIndex = 141
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.bntOptions)
        Me.Panel1.Controls.Add(Me.uiBtnClose)
        Me.Panel1.Controls.Add(Me.btnCreate)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(442, 55)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(127, 446)
        Me.Panel1.TabIndex = 166
        '
        'bntOptions
        '
        Me.bntOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bntOptions.Location = New System.Drawing.Point(15, 522)
        Me.bntOptions.Name = "bntOptions"
        Me.bntOptions.Size = New System.Drawing.Size(100, 30)
        Me.bntOptions.TabIndex = 139
        Me.bntOptions.Text = "Options"
        Me.bntOptions.UseVisualStyleBackColor = True
        '
        'pnlOptions
        '
        Me.pnlOptions.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlOptions.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlOptions.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlOptions.Appearance.Options.UseBackColor = True
        Me.pnlOptions.Appearance.Options.UseBorderColor = True
        Me.pnlOptions.Controls.Add(Me.Label1)
        Me.pnlOptions.Controls.Add(Me.Label2)
        Me.pnlOptions.Controls.Add(Me.chkUnique)
        Me.pnlOptions.Controls.Add(Me.chkAutoExpand)
        Me.pnlOptions.Controls.Add(Me.txtDocumentname)
        Me.pnlOptions.Controls.Add(Me.btnSelectEmailTemplate)
        Me.pnlOptions.Controls.Add(Me.lblSubject)
        Me.pnlOptions.Controls.Add(Me.chkAttach)
        Me.pnlOptions.Controls.Add(Me.cboAfter)
        Me.pnlOptions.Controls.Add(Me.chkCreateHistory)
        Me.pnlOptions.Controls.Add(Me.cboBefore)
        Me.pnlOptions.Controls.Add(Me.ListBoxContacts)
        Me.pnlOptions.Location = New System.Drawing.Point(14, 14)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(427, 307)
        Me.pnlOptions.TabIndex = 170
        Me.pnlOptions.Text = "Document Options"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(65, 224)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 142
        Me.Label1.Text = "Format:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(32, 201)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 143
        Me.Label2.Text = "Action to take:"
        '
        'lstTemplates
        '
        Me.lstTemplates.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lstTemplates.ImageList = Me.ImageList1
        Me.lstTemplates.Location = New System.Drawing.Point(15, 35)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(261, 173)
        Me.lstTemplates.TabIndex = 176
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tb_Word.png")
        '
        'pnlTemplates
        '
        Me.pnlTemplates.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlTemplates.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlTemplates.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlTemplates.Appearance.Options.UseBackColor = True
        Me.pnlTemplates.Appearance.Options.UseBorderColor = True
        Me.pnlTemplates.Controls.Add(Me.lstTemplates)
        Me.pnlTemplates.Controls.Add(Me.uiBtnNew)
        Me.pnlTemplates.Controls.Add(Me.uiBtnDuplicate)
        Me.pnlTemplates.Controls.Add(Me.UiBtnModify)
        Me.pnlTemplates.Controls.Add(Me.uiBtnAddTemplate)
        Me.pnlTemplates.Controls.Add(Me.uiBtnRemove)
        Me.pnlTemplates.Location = New System.Drawing.Point(14, 327)
        Me.pnlTemplates.Name = "pnlTemplates"
        Me.pnlTemplates.Size = New System.Drawing.Size(427, 225)
        Me.pnlTemplates.TabIndex = 171
        Me.pnlTemplates.Text = "Select Your Template"
        '
        'uiBtnNew
        '
        Me.uiBtnNew.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnNew.ImageOptions.ImageIndex = 0
        Me.uiBtnNew.ImageOptions.ImageList = Me.ImageList1
        Me.uiBtnNew.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.uiBtnNew.Location = New System.Drawing.Point(289, 71)
        Me.uiBtnNew.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnNew.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnNew.Name = "uiBtnNew"
        Me.uiBtnNew.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnNew.Size = New System.Drawing.Size(120, 30)
        Me.uiBtnNew.TabIndex = 140
        Me.uiBtnNew.Text = "New Template"
        '
        'uiBtnDuplicate
        '
        Me.uiBtnDuplicate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnDuplicate.ImageOptions.ImageIndex = 3
        Me.uiBtnDuplicate.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnDuplicate.Location = New System.Drawing.Point(289, 179)
        Me.uiBtnDuplicate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDuplicate.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnDuplicate.Name = "uiBtnDuplicate"
        Me.uiBtnDuplicate.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDuplicate.Size = New System.Drawing.Size(120, 30)
        Me.uiBtnDuplicate.TabIndex = 175
        Me.uiBtnDuplicate.Text = "Duplicate Template"
        '
        'imgButtons
        '
        Me.imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.imgButtons.Images.SetKeyName(0, "tb_New.png")
        Me.imgButtons.Images.SetKeyName(1, "tb_Edit.png")
        Me.imgButtons.Images.SetKeyName(2, "tb_Delete.png")
        Me.imgButtons.Images.SetKeyName(3, "tb_Duplicate.png")
        Me.imgButtons.Images.SetKeyName(4, "tb_checkMark.png")
        Me.imgButtons.Images.SetKeyName(5, "tb_lock_go.png")
        Me.imgButtons.Images.SetKeyName(6, "tb_Pivot.png")
        Me.imgButtons.Images.SetKeyName(7, "tb_Chart.png")
        '
        'UiBtnModify
        '
        Me.UiBtnModify.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.UiBtnModify.ImageOptions.ImageIndex = 1
        Me.UiBtnModify.ImageOptions.ImageList = Me.imgButtons
        Me.UiBtnModify.Location = New System.Drawing.Point(289, 107)
        Me.UiBtnModify.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UiBtnModify.LookAndFeel.UseWindowsXPTheme = True
        Me.UiBtnModify.Name = "UiBtnModify"
        Me.UiBtnModify.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnModify.Size = New System.Drawing.Size(120, 30)
        Me.UiBtnModify.TabIndex = 173
        Me.UiBtnModify.Text = "Edit Template"
        '
        'uiBtnAddTemplate
        '
        Me.uiBtnAddTemplate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnAddTemplate.ImageOptions.ImageIndex = 0
        Me.uiBtnAddTemplate.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnAddTemplate.Location = New System.Drawing.Point(289, 35)
        Me.uiBtnAddTemplate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnAddTemplate.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnAddTemplate.Name = "uiBtnAddTemplate"
        Me.uiBtnAddTemplate.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAddTemplate.Size = New System.Drawing.Size(120, 30)
        Me.uiBtnAddTemplate.TabIndex = 172
        Me.uiBtnAddTemplate.Text = "Add Template"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnRemove.ImageOptions.ImageIndex = 2
        Me.uiBtnRemove.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnRemove.Location = New System.Drawing.Point(289, 143)
        Me.uiBtnRemove.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnRemove.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnRemove.Size = New System.Drawing.Size(120, 30)
        Me.uiBtnRemove.TabIndex = 174
        Me.uiBtnRemove.Text = "Remove Template"
        '
        'imgListBoxes
        '
        Me.imgListBoxes.ImageStream = CType(resources.GetObject("imgListBoxes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListBoxes.TransparentColor = System.Drawing.Color.Magenta
        Me.imgListBoxes.Images.SetKeyName(0, "tb_Fields.png")
        Me.imgListBoxes.Images.SetKeyName(1, "tb_DataForm.png")
        Me.imgListBoxes.Images.SetKeyName(2, "tb_DataFormChecked.png")
        Me.imgListBoxes.Images.SetKeyName(3, "tb_Chart.png")
        Me.imgListBoxes.Images.SetKeyName(4, "tb_Pivot.png")
        '
        'frmDialogPrintv12
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 566)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.pnlTemplates)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmDialogPrintv12"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Document(s)"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.pnlTemplates, 0)
        Me.Controls.SetChildIndex(Me.pnlOptions, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        CType(Me.chkUnique.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreateHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAttach.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoExpand.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pnlOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlOptions.PerformLayout()
        CType(Me.lstTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTemplates.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnClose As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents ListBoxContacts As System.Windows.Forms.CheckedListBox
    Friend WithEvents txtDocumentname As System.Windows.Forms.TextBox
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents btnCreate As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkAttach As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCreateHistory As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboAfter As System.Windows.Forms.ComboBox
    Friend WithEvents cboBefore As System.Windows.Forms.ComboBox
    Friend WithEvents btnSelectEmailTemplate As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents chkUnique As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAutoExpand As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents bntOptions As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents pnlOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlTemplates As DevExpress.XtraEditors.GroupControl
    Friend WithEvents imgListBoxes As System.Windows.Forms.ImageList
    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnDuplicate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnModify As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnAddTemplate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemove As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lstTemplates As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnNew As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
