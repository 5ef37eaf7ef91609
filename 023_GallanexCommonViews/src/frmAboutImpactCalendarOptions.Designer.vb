<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpactCalendarOptions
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
        Me.cboStartDate = New System.Windows.Forms.ComboBox()
        Me.cboLabel1 = New System.Windows.Forms.ComboBox()
        Me.uichkCalendarSwitch = New DevExpress.XtraEditors.CheckEdit()
        Me.cboEndDate = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.cboLabel2 = New System.Windows.Forms.ComboBox()
        Me.cboDataEntry = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.uichkCalendarSwitch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 313)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(402, 65)
        '
        'cboStartDate
        '
        Me.cboStartDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartDate.FormattingEnabled = True
        Me.cboStartDate.Location = New System.Drawing.Point(96, 120)
        Me.cboStartDate.Name = "cboStartDate"
        Me.cboStartDate.Size = New System.Drawing.Size(279, 21)
        Me.cboStartDate.TabIndex = 1
        '
        'cboLabel1
        '
        Me.cboLabel1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabel1.FormattingEnabled = True
        Me.cboLabel1.Location = New System.Drawing.Point(96, 24)
        Me.cboLabel1.Name = "cboLabel1"
        Me.cboLabel1.Size = New System.Drawing.Size(283, 21)
        Me.cboLabel1.TabIndex = 0
        '
        'uichkCalendarSwitch
        '
        Me.uichkCalendarSwitch.Location = New System.Drawing.Point(94, 275)
        Me.uichkCalendarSwitch.Name = "uichkCalendarSwitch"
        Me.uichkCalendarSwitch.Properties.Caption = "Display this custom table on the calendar view *"
        Me.uichkCalendarSwitch.Size = New System.Drawing.Size(251, 19)
        Me.uichkCalendarSwitch.TabIndex = 0
        Me.uichkCalendarSwitch.Visible = False
        '
        'cboEndDate
        '
        Me.cboEndDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEndDate.FormattingEnabled = True
        Me.cboEndDate.Location = New System.Drawing.Point(96, 147)
        Me.cboEndDate.Name = "cboEndDate"
        Me.cboEndDate.Size = New System.Drawing.Size(279, 21)
        Me.cboEndDate.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(100, 77)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(279, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "This field will be displayed on the activity on the calendar"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(36, 153)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "End Time:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(96, 173)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(268, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "If Start and End are the same records will be Timeless."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Activity Label:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 126)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Start Time:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(260, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(124, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'cboLabel2
        '
        Me.cboLabel2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabel2.FormattingEnabled = True
        Me.cboLabel2.Location = New System.Drawing.Point(96, 51)
        Me.cboLabel2.Name = "cboLabel2"
        Me.cboLabel2.Size = New System.Drawing.Size(283, 21)
        Me.cboLabel2.TabIndex = 35
        '
        'cboDataEntry
        '
        Me.cboDataEntry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataEntry.FormattingEnabled = True
        Me.cboDataEntry.Location = New System.Drawing.Point(96, 214)
        Me.cboDataEntry.Name = "cboDataEntry"
        Me.cboDataEntry.Size = New System.Drawing.Size(279, 21)
        Me.cboDataEntry.TabIndex = 37
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 219)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Data-Entry :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(98, 240)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(275, 13)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Select the data entry form to use when you double-click"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAboutImpactCalendarOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(402, 378)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.uichkCalendarSwitch)
        Me.Controls.Add(Me.cboDataEntry)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboLabel2)
        Me.Controls.Add(Me.cboStartDate)
        Me.Controls.Add(Me.cboLabel1)
        Me.Controls.Add(Me.cboEndDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Name = "frmAboutImpactCalendarOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calendar Options"
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.cboEndDate, 0)
        Me.Controls.SetChildIndex(Me.cboLabel1, 0)
        Me.Controls.SetChildIndex(Me.cboStartDate, 0)
        Me.Controls.SetChildIndex(Me.cboLabel2, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.cboDataEntry, 0)
        Me.Controls.SetChildIndex(Me.uichkCalendarSwitch, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.uichkCalendarSwitch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboStartDate As System.Windows.Forms.ComboBox
    Friend WithEvents cboLabel1 As System.Windows.Forms.ComboBox
    Friend WithEvents uichkCalendarSwitch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboEndDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents cboLabel2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboDataEntry As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label7 As Label
End Class
