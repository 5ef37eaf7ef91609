<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlertEdit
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlertEdit))
        Me.cboApplyEntity = New System.Windows.Forms.ComboBox()
        Me.btnQueryDeleteContact = New Janus.Windows.EditControls.UIButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.btnQueryNewContact = New Janus.Windows.EditControls.UIButton()
        Me.lstQueriesContacts = New System.Windows.Forms.CheckedListBox()
        Me.btnQueryEditContact = New Janus.Windows.EditControls.UIButton()
        Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtEmailBody = New System.Windows.Forms.TextBox()
        Me.txtEmailSubject = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmailTo = New System.Windows.Forms.TextBox()
        Me.uiBtnEditRecurrence = New Janus.Windows.EditControls.UIButton()
        Me.jsccStartTime = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.jsccStartDate = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.lblRecurrence = New System.Windows.Forms.Label()
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.lblRecurrenceInfo = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboApplyEntity
        '
        Me.cboApplyEntity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboApplyEntity.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboApplyEntity.FormattingEnabled = True
        Me.cboApplyEntity.Items.AddRange(New Object() {"Contacts", "Companies", "Groups", "Opportunities"})
        Me.cboApplyEntity.Location = New System.Drawing.Point(87, 253)
        Me.cboApplyEntity.Name = "cboApplyEntity"
        Me.cboApplyEntity.Size = New System.Drawing.Size(149, 21)
        Me.cboApplyEntity.TabIndex = 7
        '
        'btnQueryDeleteContact
        '
        Me.btnQueryDeleteContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQueryDeleteContact.ImageKey = "Delete.bmp"
        Me.btnQueryDeleteContact.ImageList = Me.ImageList1
        Me.btnQueryDeleteContact.Location = New System.Drawing.Point(210, 40)
        Me.btnQueryDeleteContact.Name = "btnQueryDeleteContact"
        Me.btnQueryDeleteContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryDeleteContact.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryDeleteContact.Size = New System.Drawing.Size(69, 28)
        Me.btnQueryDeleteContact.TabIndex = 2
        Me.btnQueryDeleteContact.Text = "Delete"
        Me.btnQueryDeleteContact.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "new.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Copy.bmp")
        Me.ImageList1.Images.SetKeyName(3, "print_Save.bmp")
        Me.ImageList1.Images.SetKeyName(4, "print_SaveClose.bmp")
        Me.ImageList1.Images.SetKeyName(5, "Blank.bmp")
        Me.ImageList1.Images.SetKeyName(6, "CheckBox_ON_Blue_NoBorder.bmp")
        Me.ImageList1.Images.SetKeyName(7, "ACT_act.bmp")
        Me.ImageList1.Images.SetKeyName(8, "Edit.jpg")
        Me.ImageList1.Images.SetKeyName(9, "script.png")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label9.Location = New System.Drawing.Point(20, 256)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Applies to:"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.ImageKey = "print_Save.bmp"
        Me.uiBtnCancel.ImageVerticalAlignment = Janus.Windows.EditControls.ImageVerticalAlignment.[Default]
        Me.uiBtnCancel.Location = New System.Drawing.Point(427, 583)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 228
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnSave.ImageKey = "print_Save.bmp"
        Me.uiBtnSave.ImageVerticalAlignment = Janus.Windows.EditControls.ImageVerticalAlignment.[Default]
        Me.uiBtnSave.Location = New System.Drawing.Point(321, 583)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnSave.TabIndex = 227
        Me.uiBtnSave.Text = "&OK"
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboApplyEntity)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label9)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.btnQueryNewContact)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.lstQueriesContacts)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.btnQueryDeleteContact)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.btnQueryEditContact)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(248, 0)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpPageID = "?pageid=smart_notes_Conditions"
        Me.UsrPanelUrlGallanex1.PanelHotTrack = False
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Matching Conditions"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(300, 289)
        Me.UsrPanelUrlGallanex1.TabIndex = 230
        '
        'btnQueryNewContact
        '
        Me.btnQueryNewContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQueryNewContact.ImageKey = "new.bmp"
        Me.btnQueryNewContact.ImageList = Me.ImageList1
        Me.btnQueryNewContact.Location = New System.Drawing.Point(16, 40)
        Me.btnQueryNewContact.Name = "btnQueryNewContact"
        Me.btnQueryNewContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryNewContact.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryNewContact.Size = New System.Drawing.Size(114, 28)
        Me.btnQueryNewContact.TabIndex = 0
        Me.btnQueryNewContact.Text = "New Condition"
        Me.btnQueryNewContact.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'lstQueriesContacts
        '
        Me.lstQueriesContacts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstQueriesContacts.FormattingEnabled = True
        Me.lstQueriesContacts.Location = New System.Drawing.Point(16, 77)
        Me.lstQueriesContacts.Name = "lstQueriesContacts"
        Me.lstQueriesContacts.Size = New System.Drawing.Size(263, 162)
        Me.lstQueriesContacts.TabIndex = 3
        '
        'btnQueryEditContact
        '
        Me.btnQueryEditContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQueryEditContact.ImageKey = "Edit.jpg"
        Me.btnQueryEditContact.ImageList = Me.ImageList1
        Me.btnQueryEditContact.Location = New System.Drawing.Point(136, 40)
        Me.btnQueryEditContact.Name = "btnQueryEditContact"
        Me.btnQueryEditContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryEditContact.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryEditContact.Size = New System.Drawing.Size(68, 28)
        Me.btnQueryEditContact.TabIndex = 1
        Me.btnQueryEditContact.Text = "Edit"
        Me.btnQueryEditContact.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label3)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.txtEmailBody)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.txtEmailSubject)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label12)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.txtEmailTo)
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(0, 289)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpPageID = "?pageid=smart_notes_Layout"
        Me.UsrPanelUrlGallanex3.PanelHotTrack = False
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "Email Information"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(548, 283)
        Me.UsrPanelUrlGallanex3.TabIndex = 231
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Location = New System.Drawing.Point(45, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Msg. Body:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailBody
        '
        Me.txtEmailBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailBody.Location = New System.Drawing.Point(112, 112)
        Me.txtEmailBody.Multiline = True
        Me.txtEmailBody.Name = "txtEmailBody"
        Me.txtEmailBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEmailBody.Size = New System.Drawing.Size(415, 152)
        Me.txtEmailBody.TabIndex = 10
        Me.txtEmailBody.Text = "Here are today's new opportunities:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<<Opportuniies>>"
        '
        'txtEmailSubject
        '
        Me.txtEmailSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailSubject.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailSubject.Location = New System.Drawing.Point(112, 77)
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtEmailSubject.Size = New System.Drawing.Size(402, 21)
        Me.txtEmailSubject.TabIndex = 9
        Me.txtEmailSubject.Text = "Opportunities for <<Date()>>"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label12.Location = New System.Drawing.Point(37, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Subject Line:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(29, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Send To Email:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailTo
        '
        Me.txtEmailTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailTo.Location = New System.Drawing.Point(112, 44)
        Me.txtEmailTo.Name = "txtEmailTo"
        Me.txtEmailTo.Size = New System.Drawing.Size(402, 21)
        Me.txtEmailTo.TabIndex = 5
        Me.txtEmailTo.Text = "myemail@myCompany.com"
        '
        'uiBtnEditRecurrence
        '
        Me.uiBtnEditRecurrence.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnEditRecurrence.ImageKey = "script.png"
        Me.uiBtnEditRecurrence.ImageList = Me.ImageList1
        Me.uiBtnEditRecurrence.Location = New System.Drawing.Point(12, 251)
        Me.uiBtnEditRecurrence.Name = "uiBtnEditRecurrence"
        Me.uiBtnEditRecurrence.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnEditRecurrence.OfficeCustomColor = System.Drawing.Color.White
        Me.uiBtnEditRecurrence.Size = New System.Drawing.Size(224, 28)
        Me.uiBtnEditRecurrence.TabIndex = 59
        Me.uiBtnEditRecurrence.Text = "Change Recurrence Pattern"
        Me.uiBtnEditRecurrence.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'jsccStartTime
        '
        Me.jsccStartTime.CustomFormat = "h:mm tt"
        Me.jsccStartTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.jsccStartTime.Location = New System.Drawing.Point(77, 80)
        Me.jsccStartTime.Name = "jsccStartTime"
        Me.jsccStartTime.ShowDropDown = False
        Me.jsccStartTime.ShowUpDown = True
        Me.jsccStartTime.Size = New System.Drawing.Size(101, 21)
        Me.jsccStartTime.TabIndex = 57
        Me.jsccStartTime.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "Start Date:"
        '
        'jsccStartDate
        '
        Me.jsccStartDate.Location = New System.Drawing.Point(77, 46)
        Me.jsccStartDate.Name = "jsccStartDate"
        Me.jsccStartDate.Size = New System.Drawing.Size(101, 21)
        Me.jsccStartDate.TabIndex = 58
        Me.jsccStartDate.Value = New Date(2002, 1, 18, 0, 0, 0, 0)
        '
        'lblRecurrence
        '
        Me.lblRecurrence.AutoSize = True
        Me.lblRecurrence.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblRecurrence.Location = New System.Drawing.Point(14, 139)
        Me.lblRecurrence.Name = "lblRecurrence"
        Me.lblRecurrence.Size = New System.Drawing.Size(105, 13)
        Me.lblRecurrence.TabIndex = 2
        Me.lblRecurrence.Text = "Recurrence Pattern:"
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.lblRecurrenceInfo)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.lblRecurrence)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnEditRecurrence)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.jsccStartTime)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.jsccStartDate)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label4)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpPageID = "?pageid=smart_notes_name_and_Options"
        Me.UsrPanelUrlGallanex2.PanelHotTrack = False
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Name and Options"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(249, 289)
        Me.UsrPanelUrlGallanex2.TabIndex = 229
        '
        'lblRecurrenceInfo
        '
        Me.lblRecurrenceInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRecurrenceInfo.Location = New System.Drawing.Point(13, 157)
        Me.lblRecurrenceInfo.Name = "lblRecurrenceInfo"
        Me.lblRecurrenceInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.lblRecurrenceInfo.Size = New System.Drawing.Size(228, 82)
        Me.lblRecurrenceInfo.TabIndex = 1
        Me.lblRecurrenceInfo.Text = "lblRecurrenceInfo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 60
        Me.Label2.Text = "Run At:"
        '
        'frmAlertEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(547, 624)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnSave)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlertEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmAlertEdit"
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.PerformLayout()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboApplyEntity As System.Windows.Forms.ComboBox
    Friend WithEvents btnQueryDeleteContact As Janus.Windows.EditControls.UIButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents btnQueryNewContact As Janus.Windows.EditControls.UIButton
    Friend WithEvents lstQueriesContacts As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnQueryEditContact As Janus.Windows.EditControls.UIButton
    Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmailTo As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEmailBody As System.Windows.Forms.TextBox
    Friend WithEvents lblRecurrence As System.Windows.Forms.Label
    Friend WithEvents jsccStartTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents jsccStartDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents uiBtnEditRecurrence As Janus.Windows.EditControls.UIButton
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents lblRecurrenceInfo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
