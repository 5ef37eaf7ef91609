<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecordHistory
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecordHistory))
        Me.cboDurationValue = New System.Windows.Forms.ComboBox
        Me.UiBtnPlay = New Janus.Windows.EditControls.UIButton
        Me.UiBtnStop = New Janus.Windows.EditControls.UIButton
        Me.UiBtnSettings = New Janus.Windows.EditControls.UIButton
        Me.txtAttachments = New System.Windows.Forms.TextBox
        Me.txtAssociated = New System.Windows.Forms.TextBox
        Me.CalcboTime = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.UiBtnReset = New Janus.Windows.EditControls.UIButton
        Me.UiChkPrivate = New DevExpress.XtraEditors.CheckEdit
        Me.UiBtnFollowUp = New System.Windows.Forms.Button
        Me.UibtnOK = New System.Windows.Forms.Button
        Me.UiBtnCancel = New System.Windows.Forms.Button
        Me.UiBtnAssociatedWith = New Janus.Windows.EditControls.UIButton
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.UibtnAttach = New Janus.Windows.EditControls.UIButton
        Me.UiBbtnContacts = New Janus.Windows.EditControls.UIButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cboRegarding = New System.Windows.Forms.ComboBox
        Me.cboUsers = New System.Windows.Forms.ComboBox
        Me.CalcboDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.cboResults = New System.Windows.Forms.ComboBox
        Me.cboTypes = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboDuration = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.uiBtnOKCompany = New System.Windows.Forms.Button
        Me.txtAttachedTo = New System.Windows.Forms.TextBox
        Me.ursRTFEditor = New Gallanex.Common.Utilities.ursRTFEditor
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.UiChkPrivate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOKCompany)
        Me.pnlBottonMaster.Controls.Add(Me.UiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.UibtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.UiBtnFollowUp)
        Me.pnlBottonMaster.Controls.Add(Me.UiChkPrivate)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 377)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(811, 65)
        '
        'cboDurationValue
        '
        Me.cboDurationValue.BackColor = System.Drawing.SystemColors.Menu
        Me.cboDurationValue.Items.AddRange(New Object() {"15 Min", "30 Min", "45 Min", "1 Hr", "1 Hr 30 Min", "2 Hr", "2 Hr 30 Min", "3 Hr", "3 Hr 30 Min", "4 Hr", "4 Hr 30 Min"})
        Me.cboDurationValue.Location = New System.Drawing.Point(343, 67)
        Me.cboDurationValue.Name = "cboDurationValue"
        Me.cboDurationValue.Size = New System.Drawing.Size(105, 21)
        Me.cboDurationValue.TabIndex = 86
        '
        'UiBtnPlay
        '
        Me.UiBtnPlay.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.UiBtnPlay.Image = CType(resources.GetObject("UiBtnPlay.Image"), System.Drawing.Image)
        Me.UiBtnPlay.Location = New System.Drawing.Point(650, 66)
        Me.UiBtnPlay.Name = "UiBtnPlay"
        Me.UiBtnPlay.Size = New System.Drawing.Size(20, 20)
        Me.UiBtnPlay.TabIndex = 85
        Me.UiBtnPlay.Visible = False
        '
        'UiBtnStop
        '
        Me.UiBtnStop.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.UiBtnStop.Image = CType(resources.GetObject("UiBtnStop.Image"), System.Drawing.Image)
        Me.UiBtnStop.Location = New System.Drawing.Point(650, 66)
        Me.UiBtnStop.Name = "UiBtnStop"
        Me.UiBtnStop.Size = New System.Drawing.Size(20, 20)
        Me.UiBtnStop.TabIndex = 84
        '
        'UiBtnSettings
        '
        Me.UiBtnSettings.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.UiBtnSettings.Image = CType(resources.GetObject("UiBtnSettings.Image"), System.Drawing.Image)
        Me.UiBtnSettings.Location = New System.Drawing.Point(694, 66)
        Me.UiBtnSettings.Name = "UiBtnSettings"
        Me.UiBtnSettings.Size = New System.Drawing.Size(20, 20)
        Me.UiBtnSettings.TabIndex = 83
        '
        'txtAttachments
        '
        Me.txtAttachments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAttachments.BackColor = System.Drawing.SystemColors.Window
        Me.txtAttachments.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtAttachments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
        Me.txtAttachments.Location = New System.Drawing.Point(95, 94)
        Me.txtAttachments.Name = "txtAttachments"
        Me.txtAttachments.ReadOnly = True
        Me.txtAttachments.Size = New System.Drawing.Size(619, 21)
        Me.txtAttachments.TabIndex = 80
        '
        'txtAssociated
        '
        Me.txtAssociated.Enabled = False
        Me.txtAssociated.Location = New System.Drawing.Point(95, 122)
        Me.txtAssociated.Name = "txtAssociated"
        Me.txtAssociated.Size = New System.Drawing.Size(329, 21)
        Me.txtAssociated.TabIndex = 58
        '
        'CalcboTime
        '
        Me.CalcboTime.CustomFormat = "h:mm tt"
        Me.CalcboTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.CalcboTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.CalcboTime.EditStyle = Janus.Windows.CalendarCombo.EditStyle.ShowSpinner
        Me.CalcboTime.Location = New System.Drawing.Point(215, 66)
        Me.CalcboTime.MinuteIncrement = 15
        Me.CalcboTime.Name = "CalcboTime"
        Me.CalcboTime.ShowDropDown = False
        Me.CalcboTime.ShowUpDown = True
        Me.CalcboTime.Size = New System.Drawing.Size(72, 21)
        Me.CalcboTime.TabIndex = 79
        '
        'UiBtnReset
        '
        Me.UiBtnReset.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.UiBtnReset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnReset.Image = CType(resources.GetObject("UiBtnReset.Image"), System.Drawing.Image)
        Me.UiBtnReset.Location = New System.Drawing.Point(672, 66)
        Me.UiBtnReset.Name = "UiBtnReset"
        Me.UiBtnReset.Size = New System.Drawing.Size(20, 20)
        Me.UiBtnReset.TabIndex = 62
        '
        'UiChkPrivate
        '
        Me.UiChkPrivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiChkPrivate.Location = New System.Drawing.Point(6, 29)
        Me.UiChkPrivate.Name = "UiChkPrivate"
        Me.UiChkPrivate.Properties.Caption = "Private"
        Me.UiChkPrivate.Size = New System.Drawing.Size(64, 19)
        Me.UiChkPrivate.TabIndex = 65
        '
        'UiBtnFollowUp
        '
        Me.UiBtnFollowUp.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.UiBtnFollowUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnFollowUp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnFollowUp.Location = New System.Drawing.Point(70, 18)
        Me.UiBtnFollowUp.Name = "UiBtnFollowUp"
        Me.UiBtnFollowUp.Size = New System.Drawing.Size(130, 36)
        Me.UiBtnFollowUp.TabIndex = 67
        Me.UiBtnFollowUp.Text = "&Follow Up"
        '
        'UibtnOK
        '
        Me.UibtnOK.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.UibtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UibtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UibtnOK.Location = New System.Drawing.Point(533, 17)
        Me.UibtnOK.Name = "UibtnOK"
        Me.UibtnOK.Size = New System.Drawing.Size(130, 36)
        Me.UibtnOK.TabIndex = 70
        Me.UibtnOK.Text = "&OK"
        '
        'UiBtnCancel
        '
        Me.UiBtnCancel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.UiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnCancel.Location = New System.Drawing.Point(669, 17)
        Me.UiBtnCancel.Name = "UiBtnCancel"
        Me.UiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.UiBtnCancel.TabIndex = 71
        Me.UiBtnCancel.Text = "Cancel"
        '
        'UiBtnAssociatedWith
        '
        Me.UiBtnAssociatedWith.Location = New System.Drawing.Point(423, 121)
        Me.UiBtnAssociatedWith.Name = "UiBtnAssociatedWith"
        Me.UiBtnAssociatedWith.Size = New System.Drawing.Size(21, 23)
        Me.UiBtnAssociatedWith.TabIndex = 59
        Me.UiBtnAssociatedWith.Text = "..."
        '
        'Timer1
        '
        '
        'UibtnAttach
        '
        Me.UibtnAttach.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.UibtnAttach.Location = New System.Drawing.Point(722, 94)
        Me.UibtnAttach.Name = "UibtnAttach"
        Me.UibtnAttach.Size = New System.Drawing.Size(80, 24)
        Me.UibtnAttach.TabIndex = 63
        Me.UibtnAttach.Text = "Attach"
        '
        'UiBbtnContacts
        '
        Me.UiBbtnContacts.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.UiBbtnContacts.Location = New System.Drawing.Point(722, 38)
        Me.UiBbtnContacts.Name = "UiBbtnContacts"
        Me.UiBbtnContacts.Size = New System.Drawing.Size(80, 24)
        Me.UiBbtnContacts.TabIndex = 61
        Me.UiBbtnContacts.Text = "Contacts"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(183, 70)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 16)
        Me.Label11.TabIndex = 77
        Me.Label11.Text = "Time:"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(7, 178)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 23)
        Me.Label10.TabIndex = 76
        Me.Label10.Text = "Details"
        '
        'cboRegarding
        '
        Me.cboRegarding.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRegarding.Location = New System.Drawing.Point(95, 150)
        Me.cboRegarding.Name = "cboRegarding"
        Me.cboRegarding.Size = New System.Drawing.Size(619, 21)
        Me.cboRegarding.TabIndex = 53
        '
        'cboUsers
        '
        Me.cboUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUsers.Location = New System.Drawing.Point(546, 122)
        Me.cboUsers.Name = "cboUsers"
        Me.cboUsers.Size = New System.Drawing.Size(168, 21)
        Me.cboUsers.TabIndex = 60
        '
        'CalcboDate
        '
        Me.CalcboDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.CalcboDate.EditStyle = Janus.Windows.CalendarCombo.EditStyle.ShowSpinner
        Me.CalcboDate.Location = New System.Drawing.Point(95, 66)
        Me.CalcboDate.Name = "CalcboDate"
        Me.CalcboDate.Size = New System.Drawing.Size(79, 21)
        Me.CalcboDate.TabIndex = 56
        Me.CalcboDate.Value = New Date(2013, 1, 12, 0, 0, 0, 0)
        '
        'cboResults
        '
        Me.cboResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboResults.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboResults.Location = New System.Drawing.Point(343, 10)
        Me.cboResults.Name = "cboResults"
        Me.cboResults.Size = New System.Drawing.Size(371, 21)
        Me.cboResults.TabIndex = 55
        '
        'cboTypes
        '
        Me.cboTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypes.Location = New System.Drawing.Point(95, 10)
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Size = New System.Drawing.Size(200, 21)
        Me.cboTypes.TabIndex = 54
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(303, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 12)
        Me.Label9.TabIndex = 75
        Me.Label9.Text = "Result:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 154)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 74
        Me.Label8.Text = "Regarding:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(7, 126)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 73
        Me.Label7.Text = "Associate With:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 98)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Attachment:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 69
        Me.Label5.Text = "Date:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(459, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 12)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "Record Manager"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Type:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 68
        Me.Label4.Text = "Contact:"
        '
        'cboDuration
        '
        Me.cboDuration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDuration.BackColor = System.Drawing.SystemColors.Menu
        Me.cboDuration.Location = New System.Drawing.Point(462, 66)
        Me.cboDuration.Name = "cboDuration"
        Me.cboDuration.Size = New System.Drawing.Size(184, 21)
        Me.cboDuration.TabIndex = 57
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(293, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 78
        Me.Label12.Text = "Duration:"
        '
        'uiBtnOKCompany
        '
        Me.uiBtnOKCompany.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.uiBtnOKCompany.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOKCompany.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOKCompany.Location = New System.Drawing.Point(206, 17)
        Me.uiBtnOKCompany.Name = "uiBtnOKCompany"
        Me.uiBtnOKCompany.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOKCompany.TabIndex = 88
        Me.uiBtnOKCompany.Text = "&OK Company"
        Me.uiBtnOKCompany.Visible = False
        '
        'txtAttachedTo
        '
        Me.txtAttachedTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAttachedTo.Location = New System.Drawing.Point(95, 37)
        Me.txtAttachedTo.Name = "txtAttachedTo"
        Me.txtAttachedTo.Size = New System.Drawing.Size(619, 21)
        Me.txtAttachedTo.TabIndex = 119
        '
        'ursRTFEditor
        '
        Me.ursRTFEditor.BackGroundColor = System.Drawing.SystemColors.Window
        Me.ursRTFEditor.CaseSensitive = False
        Me.ursRTFEditor.Location = New System.Drawing.Point(10, 204)
        Me.ursRTFEditor.Name = "ursRTFEditor"
        Me.ursRTFEditor.Size = New System.Drawing.Size(704, 167)
        Me.ursRTFEditor.TabIndex = 120
        Me.ursRTFEditor.TextASC = ""
        Me.ursRTFEditor.TextRTF = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1033{\fonttbl{\f0\fnil Tahoma;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{\*\generator Riched20 10.0" & _
            ".19041}\viewkind4\uc1 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ursRTFEditor.ToolbarPostion = Janus.Windows.UI.CommandBars.BarsDockStyle.Top
        Me.ursRTFEditor.ToolbarVisible = True
        '
        'frmRecordHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(811, 442)
        Me.Controls.Add(Me.ursRTFEditor)
        Me.Controls.Add(Me.txtAttachedTo)
        Me.Controls.Add(Me.cboDurationValue)
        Me.Controls.Add(Me.UiBtnSettings)
        Me.Controls.Add(Me.txtAttachments)
        Me.Controls.Add(Me.txtAssociated)
        Me.Controls.Add(Me.CalcboTime)
        Me.Controls.Add(Me.UiBtnReset)
        Me.Controls.Add(Me.UiBtnAssociatedWith)
        Me.Controls.Add(Me.UibtnAttach)
        Me.Controls.Add(Me.UiBbtnContacts)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cboRegarding)
        Me.Controls.Add(Me.cboUsers)
        Me.Controls.Add(Me.CalcboDate)
        Me.Controls.Add(Me.cboResults)
        Me.Controls.Add(Me.cboTypes)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboDuration)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.UiBtnPlay)
        Me.Controls.Add(Me.UiBtnStop)
        Me.Name = "frmRecordHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Record History"
        Me.Controls.SetChildIndex(Me.UiBtnStop, 0)
        Me.Controls.SetChildIndex(Me.UiBtnPlay, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.cboDuration, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.cboTypes, 0)
        Me.Controls.SetChildIndex(Me.cboResults, 0)
        Me.Controls.SetChildIndex(Me.CalcboDate, 0)
        Me.Controls.SetChildIndex(Me.cboUsers, 0)
        Me.Controls.SetChildIndex(Me.cboRegarding, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.UiBbtnContacts, 0)
        Me.Controls.SetChildIndex(Me.UibtnAttach, 0)
        Me.Controls.SetChildIndex(Me.UiBtnAssociatedWith, 0)
        Me.Controls.SetChildIndex(Me.UiBtnReset, 0)
        Me.Controls.SetChildIndex(Me.CalcboTime, 0)
        Me.Controls.SetChildIndex(Me.txtAssociated, 0)
        Me.Controls.SetChildIndex(Me.txtAttachments, 0)
        Me.Controls.SetChildIndex(Me.UiBtnSettings, 0)
        Me.Controls.SetChildIndex(Me.cboDurationValue, 0)
        Me.Controls.SetChildIndex(Me.txtAttachedTo, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.ursRTFEditor, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.UiChkPrivate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboDurationValue As System.Windows.Forms.ComboBox
    Friend WithEvents UiBtnPlay As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnStop As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnSettings As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtAttachments As System.Windows.Forms.TextBox
    Friend WithEvents txtAssociated As System.Windows.Forms.TextBox
    Friend WithEvents CalcboTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents UiBtnReset As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiChkPrivate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiBtnFollowUp As System.Windows.Forms.Button
    Friend WithEvents UibtnOK As System.Windows.Forms.Button
    Friend WithEvents UiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents UiBtnAssociatedWith As Janus.Windows.EditControls.UIButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents UibtnAttach As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBbtnContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboRegarding As System.Windows.Forms.ComboBox
    Friend WithEvents cboUsers As System.Windows.Forms.ComboBox
    Friend WithEvents CalcboDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents cboResults As System.Windows.Forms.ComboBox
    Friend WithEvents cboTypes As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboDuration As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents uiBtnOKCompany As System.Windows.Forms.Button
    Friend WithEvents txtAttachedTo As System.Windows.Forms.TextBox
    Friend WithEvents ursRTFEditor As Gallanex.Common.Utilities.ursRTFEditor
End Class
