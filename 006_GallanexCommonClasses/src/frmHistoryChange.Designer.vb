<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHistoryChange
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
        Me.pnlMain = New DevExpress.XtraEditors.GroupControl()
        Me.CalcboTime = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.UiBbtnContacts = New Janus.Windows.EditControls.UIButton()
        Me.txtAttachedContacts = New System.Windows.Forms.TextBox()
        Me.chkContact = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDuration = New DevExpress.XtraEditors.CheckEdit()
        Me.cboDurationValue = New System.Windows.Forms.ComboBox()
        Me.chkDate = New DevExpress.XtraEditors.CheckEdit()
        Me.calDate = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.UiBbtnContactsAdd = New Janus.Windows.EditControls.UIButton()
        Me.txtAddContacts = New System.Windows.Forms.TextBox()
        Me.chkContactAdd = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.chkContact.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDuration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkContactAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.UiBbtnContactsAdd)
        Me.pnlMain.Controls.Add(Me.txtAddContacts)
        Me.pnlMain.Controls.Add(Me.chkContactAdd)
        Me.pnlMain.Controls.Add(Me.CalcboTime)
        Me.pnlMain.Controls.Add(Me.Label11)
        Me.pnlMain.Controls.Add(Me.UiBbtnContacts)
        Me.pnlMain.Controls.Add(Me.txtAttachedContacts)
        Me.pnlMain.Controls.Add(Me.chkContact)
        Me.pnlMain.Controls.Add(Me.chkDuration)
        Me.pnlMain.Controls.Add(Me.cboDurationValue)
        Me.pnlMain.Controls.Add(Me.chkDate)
        Me.pnlMain.Controls.Add(Me.calDate)
        Me.pnlMain.Location = New System.Drawing.Point(12, 12)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(489, 204)
        Me.pnlMain.TabIndex = 2
        Me.pnlMain.Text = "Change multiple values"
        '
        'CalcboTime
        '
        Me.CalcboTime.CustomFormat = "h:mm tt"
        Me.CalcboTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.CalcboTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.CalcboTime.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.CalcboTime.Enabled = False
        Me.CalcboTime.Location = New System.Drawing.Point(298, 123)
        Me.CalcboTime.MinuteIncrement = 15
        Me.CalcboTime.Name = "CalcboTime"
        Me.CalcboTime.ShowDropDown = False
        Me.CalcboTime.ShowUpDown = True
        Me.CalcboTime.Size = New System.Drawing.Size(72, 21)
        Me.CalcboTime.TabIndex = 191
        Me.CalcboTime.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(260, 126)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 16)
        Me.Label11.TabIndex = 192
        Me.Label11.Text = "Time:"
        '
        'UiBbtnContacts
        '
        Me.UiBbtnContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBbtnContacts.Enabled = False
        Me.UiBbtnContacts.Location = New System.Drawing.Point(387, 46)
        Me.UiBbtnContacts.Name = "UiBbtnContacts"
        Me.UiBbtnContacts.Size = New System.Drawing.Size(93, 24)
        Me.UiBbtnContacts.TabIndex = 3
        Me.UiBbtnContacts.Text = "Select Contacts"
        '
        'txtAttachedContacts
        '
        Me.txtAttachedContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAttachedContacts.BackColor = System.Drawing.Color.White
        Me.txtAttachedContacts.Enabled = False
        Me.txtAttachedContacts.Location = New System.Drawing.Point(153, 47)
        Me.txtAttachedContacts.Name = "txtAttachedContacts"
        Me.txtAttachedContacts.ReadOnly = True
        Me.txtAttachedContacts.Size = New System.Drawing.Size(230, 21)
        Me.txtAttachedContacts.TabIndex = 0
        '
        'chkContact
        '
        Me.chkContact.Location = New System.Drawing.Point(14, 49)
        Me.chkContact.Name = "chkContact"
        Me.chkContact.Properties.Caption = "Change Contact to:"
        Me.chkContact.Size = New System.Drawing.Size(114, 20)
        Me.chkContact.TabIndex = 190
        '
        'chkDuration
        '
        Me.chkDuration.Location = New System.Drawing.Point(14, 159)
        Me.chkDuration.Name = "chkDuration"
        Me.chkDuration.Properties.Caption = "Change Duration to:"
        Me.chkDuration.Size = New System.Drawing.Size(123, 20)
        Me.chkDuration.TabIndex = 189
        '
        'cboDurationValue
        '
        Me.cboDurationValue.BackColor = System.Drawing.Color.White
        Me.cboDurationValue.Enabled = False
        Me.cboDurationValue.Items.AddRange(New Object() {"5 Min", "10 Min", "15 Min", "20 Min", "30 Min", "45 Min", "1 Hr", "1 Hr 30 Min", "2 Hr", "2 Hr 30 Min", "3 Hr", "3 Hr 30 Min", "4 Hr", "4 Hr 30 Min"})
        Me.cboDurationValue.Location = New System.Drawing.Point(153, 156)
        Me.cboDurationValue.Name = "cboDurationValue"
        Me.cboDurationValue.Size = New System.Drawing.Size(98, 21)
        Me.cboDurationValue.TabIndex = 2
        '
        'chkDate
        '
        Me.chkDate.Location = New System.Drawing.Point(14, 125)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Properties.Caption = "Change Date to:"
        Me.chkDate.Size = New System.Drawing.Size(114, 20)
        Me.chkDate.TabIndex = 44
        '
        'calDate
        '
        Me.calDate.Enabled = False
        Me.calDate.Location = New System.Drawing.Point(153, 123)
        Me.calDate.Name = "calDate"
        Me.calDate.Size = New System.Drawing.Size(98, 21)
        Me.calDate.TabIndex = 1
        Me.calDate.Value = New Date(2009, 6, 18, 0, 0, 0, 0)
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(226, 236)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "Change"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(371, 236)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        '
        'UiBbtnContactsAdd
        '
        Me.UiBbtnContactsAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBbtnContactsAdd.Enabled = False
        Me.UiBbtnContactsAdd.Location = New System.Drawing.Point(387, 82)
        Me.UiBbtnContactsAdd.Name = "UiBbtnContactsAdd"
        Me.UiBbtnContactsAdd.Size = New System.Drawing.Size(93, 24)
        Me.UiBbtnContactsAdd.TabIndex = 194
        Me.UiBbtnContactsAdd.Text = "Select Contacts"
        '
        'txtAddContacts
        '
        Me.txtAddContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddContacts.BackColor = System.Drawing.Color.White
        Me.txtAddContacts.Enabled = False
        Me.txtAddContacts.Location = New System.Drawing.Point(153, 83)
        Me.txtAddContacts.Name = "txtAddContacts"
        Me.txtAddContacts.ReadOnly = True
        Me.txtAddContacts.Size = New System.Drawing.Size(230, 21)
        Me.txtAddContacts.TabIndex = 193
        '
        'chkContactAdd
        '
        Me.chkContactAdd.Location = New System.Drawing.Point(14, 85)
        Me.chkContactAdd.Name = "chkContactAdd"
        Me.chkContactAdd.Properties.Caption = "Add Contact(s):"
        Me.chkContactAdd.Size = New System.Drawing.Size(114, 20)
        Me.chkContactAdd.TabIndex = 195
        '
        'frmHistoryChange
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(513, 284)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.pnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmHistoryChange"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "History Change"
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.chkContact.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDuration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkContactAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents calDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents cboDurationValue As System.Windows.Forms.ComboBox
    Friend WithEvents chkDuration As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtAttachedContacts As System.Windows.Forms.TextBox
    Friend WithEvents chkContact As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiBbtnContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents CalcboTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents UiBbtnContactsAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtAddContacts As System.Windows.Forms.TextBox
    Friend WithEvents chkContactAdd As DevExpress.XtraEditors.CheckEdit
End Class
