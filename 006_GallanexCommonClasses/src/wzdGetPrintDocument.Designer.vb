Imports System.Windows.Forms
Imports System.ComponentModel
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.CustomControls
Imports DevExpress.XtraEditors.Controls
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Globals
Imports Act.Framework.MutableEntities
Imports Act.Framework.ComponentModel
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports Gallanex.Common.DocEngine.Reports
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.UI.ImpactControls


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdGetPrintDocument
    Inherits CustomControls.FormGallanex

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem13 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem14 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.lstTemplates = New System.Windows.Forms.ListBox()
        Me.chkPreviewEmail = New DevExpress.XtraEditors.CheckEdit()
        Me.cboBefore = New Janus.Windows.EditControls.UIComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboAfter = New Janus.Windows.EditControls.UIComboBox()
        Me.btnSelectEmailTemplate = New Janus.Windows.EditControls.UIButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnImageRemove = New iButton()
        Me.uiBtnDesign = New DevExpress.XtraEditors.DropDownButton()
        Me.btnImage = New iButton()
        Me.txtButtonText = New TextBoxRounded()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboDocEntityName = New Janus.Windows.EditControls.UIComboBox()
        Me.chkDocNameUseField = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDocNameAppendDate = New DevExpress.XtraEditors.CheckEdit()
        Me.cboDocEntityField = New Janus.Windows.EditControls.UIComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboRunReportMode = New Janus.Windows.EditControls.UIComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CboType = New Janus.Windows.EditControls.UIComboBox()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.chkPreviewEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocNameUseField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocNameAppendDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.btnSave)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 463)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(427, 65)
        '
        'lstTemplates
        '
        Me.lstTemplates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTemplates.FormattingEnabled = True
        Me.lstTemplates.Location = New System.Drawing.Point(99, 130)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(302, 121)
        Me.lstTemplates.TabIndex = 0
        '
        'chkPreviewEmail
        '
        Me.chkPreviewEmail.EditValue = True
        Me.chkPreviewEmail.Location = New System.Drawing.Point(237, 394)
        Me.chkPreviewEmail.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkPreviewEmail.Name = "chkPreviewEmail"
        Me.chkPreviewEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPreviewEmail.Properties.Appearance.Options.UseBackColor = True
        Me.chkPreviewEmail.Properties.Caption = "Preview email before sending"
        Me.chkPreviewEmail.Size = New System.Drawing.Size(179, 20)
        Me.chkPreviewEmail.TabIndex = 6
        Me.chkPreviewEmail.Visible = False
        '
        'cboBefore
        '
        Me.cboBefore.BackColor = System.Drawing.Color.White
        Me.cboBefore.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "Same As template"
        UiComboBoxItem1.Value = "Same As template"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "Convert to PDF"
        UiComboBoxItem2.Value = "Convert to PDF"
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = "Convert to DOC"
        UiComboBoxItem3.Value = "Convert to DOC"
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = "Convert to RTF"
        UiComboBoxItem4.Value = "Convert to RTF"
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "Convert to Email"
        UiComboBoxItem5.Value = "Convert to Email"
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "Convert to Word.PDF"
        UiComboBoxItem6.Value = "Convert to Word.PDF"
        Me.cboBefore.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2, UiComboBoxItem3, UiComboBoxItem4, UiComboBoxItem5, UiComboBoxItem6})
        Me.cboBefore.Location = New System.Drawing.Point(99, 425)
        Me.cboBefore.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboBefore.Name = "cboBefore"
        Me.cboBefore.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.cboBefore.Size = New System.Drawing.Size(127, 21)
        Me.cboBefore.TabIndex = 6
        Me.cboBefore.Tag = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(49, 430)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 156
        Me.Label3.Text = "Format:"
        '
        'cboAfter
        '
        Me.cboAfter.BackColor = System.Drawing.Color.White
        Me.cboAfter.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem7.FormatStyle.Alpha = 0
        UiComboBoxItem7.IsSeparator = False
        UiComboBoxItem7.Text = "No Action"
        UiComboBoxItem7.Value = "No Action"
        UiComboBoxItem8.FormatStyle.Alpha = 0
        UiComboBoxItem8.IsSeparator = False
        UiComboBoxItem8.Text = "Open document"
        UiComboBoxItem8.Value = "Open document"
        UiComboBoxItem9.FormatStyle.Alpha = 0
        UiComboBoxItem9.IsSeparator = False
        UiComboBoxItem9.Text = "Email as attachment"
        UiComboBoxItem9.Value = "Email as attachment"
        UiComboBoxItem10.FormatStyle.Alpha = 0
        UiComboBoxItem10.IsSeparator = False
        UiComboBoxItem10.Text = "Email as body"
        UiComboBoxItem10.Value = "Email as body"
        UiComboBoxItem11.FormatStyle.Alpha = 0
        UiComboBoxItem11.IsSeparator = False
        UiComboBoxItem11.Text = "Print Document"
        UiComboBoxItem11.Value = "Print Document"
        UiComboBoxItem12.FormatStyle.Alpha = 0
        UiComboBoxItem12.IsSeparator = False
        UiComboBoxItem12.Text = "Fax Document"
        UiComboBoxItem12.Value = "Fax Document"
        Me.cboAfter.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem7, UiComboBoxItem8, UiComboBoxItem9, UiComboBoxItem10, UiComboBoxItem11, UiComboBoxItem12})
        Me.cboAfter.Location = New System.Drawing.Point(99, 393)
        Me.cboAfter.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboAfter.Name = "cboAfter"
        Me.cboAfter.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.cboAfter.Size = New System.Drawing.Size(127, 21)
        Me.cboAfter.TabIndex = 5
        Me.cboAfter.Tag = ""
        '
        'btnSelectEmailTemplate
        '
        Me.btnSelectEmailTemplate.Enabled = False
        Me.btnSelectEmailTemplate.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectEmailTemplate.Location = New System.Drawing.Point(237, 424)
        Me.btnSelectEmailTemplate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSelectEmailTemplate.Name = "btnSelectEmailTemplate"
        Me.btnSelectEmailTemplate.Size = New System.Drawing.Size(164, 22)
        Me.btnSelectEmailTemplate.TabIndex = 7
        Me.btnSelectEmailTemplate.Text = "..."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(16, 396)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 157
        Me.Label4.Text = "Action to take:"
        '
        'btnSave
        '
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(184, 20)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(112, 33)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(302, 20)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 33)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(53, 97)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 257
        Me.Label9.Text = "Image:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(45, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 256
        Me.Label7.Text = "Preview:"
        '
        'btnImageRemove
        '
        Me.btnImageRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageRemove.Location = New System.Drawing.Point(262, 91)
        Me.btnImageRemove.Name = "btnImageRemove"
        Me.btnImageRemove.Size = New System.Drawing.Size(83, 26)
        Me.btnImageRemove.TabIndex = 11
        Me.btnImageRemove.Text = "Remove"
        Me.btnImageRemove.UseVisualStyleBackColor = True
        '
        'uiBtnDesign
        '
        Me.uiBtnDesign.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.uiBtnDesign.ImageOptions.ImageIndex = 2
        Me.uiBtnDesign.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnDesign.Location = New System.Drawing.Point(99, 12)
        Me.uiBtnDesign.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDesign.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnDesign.Name = "uiBtnDesign"
        Me.uiBtnDesign.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDesign.Size = New System.Drawing.Size(157, 37)
        Me.uiBtnDesign.TabIndex = 8
        '
        'btnImage
        '
        Me.btnImage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImage.Location = New System.Drawing.Point(99, 91)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Size = New System.Drawing.Size(157, 26)
        Me.btnImage.TabIndex = 10
        Me.btnImage.Text = "Select Image"
        Me.btnImage.UseVisualStyleBackColor = True
        '
        'txtButtonText
        '
        Me.txtButtonText.AlignLabel = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtButtonText.AlignText = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.BackGroundColor = System.Drawing.Color.White
        Me.txtButtonText.BorderColor = System.Drawing.Color.DarkGray
        Me.txtButtonText.BorderSize = 1
        Me.txtButtonText.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtButtonText.CornerDiameter = 4
        Me.txtButtonText.DataType = Global.Gallanex.Common.Classes.CustomControls.DataTypes.[Character]
        Me.txtButtonText.DateValue = New Date(CType(0, Long))
        Me.txtButtonText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.FontColor = System.Drawing.Color.Black
        Me.txtButtonText.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.hasPickList = False
        Me.txtButtonText.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtButtonText.isReadOnly = False
        Me.txtButtonText.LabelText = Nothing
        Me.txtButtonText.LabelWidth = 90
        Me.txtButtonText.LayoutFieldText = ""
        Me.txtButtonText.LayoutLabelText = ""
        Me.txtButtonText.Location = New System.Drawing.Point(99, 60)
        Me.txtButtonText.MultiLine = False
        Me.txtButtonText.Name = "txtButtonText"
        Me.txtButtonText.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtButtonText.ShowLabel = False
        Me.txtButtonText.Size = New System.Drawing.Size(157, 24)
        Me.txtButtonText.SoftenUnFocus = True
        Me.txtButtonText.TabIndex = 9
        Me.txtButtonText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.UseSystemPasswordChar = False
        Me.txtButtonText.Value = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(63, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 251
        Me.Label1.Text = "Text:"
        '
        'cboDocEntityName
        '
        Me.cboDocEntityName.BackColor = System.Drawing.Color.White
        Me.cboDocEntityName.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboDocEntityName.Enabled = False
        Me.cboDocEntityName.Location = New System.Drawing.Point(100, 323)
        Me.cboDocEntityName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboDocEntityName.Name = "cboDocEntityName"
        Me.cboDocEntityName.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.cboDocEntityName.Size = New System.Drawing.Size(127, 21)
        Me.cboDocEntityName.TabIndex = 2
        Me.cboDocEntityName.Tag = ""
        '
        'chkDocNameUseField
        '
        Me.chkDocNameUseField.Location = New System.Drawing.Point(100, 300)
        Me.chkDocNameUseField.Name = "chkDocNameUseField"
        Me.chkDocNameUseField.Properties.Caption = "Use field to name document (off uses the template name)"
        Me.chkDocNameUseField.Size = New System.Drawing.Size(314, 20)
        Me.chkDocNameUseField.TabIndex = 259
        '
        'chkDocNameAppendDate
        '
        Me.chkDocNameAppendDate.Location = New System.Drawing.Point(99, 349)
        Me.chkDocNameAppendDate.Name = "chkDocNameAppendDate"
        Me.chkDocNameAppendDate.Properties.Caption = "Append the date to the end of the document"
        Me.chkDocNameAppendDate.Size = New System.Drawing.Size(242, 20)
        Me.chkDocNameAppendDate.TabIndex = 4
        '
        'cboDocEntityField
        '
        Me.cboDocEntityField.BackColor = System.Drawing.Color.White
        Me.cboDocEntityField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboDocEntityField.Enabled = False
        Me.cboDocEntityField.Location = New System.Drawing.Point(249, 323)
        Me.cboDocEntityField.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboDocEntityField.Name = "cboDocEntityField"
        Me.cboDocEntityField.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.cboDocEntityField.Size = New System.Drawing.Size(153, 21)
        Me.cboDocEntityField.TabIndex = 3
        Me.cboDocEntityField.Tag = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(35, 303)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 263
        Me.Label6.Text = "Doc Name:"
        '
        'cboRunReportMode
        '
        Me.cboRunReportMode.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboRunReportMode.Location = New System.Drawing.Point(99, 263)
        Me.cboRunReportMode.Name = "cboRunReportMode"
        Me.cboRunReportMode.Size = New System.Drawing.Size(303, 21)
        Me.cboRunReportMode.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(27, 266)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(69, 13)
        Me.Label20.TabIndex = 265
        Me.Label20.Text = "Run Report :"
        '
        'CboType
        '
        Me.CboType.BackColor = System.Drawing.Color.White
        Me.CboType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.CboType.Enabled = False
        UiComboBoxItem13.FormatStyle.Alpha = 0
        UiComboBoxItem13.IsSeparator = False
        UiComboBoxItem13.Text = "Templates"
        UiComboBoxItem13.Value = "Templates"
        UiComboBoxItem14.FormatStyle.Alpha = 0
        UiComboBoxItem14.IsSeparator = False
        UiComboBoxItem14.Text = "Reports"
        UiComboBoxItem14.Value = "Reports"
        Me.CboType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem13, UiComboBoxItem14})
        Me.CboType.Location = New System.Drawing.Point(18, 130)
        Me.CboType.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CboType.Name = "CboType"
        Me.CboType.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.CboType.Size = New System.Drawing.Size(75, 21)
        Me.CboType.TabIndex = 266
        Me.CboType.Tag = ""
        '
        'wzdGetPrintDocument
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(427, 528)
        Me.Controls.Add(Me.CboType)
        Me.Controls.Add(Me.cboRunReportMode)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboDocEntityField)
        Me.Controls.Add(Me.cboDocEntityName)
        Me.Controls.Add(Me.chkDocNameUseField)
        Me.Controls.Add(Me.chkDocNameAppendDate)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnImageRemove)
        Me.Controls.Add(Me.uiBtnDesign)
        Me.Controls.Add(Me.btnImage)
        Me.Controls.Add(Me.txtButtonText)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkPreviewEmail)
        Me.Controls.Add(Me.cboBefore)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboAfter)
        Me.Controls.Add(Me.btnSelectEmailTemplate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lstTemplates)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdGetPrintDocument"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Document Property"
        Me.Controls.SetChildIndex(Me.lstTemplates, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.btnSelectEmailTemplate, 0)
        Me.Controls.SetChildIndex(Me.cboAfter, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.cboBefore, 0)
        Me.Controls.SetChildIndex(Me.chkPreviewEmail, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtButtonText, 0)
        Me.Controls.SetChildIndex(Me.btnImage, 0)
        Me.Controls.SetChildIndex(Me.uiBtnDesign, 0)
        Me.Controls.SetChildIndex(Me.btnImageRemove, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.chkDocNameAppendDate, 0)
        Me.Controls.SetChildIndex(Me.chkDocNameUseField, 0)
        Me.Controls.SetChildIndex(Me.cboDocEntityName, 0)
        Me.Controls.SetChildIndex(Me.cboDocEntityField, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label20, 0)
        Me.Controls.SetChildIndex(Me.cboRunReportMode, 0)
        Me.Controls.SetChildIndex(Me.CboType, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.chkPreviewEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocNameUseField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocNameAppendDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstTemplates As System.Windows.Forms.ListBox
    Friend WithEvents chkPreviewEmail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboBefore As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboAfter As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents btnSelectEmailTemplate As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnImageRemove As iButton
    Friend WithEvents uiBtnDesign As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage As iButton
    Friend WithEvents txtButtonText As TextBoxRounded
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDocEntityName As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkDocNameUseField As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDocNameAppendDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboDocEntityField As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboRunReportMode As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CboType As Janus.Windows.EditControls.UIComboBox

End Class
