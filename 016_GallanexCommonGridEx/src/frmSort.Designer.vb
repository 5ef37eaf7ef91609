Partial Class frmSort

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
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
    Friend WithEvents uiBtnClear As Janus.Windows.EditControls.UIButton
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
        Me.uiBtnClear = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GroupPanel3.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.GroupPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'optDescending0
        '
        Me.optDescending0.BackColor = System.Drawing.Color.Transparent
        Me.optDescending0.Enabled = False
        Me.optDescending0.Location = New System.Drawing.Point(265, 21)
        Me.optDescending0.Name = "optDescending0"
        Me.optDescending0.Size = New System.Drawing.Size(88, 18)
        Me.optDescending0.TabIndex = 2
        Me.optDescending0.Text = "Descending"
        Me.optDescending0.UseVisualStyleBackColor = False
        '
        'optAscending0
        '
        Me.optAscending0.BackColor = System.Drawing.Color.Transparent
        Me.optAscending0.Checked = True
        Me.optAscending0.Enabled = False
        Me.optAscending0.Location = New System.Drawing.Point(265, 2)
        Me.optAscending0.Name = "optAscending0"
        Me.optAscending0.Size = New System.Drawing.Size(88, 18)
        Me.optAscending0.TabIndex = 1
        Me.optAscending0.TabStop = True
        Me.optAscending0.Text = "Ascending"
        Me.optAscending0.UseVisualStyleBackColor = False
        '
        'cboColumn0
        '
        Me.cboColumn0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumn0.Location = New System.Drawing.Point(10, 10)
        Me.cboColumn0.Name = "cboColumn0"
        Me.cboColumn0.Size = New System.Drawing.Size(234, 21)
        Me.cboColumn0.TabIndex = 0
        '
        'optDescending1
        '
        Me.optDescending1.BackColor = System.Drawing.Color.Transparent
        Me.optDescending1.Enabled = False
        Me.optDescending1.Location = New System.Drawing.Point(265, 21)
        Me.optDescending1.Name = "optDescending1"
        Me.optDescending1.Size = New System.Drawing.Size(88, 18)
        Me.optDescending1.TabIndex = 2
        Me.optDescending1.Text = "Descending"
        Me.optDescending1.UseVisualStyleBackColor = False
        '
        'optAscending1
        '
        Me.optAscending1.BackColor = System.Drawing.Color.Transparent
        Me.optAscending1.Checked = True
        Me.optAscending1.Enabled = False
        Me.optAscending1.Location = New System.Drawing.Point(265, 2)
        Me.optAscending1.Name = "optAscending1"
        Me.optAscending1.Size = New System.Drawing.Size(88, 18)
        Me.optAscending1.TabIndex = 1
        Me.optAscending1.TabStop = True
        Me.optAscending1.Text = "Ascending"
        Me.optAscending1.UseVisualStyleBackColor = False
        '
        'cboColumn1
        '
        Me.cboColumn1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumn1.Location = New System.Drawing.Point(10, 10)
        Me.cboColumn1.Name = "cboColumn1"
        Me.cboColumn1.Size = New System.Drawing.Size(234, 21)
        Me.cboColumn1.TabIndex = 0
        '
        'optDescending2
        '
        Me.optDescending2.BackColor = System.Drawing.Color.Transparent
        Me.optDescending2.Enabled = False
        Me.optDescending2.Location = New System.Drawing.Point(265, 21)
        Me.optDescending2.Name = "optDescending2"
        Me.optDescending2.Size = New System.Drawing.Size(88, 18)
        Me.optDescending2.TabIndex = 2
        Me.optDescending2.Text = "Descending"
        Me.optDescending2.UseVisualStyleBackColor = False
        '
        'optAscending2
        '
        Me.optAscending2.BackColor = System.Drawing.Color.Transparent
        Me.optAscending2.Checked = True
        Me.optAscending2.Enabled = False
        Me.optAscending2.Location = New System.Drawing.Point(265, 2)
        Me.optAscending2.Name = "optAscending2"
        Me.optAscending2.Size = New System.Drawing.Size(88, 18)
        Me.optAscending2.TabIndex = 1
        Me.optAscending2.TabStop = True
        Me.optAscending2.Text = "Ascending"
        Me.optAscending2.UseVisualStyleBackColor = False
        '
        'cboColumn2
        '
        Me.cboColumn2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumn2.Location = New System.Drawing.Point(10, 10)
        Me.cboColumn2.Name = "cboColumn2"
        Me.cboColumn2.Size = New System.Drawing.Size(234, 21)
        Me.cboColumn2.TabIndex = 0
        '
        'optDescending3
        '
        Me.optDescending3.BackColor = System.Drawing.Color.Transparent
        Me.optDescending3.Enabled = False
        Me.optDescending3.Location = New System.Drawing.Point(265, 21)
        Me.optDescending3.Name = "optDescending3"
        Me.optDescending3.Size = New System.Drawing.Size(88, 18)
        Me.optDescending3.TabIndex = 2
        Me.optDescending3.Text = "Descending"
        Me.optDescending3.UseVisualStyleBackColor = False
        '
        'optAscending3
        '
        Me.optAscending3.BackColor = System.Drawing.Color.Transparent
        Me.optAscending3.Checked = True
        Me.optAscending3.Enabled = False
        Me.optAscending3.Location = New System.Drawing.Point(265, 2)
        Me.optAscending3.Name = "optAscending3"
        Me.optAscending3.Size = New System.Drawing.Size(88, 18)
        Me.optAscending3.TabIndex = 1
        Me.optAscending3.TabStop = True
        Me.optAscending3.Text = "Ascending"
        Me.optAscending3.UseVisualStyleBackColor = False
        '
        'cboColumn3
        '
        Me.cboColumn3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumn3.Location = New System.Drawing.Point(10, 10)
        Me.cboColumn3.Name = "cboColumn3"
        Me.cboColumn3.Size = New System.Drawing.Size(234, 21)
        Me.cboColumn3.TabIndex = 0
        '
        'uiBtnClear
        '
        Me.uiBtnClear.Location = New System.Drawing.Point(22, 332)
        Me.uiBtnClear.Name = "uiBtnClear"
        Me.uiBtnClear.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClear.TabIndex = 26
        Me.uiBtnClear.Text = "Clear &All"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(186, 332)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 27
        Me.uiBtnOK.Text = "&OK"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(292, 332)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 38
        Me.uiBtnCancel.Text = "Cancel"
        '
        'GroupPanel3
        '
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel3.Controls.Add(Me.optDescending0)
        Me.GroupPanel3.Controls.Add(Me.cboColumn0)
        Me.GroupPanel3.Controls.Add(Me.optAscending0)
        Me.GroupPanel3.Location = New System.Drawing.Point(12, 12)
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Size = New System.Drawing.Size(381, 66)
        '
        '
        '
        Me.GroupPanel3.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel3.Style.BackColorGradientAngle = 90
        Me.GroupPanel3.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderBottomWidth = 1
        Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderLeftWidth = 1
        Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderRightWidth = 1
        Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderTopWidth = 1
        Me.GroupPanel3.Style.CornerDiameter = 4
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel3.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel3.TabIndex = 40
        Me.GroupPanel3.Text = "1st sort column"
        '
        'GroupPanel1
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.optDescending1)
        Me.GroupPanel1.Controls.Add(Me.cboColumn1)
        Me.GroupPanel1.Controls.Add(Me.optAscending1)
        Me.GroupPanel1.Location = New System.Drawing.Point(12, 90)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(381, 66)
        '
        '
        '
        Me.GroupPanel1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.TabIndex = 41
        Me.GroupPanel1.Text = "2nd sort column"
        '
        'GroupPanel2
        '
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.optDescending2)
        Me.GroupPanel2.Controls.Add(Me.cboColumn2)
        Me.GroupPanel2.Controls.Add(Me.optAscending2)
        Me.GroupPanel2.Location = New System.Drawing.Point(12, 166)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(381, 66)
        '
        '
        '
        Me.GroupPanel2.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel2.TabIndex = 41
        Me.GroupPanel2.Text = "3rd sort column"
        '
        'GroupPanel4
        '
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel4.Controls.Add(Me.optDescending3)
        Me.GroupPanel4.Controls.Add(Me.cboColumn3)
        Me.GroupPanel4.Controls.Add(Me.optAscending3)
        Me.GroupPanel4.Location = New System.Drawing.Point(12, 242)
        Me.GroupPanel4.Name = "GroupPanel4"
        Me.GroupPanel4.Size = New System.Drawing.Size(381, 66)
        '
        '
        '
        Me.GroupPanel4.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 4
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel4.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel4.TabIndex = 41
        Me.GroupPanel4.Text = "4th sort column"
        '
        'frmSort
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(414, 385)
        Me.Controls.Add(Me.GroupPanel4)
        Me.Controls.Add(Me.GroupPanel2)
        Me.Controls.Add(Me.GroupPanel1)
        Me.Controls.Add(Me.GroupPanel3)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.uiBtnClear)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSort"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sort"
        Me.GroupPanel3.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
