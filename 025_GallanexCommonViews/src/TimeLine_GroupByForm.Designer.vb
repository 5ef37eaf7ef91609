<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimeLine_GroupByForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimeLine_GroupByForm))
        Me.optDescending0 = New System.Windows.Forms.RadioButton
        Me.optAscending0 = New System.Windows.Forms.RadioButton
        Me.cboField0 = New System.Windows.Forms.ComboBox
        Me.optDescending1 = New System.Windows.Forms.RadioButton
        Me.optAscending1 = New System.Windows.Forms.RadioButton
        Me.cboField1 = New System.Windows.Forms.ComboBox
        Me.optDescending2 = New System.Windows.Forms.RadioButton
        Me.optAscending2 = New System.Windows.Forms.RadioButton
        Me.cboField2 = New System.Windows.Forms.ComboBox
        Me.optDescending3 = New System.Windows.Forms.RadioButton
        Me.optAscending3 = New System.Windows.Forms.RadioButton
        Me.cboField3 = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboExpandCollapse = New System.Windows.Forms.ComboBox
        Me.chkRowHeader = New System.Windows.Forms.CheckBox
        Me.pnlStyleSCrolBars = New DevExpress.XtraEditors.GroupControl
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        CType(Me.pnlStyleSCrolBars, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStyleSCrolBars.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'optDescending0
        '
        Me.optDescending0.Enabled = False
        Me.optDescending0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optDescending0.Location = New System.Drawing.Point(89, 7)
        Me.optDescending0.Name = "optDescending0"
        Me.optDescending0.Size = New System.Drawing.Size(74, 17)
        Me.optDescending0.TabIndex = 2
        Me.optDescending0.Text = "Descending"
        '
        'optAscending0
        '
        Me.optAscending0.Checked = True
        Me.optAscending0.Enabled = False
        Me.optAscending0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optAscending0.Location = New System.Drawing.Point(9, 7)
        Me.optAscending0.Name = "optAscending0"
        Me.optAscending0.Size = New System.Drawing.Size(78, 17)
        Me.optAscending0.TabIndex = 1
        Me.optAscending0.TabStop = True
        Me.optAscending0.Text = "Ascending"
        '
        'cboField0
        '
        Me.cboField0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField0.Location = New System.Drawing.Point(83, 32)
        Me.cboField0.Name = "cboField0"
        Me.cboField0.Size = New System.Drawing.Size(180, 21)
        Me.cboField0.TabIndex = 0
        '
        'optDescending1
        '
        Me.optDescending1.Enabled = False
        Me.optDescending1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optDescending1.Location = New System.Drawing.Point(89, 4)
        Me.optDescending1.Name = "optDescending1"
        Me.optDescending1.Size = New System.Drawing.Size(74, 17)
        Me.optDescending1.TabIndex = 2
        Me.optDescending1.Text = "Descending"
        '
        'optAscending1
        '
        Me.optAscending1.Checked = True
        Me.optAscending1.Enabled = False
        Me.optAscending1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optAscending1.Location = New System.Drawing.Point(9, 4)
        Me.optAscending1.Name = "optAscending1"
        Me.optAscending1.Size = New System.Drawing.Size(78, 17)
        Me.optAscending1.TabIndex = 1
        Me.optAscending1.TabStop = True
        Me.optAscending1.Text = "Ascending"
        '
        'cboField1
        '
        Me.cboField1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField1.Location = New System.Drawing.Point(83, 59)
        Me.cboField1.Name = "cboField1"
        Me.cboField1.Size = New System.Drawing.Size(180, 21)
        Me.cboField1.TabIndex = 0
        '
        'optDescending2
        '
        Me.optDescending2.Enabled = False
        Me.optDescending2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optDescending2.Location = New System.Drawing.Point(89, 2)
        Me.optDescending2.Name = "optDescending2"
        Me.optDescending2.Size = New System.Drawing.Size(74, 17)
        Me.optDescending2.TabIndex = 2
        Me.optDescending2.Text = "Descending"
        '
        'optAscending2
        '
        Me.optAscending2.Checked = True
        Me.optAscending2.Enabled = False
        Me.optAscending2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optAscending2.Location = New System.Drawing.Point(9, 2)
        Me.optAscending2.Name = "optAscending2"
        Me.optAscending2.Size = New System.Drawing.Size(78, 17)
        Me.optAscending2.TabIndex = 1
        Me.optAscending2.TabStop = True
        Me.optAscending2.Text = "Ascending"
        '
        'cboField2
        '
        Me.cboField2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField2.Location = New System.Drawing.Point(83, 86)
        Me.cboField2.Name = "cboField2"
        Me.cboField2.Size = New System.Drawing.Size(180, 21)
        Me.cboField2.TabIndex = 0
        '
        'optDescending3
        '
        Me.optDescending3.Enabled = False
        Me.optDescending3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optDescending3.Location = New System.Drawing.Point(89, 2)
        Me.optDescending3.Name = "optDescending3"
        Me.optDescending3.Size = New System.Drawing.Size(74, 17)
        Me.optDescending3.TabIndex = 2
        Me.optDescending3.Text = "Descending"
        '
        'optAscending3
        '
        Me.optAscending3.Checked = True
        Me.optAscending3.Enabled = False
        Me.optAscending3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optAscending3.Location = New System.Drawing.Point(9, 2)
        Me.optAscending3.Name = "optAscending3"
        Me.optAscending3.Size = New System.Drawing.Size(78, 17)
        Me.optAscending3.TabIndex = 1
        Me.optAscending3.TabStop = True
        Me.optAscending3.Text = "Ascending"
        '
        'cboField3
        '
        Me.cboField3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField3.Location = New System.Drawing.Point(83, 113)
        Me.cboField3.Name = "cboField3"
        Me.cboField3.Size = New System.Drawing.Size(180, 21)
        Me.cboField3.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(258, 276)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 30)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(364, 276)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 30)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'btnClear
        '
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClear.Location = New System.Drawing.Point(12, 276)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(100, 30)
        Me.btnClear.TabIndex = 6
        Me.btnClear.Text = "Clear All"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(216, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Expand/Collapse:"
        '
        'cboExpandCollapse
        '
        Me.cboExpandCollapse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExpandCollapse.Location = New System.Drawing.Point(325, 37)
        Me.cboExpandCollapse.Name = "cboExpandCollapse"
        Me.cboExpandCollapse.Size = New System.Drawing.Size(112, 21)
        Me.cboExpandCollapse.TabIndex = 8
        '
        'chkRowHeader
        '
        Me.chkRowHeader.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRowHeader.Location = New System.Drawing.Point(6, 39)
        Me.chkRowHeader.Name = "chkRowHeader"
        Me.chkRowHeader.Size = New System.Drawing.Size(204, 17)
        Me.chkRowHeader.TabIndex = 9
        Me.chkRowHeader.Text = "Show Last Group as Row Header"
        '
        'pnlStyleSCrolBars
        '
        Me.pnlStyleSCrolBars.Appearance.BackColor = System.Drawing.Color.Yellow
        Me.pnlStyleSCrolBars.Appearance.Options.UseBackColor = True
        Me.pnlStyleSCrolBars.Controls.Add(Me.Panel4)
        Me.pnlStyleSCrolBars.Controls.Add(Me.Label5)
        Me.pnlStyleSCrolBars.Controls.Add(Me.Panel3)
        Me.pnlStyleSCrolBars.Controls.Add(Me.Label4)
        Me.pnlStyleSCrolBars.Controls.Add(Me.Panel2)
        Me.pnlStyleSCrolBars.Controls.Add(Me.Label3)
        Me.pnlStyleSCrolBars.Controls.Add(Me.Panel1)
        Me.pnlStyleSCrolBars.Controls.Add(Me.Label2)
        Me.pnlStyleSCrolBars.Controls.Add(Me.cboField3)
        Me.pnlStyleSCrolBars.Controls.Add(Me.cboField2)
        Me.pnlStyleSCrolBars.Controls.Add(Me.cboField1)
        Me.pnlStyleSCrolBars.Controls.Add(Me.cboField0)
        Me.pnlStyleSCrolBars.Location = New System.Drawing.Point(12, 12)
        Me.pnlStyleSCrolBars.Name = "pnlStyleSCrolBars"
        Me.pnlStyleSCrolBars.Size = New System.Drawing.Size(452, 147)
        Me.pnlStyleSCrolBars.TabIndex = 10
        Me.pnlStyleSCrolBars.Text = "Group By"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(27, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Then By:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(27, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Then By:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(27, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Then By:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(22, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Group By:"
        '
        'GroupControl1
        '
        Me.GroupControl1.Appearance.BackColor = System.Drawing.Color.Yellow
        Me.GroupControl1.Appearance.Options.UseBackColor = True
        Me.GroupControl1.Controls.Add(Me.cboExpandCollapse)
        Me.GroupControl1.Controls.Add(Me.Label1)
        Me.GroupControl1.Controls.Add(Me.chkRowHeader)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 173)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(452, 76)
        Me.GroupControl1.TabIndex = 12
        Me.GroupControl1.Text = "Options"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.optAscending0)
        Me.Panel1.Controls.Add(Me.optDescending0)
        Me.Panel1.Location = New System.Drawing.Point(269, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(178, 26)
        Me.Panel1.TabIndex = 12
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.optAscending1)
        Me.Panel2.Controls.Add(Me.optDescending1)
        Me.Panel2.Location = New System.Drawing.Point(269, 58)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(178, 26)
        Me.Panel2.TabIndex = 13
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.optAscending2)
        Me.Panel3.Controls.Add(Me.optDescending2)
        Me.Panel3.Location = New System.Drawing.Point(269, 84)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(178, 26)
        Me.Panel3.TabIndex = 14
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.optDescending3)
        Me.Panel4.Controls.Add(Me.optAscending3)
        Me.Panel4.Location = New System.Drawing.Point(269, 110)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(178, 26)
        Me.Panel4.TabIndex = 14
        '
        'TimeLine_GroupByForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(474, 318)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.pnlStyleSCrolBars)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TimeLine_GroupByForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Group By"
        CType(Me.pnlStyleSCrolBars, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStyleSCrolBars.ResumeLayout(False)
        Me.pnlStyleSCrolBars.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optAscending0 As System.Windows.Forms.RadioButton
    Friend WithEvents optDescending0 As System.Windows.Forms.RadioButton
    Friend WithEvents cboField0 As System.Windows.Forms.ComboBox
    Friend WithEvents optDescending1 As System.Windows.Forms.RadioButton
    Friend WithEvents optAscending1 As System.Windows.Forms.RadioButton
    Friend WithEvents cboField1 As System.Windows.Forms.ComboBox
    Friend WithEvents optDescending2 As System.Windows.Forms.RadioButton
    Friend WithEvents optAscending2 As System.Windows.Forms.RadioButton
    Friend WithEvents cboField2 As System.Windows.Forms.ComboBox
    Friend WithEvents optDescending3 As System.Windows.Forms.RadioButton
    Friend WithEvents optAscending3 As System.Windows.Forms.RadioButton
    Friend WithEvents cboField3 As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboExpandCollapse As System.Windows.Forms.ComboBox
    Friend WithEvents chkRowHeader As System.Windows.Forms.CheckBox
    Friend WithEvents pnlStyleSCrolBars As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
