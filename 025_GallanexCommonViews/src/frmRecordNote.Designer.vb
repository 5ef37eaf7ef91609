<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecordNote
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtAssociated = New System.Windows.Forms.TextBox()
        Me.CalcboTime = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.UiChkPrivate = New DevExpress.XtraEditors.CheckEdit()
        Me.UibtnOK = New Janus.Windows.EditControls.UIButton()
        Me.UiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.UiBtnAssociatedWith = New Janus.Windows.EditControls.UIButton()
        Me.UibtnAttach = New Janus.Windows.EditControls.UIButton()
        Me.UiBbtnContacts = New Janus.Windows.EditControls.UIButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboUsers = New System.Windows.Forms.ComboBox()
        Me.CalcboDate = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAttachments = New System.Windows.Forms.TextBox()
        Me.txtAttachedTo = New System.Windows.Forms.TextBox()
        CType(Me.UiChkPrivate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Location = New System.Drawing.Point(28, 150)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(643, 309)
        Me.Panel1.TabIndex = 117
        '
        'txtAssociated
        '
        Me.txtAssociated.Enabled = False
        Me.txtAssociated.Location = New System.Drawing.Point(116, 100)
        Me.txtAssociated.Name = "txtAssociated"
        Me.txtAssociated.ReadOnly = True
        Me.txtAssociated.Size = New System.Drawing.Size(447, 21)
        Me.txtAssociated.TabIndex = 94
        '
        'CalcboTime
        '
        Me.CalcboTime.CustomFormat = "h:mm tt"
        Me.CalcboTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.CalcboTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.CalcboTime.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.CalcboTime.Location = New System.Drawing.Point(236, 44)
        Me.CalcboTime.MinuteIncrement = 15
        Me.CalcboTime.Name = "CalcboTime"
        Me.CalcboTime.ShowDropDown = False
        Me.CalcboTime.ShowUpDown = True
        Me.CalcboTime.Size = New System.Drawing.Size(72, 21)
        Me.CalcboTime.TabIndex = 115
        Me.CalcboTime.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        '
        'UiChkPrivate
        '
        Me.UiChkPrivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiChkPrivate.Location = New System.Drawing.Point(28, 475)
        Me.UiChkPrivate.Name = "UiChkPrivate"
        Me.UiChkPrivate.Properties.Caption = "Private"
        Me.UiChkPrivate.Size = New System.Drawing.Size(64, 19)
        Me.UiChkPrivate.TabIndex = 101
        '
        'UibtnOK
        '
        Me.UibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UibtnOK.Location = New System.Drawing.Point(464, 469)
        Me.UibtnOK.Name = "UibtnOK"
        Me.UibtnOK.Size = New System.Drawing.Size(100, 30)
        Me.UibtnOK.TabIndex = 106
        Me.UibtnOK.Text = "&OK"
        '
        'UiBtnCancel
        '
        Me.UiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiBtnCancel.Location = New System.Drawing.Point(571, 469)
        Me.UiBtnCancel.Name = "UiBtnCancel"
        Me.UiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnCancel.TabIndex = 107
        Me.UiBtnCancel.Text = "Cancel"
        '
        'UiBtnAssociatedWith
        '
        Me.UiBtnAssociatedWith.Enabled = False
        Me.UiBtnAssociatedWith.Location = New System.Drawing.Point(562, 99)
        Me.UiBtnAssociatedWith.Name = "UiBtnAssociatedWith"
        Me.UiBtnAssociatedWith.Size = New System.Drawing.Size(21, 23)
        Me.UiBtnAssociatedWith.TabIndex = 95
        Me.UiBtnAssociatedWith.Text = "..."
        '
        'UibtnAttach
        '
        Me.UibtnAttach.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UibtnAttach.Location = New System.Drawing.Point(591, 68)
        Me.UibtnAttach.Name = "UibtnAttach"
        Me.UibtnAttach.Size = New System.Drawing.Size(80, 24)
        Me.UibtnAttach.TabIndex = 99
        Me.UibtnAttach.Text = "Attach"
        '
        'UiBbtnContacts
        '
        Me.UiBbtnContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBbtnContacts.Location = New System.Drawing.Point(591, 12)
        Me.UiBbtnContacts.Name = "UiBbtnContacts"
        Me.UiBbtnContacts.Size = New System.Drawing.Size(80, 24)
        Me.UiBbtnContacts.TabIndex = 97
        Me.UiBbtnContacts.Text = "Contacts"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(204, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 16)
        Me.Label11.TabIndex = 113
        Me.Label11.Text = "Time:"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(28, 134)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 23)
        Me.Label10.TabIndex = 112
        Me.Label10.Text = "Details"
        '
        'cboUsers
        '
        Me.cboUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUsers.Enabled = False
        Me.cboUsers.Location = New System.Drawing.Point(410, 42)
        Me.cboUsers.Name = "cboUsers"
        Me.cboUsers.Size = New System.Drawing.Size(175, 21)
        Me.cboUsers.TabIndex = 96
        '
        'CalcboDate
        '
        Me.CalcboDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Standard
        Me.CalcboDate.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.CalcboDate.Location = New System.Drawing.Point(116, 44)
        Me.CalcboDate.Name = "CalcboDate"
        Me.CalcboDate.Size = New System.Drawing.Size(88, 21)
        Me.CalcboDate.TabIndex = 92
        Me.CalcboDate.Value = New Date(2013, 1, 12, 0, 0, 0, 0)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(28, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 109
        Me.Label7.Text = "Associate With:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(28, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 108
        Me.Label6.Text = "Attachment:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 105
        Me.Label5.Text = "Date:"
        '
        'Label3
        '
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(314, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 12)
        Me.Label3.TabIndex = 102
        Me.Label3.Text = "Record Manager"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "Contact:"
        '
        'txtAttachments
        '
        Me.txtAttachments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAttachments.Location = New System.Drawing.Point(116, 72)
        Me.txtAttachments.Name = "txtAttachments"
        Me.txtAttachments.ReadOnly = True
        Me.txtAttachments.Size = New System.Drawing.Size(467, 21)
        Me.txtAttachments.TabIndex = 116
        '
        'txtAttachedTo
        '
        Me.txtAttachedTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAttachedTo.Enabled = False
        Me.txtAttachedTo.Location = New System.Drawing.Point(118, 12)
        Me.txtAttachedTo.Name = "txtAttachedTo"
        Me.txtAttachedTo.Size = New System.Drawing.Size(467, 21)
        Me.txtAttachedTo.TabIndex = 118
        '
        'frmRecordNote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(683, 509)
        Me.Controls.Add(Me.txtAttachedTo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtAttachments)
        Me.Controls.Add(Me.txtAssociated)
        Me.Controls.Add(Me.CalcboTime)
        Me.Controls.Add(Me.UiChkPrivate)
        Me.Controls.Add(Me.UibtnOK)
        Me.Controls.Add(Me.UiBtnCancel)
        Me.Controls.Add(Me.UiBtnAssociatedWith)
        Me.Controls.Add(Me.UibtnAttach)
        Me.Controls.Add(Me.UiBbtnContacts)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cboUsers)
        Me.Controls.Add(Me.CalcboDate)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.MinimizeBox = False
        Me.Name = "frmRecordNote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Record Notes"
        CType(Me.UiChkPrivate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtAssociated As System.Windows.Forms.TextBox
    Friend WithEvents CalcboTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents UiChkPrivate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UibtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnAssociatedWith As Janus.Windows.EditControls.UIButton
    Friend WithEvents UibtnAttach As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBbtnContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboUsers As System.Windows.Forms.ComboBox
    Friend WithEvents CalcboDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAttachments As System.Windows.Forms.TextBox
    Friend WithEvents txtAttachedTo As System.Windows.Forms.TextBox
End Class
