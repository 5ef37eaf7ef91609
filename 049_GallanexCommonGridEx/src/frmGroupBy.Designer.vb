<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupBy
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radNoChange As System.Windows.Forms.RadioButton
    Friend WithEvents radCollapseAll As System.Windows.Forms.RadioButton
    Friend WithEvents radExpandAll As System.Windows.Forms.RadioButton
    Friend WithEvents GroupPanel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupPanel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupPanel3 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupPanel4 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents optAscending0 As System.Windows.Forms.RadioButton
    Friend WithEvents optDescending0 As System.Windows.Forms.RadioButton
    Friend WithEvents cboColumn0 As System.Windows.Forms.ComboBox
    Friend WithEvents optDescending1 As System.Windows.Forms.RadioButton
    Friend WithEvents optAscending1 As System.Windows.Forms.RadioButton
    Friend WithEvents cboColumn1 As System.Windows.Forms.ComboBox
    Friend WithEvents optDescending2 As System.Windows.Forms.RadioButton
    Friend WithEvents optAscending2 As System.Windows.Forms.RadioButton
    Friend WithEvents cboColumn2 As System.Windows.Forms.ComboBox
    Friend WithEvents optDescending3 As System.Windows.Forms.RadioButton
    Friend WithEvents optAscending3 As System.Windows.Forms.RadioButton
    Friend WithEvents cboColumn3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiBtnClearAll As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.optDescending0 = New System.Windows.Forms.RadioButton()
        Me.optAscending0 = New System.Windows.Forms.RadioButton()
        Me.cboColumn0 = New System.Windows.Forms.ComboBox()
        Me.optDescending1 = New System.Windows.Forms.RadioButton()
        Me.optAscending1 = New System.Windows.Forms.RadioButton()
        Me.cboColumn1 = New System.Windows.Forms.ComboBox()
        Me.optDescending2 = New System.Windows.Forms.RadioButton()
        Me.optAscending2 = New System.Windows.Forms.RadioButton()
        Me.cboColumn2 = New System.Windows.Forms.ComboBox()
        Me.optDescending3 = New System.Windows.Forms.RadioButton()
        Me.optAscending3 = New System.Windows.Forms.RadioButton()
        Me.cboColumn3 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnClearAll = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radNoChange = New System.Windows.Forms.RadioButton()
        Me.radCollapseAll = New System.Windows.Forms.RadioButton()
        Me.radExpandAll = New System.Windows.Forms.RadioButton()
        Me.GroupPanel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupPanel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupPanel3 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupPanel4 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.GroupPanel3.SuspendLayout()
        Me.GroupPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'optDescending0
        '
        Me.optDescending0.AutoSize = True
        Me.optDescending0.BackColor = System.Drawing.Color.Transparent
        Me.optDescending0.Enabled = False
        Me.optDescending0.Location = New System.Drawing.Point(262, 24)
        Me.optDescending0.Name = "optDescending0"
        Me.optDescending0.Size = New System.Drawing.Size(91, 17)
        Me.optDescending0.TabIndex = 2
        Me.optDescending0.Text = "Descending"
        Me.optDescending0.UseVisualStyleBackColor = False
        '
        'optAscending0
        '
        Me.optAscending0.AutoSize = True
        Me.optAscending0.BackColor = System.Drawing.Color.Transparent
        Me.optAscending0.Checked = True
        Me.optAscending0.Enabled = False
        Me.optAscending0.Location = New System.Drawing.Point(262, 5)
        Me.optAscending0.Name = "optAscending0"
        Me.optAscending0.Size = New System.Drawing.Size(83, 17)
        Me.optAscending0.TabIndex = 1
        Me.optAscending0.TabStop = True
        Me.optAscending0.Text = "Ascending"
        Me.optAscending0.UseVisualStyleBackColor = False
        '
        'cboColumn0
        '
        Me.cboColumn0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumn0.Location = New System.Drawing.Point(39, 12)
        Me.cboColumn0.Name = "cboColumn0"
        Me.cboColumn0.Size = New System.Drawing.Size(213, 21)
        Me.cboColumn0.TabIndex = 0
        '
        'optDescending1
        '
        Me.optDescending1.AutoSize = True
        Me.optDescending1.BackColor = System.Drawing.Color.Transparent
        Me.optDescending1.Enabled = False
        Me.optDescending1.Location = New System.Drawing.Point(262, 26)
        Me.optDescending1.Name = "optDescending1"
        Me.optDescending1.Size = New System.Drawing.Size(91, 17)
        Me.optDescending1.TabIndex = 2
        Me.optDescending1.Text = "Descending"
        Me.optDescending1.UseVisualStyleBackColor = False
        '
        'optAscending1
        '
        Me.optAscending1.AutoSize = True
        Me.optAscending1.BackColor = System.Drawing.Color.Transparent
        Me.optAscending1.Checked = True
        Me.optAscending1.Enabled = False
        Me.optAscending1.Location = New System.Drawing.Point(262, 7)
        Me.optAscending1.Name = "optAscending1"
        Me.optAscending1.Size = New System.Drawing.Size(83, 17)
        Me.optAscending1.TabIndex = 1
        Me.optAscending1.TabStop = True
        Me.optAscending1.Text = "Ascending"
        Me.optAscending1.UseVisualStyleBackColor = False
        '
        'cboColumn1
        '
        Me.cboColumn1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumn1.Location = New System.Drawing.Point(39, 14)
        Me.cboColumn1.Name = "cboColumn1"
        Me.cboColumn1.Size = New System.Drawing.Size(213, 21)
        Me.cboColumn1.TabIndex = 0
        '
        'optDescending2
        '
        Me.optDescending2.AutoSize = True
        Me.optDescending2.BackColor = System.Drawing.Color.Transparent
        Me.optDescending2.Enabled = False
        Me.optDescending2.Location = New System.Drawing.Point(262, 26)
        Me.optDescending2.Name = "optDescending2"
        Me.optDescending2.Size = New System.Drawing.Size(91, 17)
        Me.optDescending2.TabIndex = 2
        Me.optDescending2.Text = "Descending"
        Me.optDescending2.UseVisualStyleBackColor = False
        '
        'optAscending2
        '
        Me.optAscending2.AutoSize = True
        Me.optAscending2.BackColor = System.Drawing.Color.Transparent
        Me.optAscending2.Checked = True
        Me.optAscending2.Enabled = False
        Me.optAscending2.Location = New System.Drawing.Point(262, 7)
        Me.optAscending2.Name = "optAscending2"
        Me.optAscending2.Size = New System.Drawing.Size(83, 17)
        Me.optAscending2.TabIndex = 1
        Me.optAscending2.TabStop = True
        Me.optAscending2.Text = "Ascending"
        Me.optAscending2.UseVisualStyleBackColor = False
        '
        'cboColumn2
        '
        Me.cboColumn2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumn2.Location = New System.Drawing.Point(39, 14)
        Me.cboColumn2.Name = "cboColumn2"
        Me.cboColumn2.Size = New System.Drawing.Size(213, 21)
        Me.cboColumn2.TabIndex = 0
        '
        'optDescending3
        '
        Me.optDescending3.AutoSize = True
        Me.optDescending3.BackColor = System.Drawing.Color.Transparent
        Me.optDescending3.Enabled = False
        Me.optDescending3.Location = New System.Drawing.Point(262, 26)
        Me.optDescending3.Name = "optDescending3"
        Me.optDescending3.Size = New System.Drawing.Size(91, 17)
        Me.optDescending3.TabIndex = 2
        Me.optDescending3.Text = "Descending"
        Me.optDescending3.UseVisualStyleBackColor = False
        '
        'optAscending3
        '
        Me.optAscending3.AutoSize = True
        Me.optAscending3.BackColor = System.Drawing.Color.Transparent
        Me.optAscending3.Checked = True
        Me.optAscending3.Enabled = False
        Me.optAscending3.Location = New System.Drawing.Point(262, 7)
        Me.optAscending3.Name = "optAscending3"
        Me.optAscending3.Size = New System.Drawing.Size(83, 17)
        Me.optAscending3.TabIndex = 1
        Me.optAscending3.TabStop = True
        Me.optAscending3.Text = "Ascending"
        Me.optAscending3.UseVisualStyleBackColor = False
        '
        'cboColumn3
        '
        Me.cboColumn3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumn3.Location = New System.Drawing.Point(39, 14)
        Me.cboColumn3.Name = "cboColumn3"
        Me.cboColumn3.Size = New System.Drawing.Size(213, 21)
        Me.cboColumn3.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 220)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Expand/Collapse:"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(156, 256)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 25
        Me.uiBtnOK.Text = "&OK"
        '
        'uiBtnClearAll
        '
        Me.uiBtnClearAll.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.uiBtnClearAll.Location = New System.Drawing.Point(12, 256)
        Me.uiBtnClearAll.Name = "uiBtnClearAll"
        Me.uiBtnClearAll.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClearAll.TabIndex = 26
        Me.uiBtnClearAll.Text = "Clear &All"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(262, 256)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 37
        Me.uiBtnCancel.Text = "Cancel"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radNoChange)
        Me.Panel1.Controls.Add(Me.radCollapseAll)
        Me.Panel1.Controls.Add(Me.radExpandAll)
        Me.Panel1.Location = New System.Drawing.Point(125, 211)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(243, 34)
        Me.Panel1.TabIndex = 40
        '
        'radNoChange
        '
        Me.radNoChange.BackColor = System.Drawing.Color.Transparent
        Me.radNoChange.Checked = True
        Me.radNoChange.Enabled = False
        Me.radNoChange.Location = New System.Drawing.Point(149, 7)
        Me.radNoChange.Name = "radNoChange"
        Me.radNoChange.Size = New System.Drawing.Size(88, 18)
        Me.radNoChange.TabIndex = 4
        Me.radNoChange.TabStop = True
        Me.radNoChange.Text = "No Change"
        Me.radNoChange.UseVisualStyleBackColor = False
        '
        'radCollapseAll
        '
        Me.radCollapseAll.BackColor = System.Drawing.Color.Transparent
        Me.radCollapseAll.Enabled = False
        Me.radCollapseAll.Location = New System.Drawing.Point(68, 7)
        Me.radCollapseAll.Name = "radCollapseAll"
        Me.radCollapseAll.Size = New System.Drawing.Size(84, 18)
        Me.radCollapseAll.TabIndex = 3
        Me.radCollapseAll.Text = "Collpase All"
        Me.radCollapseAll.UseVisualStyleBackColor = False
        '
        'radExpandAll
        '
        Me.radExpandAll.BackColor = System.Drawing.Color.Transparent
        Me.radExpandAll.Enabled = False
        Me.radExpandAll.Location = New System.Drawing.Point(2, 7)
        Me.radExpandAll.Name = "radExpandAll"
        Me.radExpandAll.Size = New System.Drawing.Size(75, 18)
        Me.radExpandAll.TabIndex = 2
        Me.radExpandAll.Text = "Expand all"
        Me.radExpandAll.UseVisualStyleBackColor = False
        '
        'GroupPanel1
        '
        Me.GroupPanel1.Controls.Add(Me.Label2)
        Me.GroupPanel1.Controls.Add(Me.optDescending0)
        Me.GroupPanel1.Controls.Add(Me.cboColumn0)
        Me.GroupPanel1.Controls.Add(Me.optAscending0)
        Me.GroupPanel1.Location = New System.Drawing.Point(12, 12)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(356, 49)
        Me.GroupPanel1.TabIndex = 41
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 13)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "1st"
        '
        'GroupPanel2
        '
        Me.GroupPanel2.Controls.Add(Me.optDescending1)
        Me.GroupPanel2.Controls.Add(Me.Label3)
        Me.GroupPanel2.Controls.Add(Me.cboColumn1)
        Me.GroupPanel2.Controls.Add(Me.optAscending1)
        Me.GroupPanel2.Location = New System.Drawing.Point(12, 60)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(356, 49)
        Me.GroupPanel2.TabIndex = 43
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "2nd"
        '
        'GroupPanel3
        '
        Me.GroupPanel3.Controls.Add(Me.optDescending2)
        Me.GroupPanel3.Controls.Add(Me.Label4)
        Me.GroupPanel3.Controls.Add(Me.cboColumn2)
        Me.GroupPanel3.Controls.Add(Me.optAscending2)
        Me.GroupPanel3.Location = New System.Drawing.Point(12, 108)
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Size = New System.Drawing.Size(356, 49)
        Me.GroupPanel3.TabIndex = 44
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 13)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "3rd"
        '
        'GroupPanel4
        '
        Me.GroupPanel4.Controls.Add(Me.optDescending3)
        Me.GroupPanel4.Controls.Add(Me.Label5)
        Me.GroupPanel4.Controls.Add(Me.cboColumn3)
        Me.GroupPanel4.Controls.Add(Me.optAscending3)
        Me.GroupPanel4.Location = New System.Drawing.Point(12, 156)
        Me.GroupPanel4.Name = "GroupPanel4"
        Me.GroupPanel4.Size = New System.Drawing.Size(356, 49)
        Me.GroupPanel4.TabIndex = 44
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 13)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "4th"
        '
        'frmGroupBy
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(384, 296)
        Me.Controls.Add(Me.GroupPanel4)
        Me.Controls.Add(Me.GroupPanel3)
        Me.Controls.Add(Me.GroupPanel2)
        Me.Controls.Add(Me.GroupPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnClearAll)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGroupBy"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Group By"
        Me.Panel1.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel2.PerformLayout()
        Me.GroupPanel3.ResumeLayout(False)
        Me.GroupPanel3.PerformLayout()
        Me.GroupPanel4.ResumeLayout(False)
        Me.GroupPanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
