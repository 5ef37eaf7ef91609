<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdFolderPicker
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.cboRegarding = New System.Windows.Forms.ComboBox()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.chkUseTimer = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkOpen1 = New System.Windows.Forms.CheckBox()
        Me.cboResults1 = New System.Windows.Forms.ComboBox()
        Me.cboTypes = New System.Windows.Forms.ComboBox()
        Me.lblReguard = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkCreateHistory = New System.Windows.Forms.CheckBox()
        Me.pnlActions = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtBillType = New System.Windows.Forms.TextBox()
        Me.chkOpenTimeBilled = New System.Windows.Forms.CheckBox()
        Me.pnlBottonMaster.SuspendLayout()
        Me.pnlActions.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.btnSave)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 361)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(517, 55)
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(398, 13)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 30)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(283, 13)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 30)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "OK"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'cboRegarding
        '
        Me.cboRegarding.FormattingEnabled = True
        Me.cboRegarding.Location = New System.Drawing.Point(70, 142)
        Me.cboRegarding.Name = "cboRegarding"
        Me.cboRegarding.Size = New System.Drawing.Size(421, 21)
        Me.cboRegarding.TabIndex = 42
        '
        'txtNotes
        '
        Me.txtNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.Location = New System.Drawing.Point(71, 193)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(420, 55)
        Me.txtNotes.TabIndex = 43
        '
        'chkUseTimer
        '
        Me.chkUseTimer.AutoSize = True
        Me.chkUseTimer.Location = New System.Drawing.Point(71, 263)
        Me.chkUseTimer.Name = "chkUseTimer"
        Me.chkUseTimer.Size = New System.Drawing.Size(143, 17)
        Me.chkUseTimer.TabIndex = 45
        Me.chkUseTimer.Text = "Open with Timer running"
        Me.chkUseTimer.UseVisualStyleBackColor = True
        Me.chkUseTimer.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Action:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(243, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Activity Type"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(271, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Results"
        '
        'chkOpen1
        '
        Me.chkOpen1.AutoSize = True
        Me.chkOpen1.Location = New System.Drawing.Point(70, 52)
        Me.chkOpen1.Name = "chkOpen1"
        Me.chkOpen1.Size = New System.Drawing.Size(161, 17)
        Me.chkOpen1.TabIndex = 44
        Me.chkOpen1.Text = "Open History to enter notes"
        Me.chkOpen1.UseVisualStyleBackColor = True
        '
        'cboResults1
        '
        Me.cboResults1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboResults1.Enabled = False
        Me.cboResults1.FormattingEnabled = True
        Me.cboResults1.Location = New System.Drawing.Point(313, 82)
        Me.cboResults1.Name = "cboResults1"
        Me.cboResults1.Size = New System.Drawing.Size(178, 21)
        Me.cboResults1.TabIndex = 41
        '
        'cboTypes
        '
        Me.cboTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypes.Enabled = False
        Me.cboTypes.FormattingEnabled = True
        Me.cboTypes.Location = New System.Drawing.Point(313, 50)
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Size = New System.Drawing.Size(178, 21)
        Me.cboTypes.TabIndex = 40
        '
        'lblReguard
        '
        Me.lblReguard.AutoSize = True
        Me.lblReguard.Location = New System.Drawing.Point(71, 123)
        Me.lblReguard.Name = "lblReguard"
        Me.lblReguard.Size = New System.Drawing.Size(60, 13)
        Me.lblReguard.TabIndex = 49
        Me.lblReguard.Text = "Regarding:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(71, 175)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 50
        Me.Label7.Text = "Details/Notes:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 16)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Option:"
        '
        'chkCreateHistory
        '
        Me.chkCreateHistory.AutoSize = True
        Me.chkCreateHistory.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCreateHistory.Location = New System.Drawing.Point(77, 23)
        Me.chkCreateHistory.Name = "chkCreateHistory"
        Me.chkCreateHistory.Size = New System.Drawing.Size(285, 20)
        Me.chkCreateHistory.TabIndex = 52
        Me.chkCreateHistory.Text = "Create a history when opening this document"
        Me.chkCreateHistory.UseVisualStyleBackColor = True
        '
        'pnlActions
        '
        Me.pnlActions.Controls.Add(Me.Label3)
        Me.pnlActions.Controls.Add(Me.txtBillType)
        Me.pnlActions.Controls.Add(Me.chkOpenTimeBilled)
        Me.pnlActions.Controls.Add(Me.chkOpen1)
        Me.pnlActions.Controls.Add(Me.Label7)
        Me.pnlActions.Controls.Add(Me.lblReguard)
        Me.pnlActions.Controls.Add(Me.cboRegarding)
        Me.pnlActions.Controls.Add(Me.cboTypes)
        Me.pnlActions.Controls.Add(Me.txtNotes)
        Me.pnlActions.Controls.Add(Me.cboResults1)
        Me.pnlActions.Controls.Add(Me.chkUseTimer)
        Me.pnlActions.Controls.Add(Me.Label2)
        Me.pnlActions.Controls.Add(Me.Label5)
        Me.pnlActions.Controls.Add(Me.Label4)
        Me.pnlActions.Enabled = False
        Me.pnlActions.Location = New System.Drawing.Point(7, 56)
        Me.pnlActions.Name = "pnlActions"
        Me.pnlActions.Size = New System.Drawing.Size(516, 292)
        Me.pnlActions.TabIndex = 53
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(282, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Type"
        '
        'txtBillType
        '
        Me.txtBillType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBillType.Enabled = False
        Me.txtBillType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBillType.Location = New System.Drawing.Point(315, 8)
        Me.txtBillType.Name = "txtBillType"
        Me.txtBillType.Size = New System.Drawing.Size(176, 20)
        Me.txtBillType.TabIndex = 52
        '
        'chkOpenTimeBilled
        '
        Me.chkOpenTimeBilled.AutoSize = True
        Me.chkOpenTimeBilled.Location = New System.Drawing.Point(70, 8)
        Me.chkOpenTimeBilled.Name = "chkOpenTimeBilled"
        Me.chkOpenTimeBilled.Size = New System.Drawing.Size(176, 17)
        Me.chkOpenTimeBilled.TabIndex = 51
        Me.chkOpenTimeBilled.Text = "Open Time Billed to enter notes"
        Me.chkOpenTimeBilled.UseVisualStyleBackColor = True
        '
        'wzdFolderPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 416)
        Me.Controls.Add(Me.pnlActions)
        Me.Controls.Add(Me.chkCreateHistory)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdFolderPicker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FolderPicker Options"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.chkCreateHistory, 0)
        Me.Controls.SetChildIndex(Me.pnlActions, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlActions.ResumeLayout(False)
        Me.pnlActions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cboRegarding As System.Windows.Forms.ComboBox
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents chkUseTimer As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkOpen1 As System.Windows.Forms.CheckBox
    Friend WithEvents cboResults1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboTypes As System.Windows.Forms.ComboBox
    Friend WithEvents lblReguard As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkCreateHistory As System.Windows.Forms.CheckBox
    Friend WithEvents pnlActions As System.Windows.Forms.Panel
    Friend WithEvents chkOpenTimeBilled As System.Windows.Forms.CheckBox
    Friend WithEvents txtBillType As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
