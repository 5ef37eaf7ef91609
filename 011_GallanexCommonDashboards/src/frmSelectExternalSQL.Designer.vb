<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectExternalSQL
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectExternalSQL))
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.pnlColorRuleName = New DevExpress.XtraEditors.GroupControl
        Me.txtDashboardName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboArgumentY = New System.Windows.Forms.ComboBox
        Me.cboArgumentX = New System.Windows.Forms.ComboBox
        Me.uiBtnRunQuery = New System.Windows.Forms.Button
        Me.uiBtnOpenConnectForm = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSQLString = New System.Windows.Forms.TextBox
        Me.txtConnectionString = New System.Windows.Forms.TextBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.uiBtnTest = New System.Windows.Forms.Button
        CType(Me.pnlColorRuleName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlColorRuleName.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(844, 12)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 0
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(738, 12)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 1
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'pnlColorRuleName
        '
        Me.pnlColorRuleName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlColorRuleName.Controls.Add(Me.txtDashboardName)
        Me.pnlColorRuleName.Controls.Add(Me.Label2)
        Me.pnlColorRuleName.Controls.Add(Me.Label22)
        Me.pnlColorRuleName.Location = New System.Drawing.Point(14, 19)
        Me.pnlColorRuleName.Name = "pnlColorRuleName"
        Me.pnlColorRuleName.Size = New System.Drawing.Size(932, 102)
        Me.pnlColorRuleName.TabIndex = 171
        Me.pnlColorRuleName.Text = "Enter a unique layout name:"
        '
        'txtDashboardName
        '
        Me.txtDashboardName.Location = New System.Drawing.Point(128, 42)
        Me.txtDashboardName.Name = "txtDashboardName"
        Me.txtDashboardName.Size = New System.Drawing.Size(212, 21)
        Me.txtDashboardName.TabIndex = 35
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(131, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(222, 20)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "The dashboard requires a unique name."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label22.Location = New System.Drawing.Point(26, 46)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(93, 13)
        Me.Label22.TabIndex = 31
        Me.Label22.Text = "Dashboard Name:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupControl1
        '
        Me.GroupControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl1.Controls.Add(Me.uiBtnTest)
        Me.GroupControl1.Controls.Add(Me.Label4)
        Me.GroupControl1.Controls.Add(Me.cboArgumentY)
        Me.GroupControl1.Controls.Add(Me.cboArgumentX)
        Me.GroupControl1.Controls.Add(Me.uiBtnRunQuery)
        Me.GroupControl1.Controls.Add(Me.uiBtnOpenConnectForm)
        Me.GroupControl1.Controls.Add(Me.Label3)
        Me.GroupControl1.Controls.Add(Me.Label1)
        Me.GroupControl1.Controls.Add(Me.txtSQLString)
        Me.GroupControl1.Controls.Add(Me.txtConnectionString)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 139)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(932, 293)
        Me.GroupControl1.TabIndex = 172
        Me.GroupControl1.Text = "Connection String:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(38, 216)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "Populate Chart:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Visible = False
        '
        'cboArgumentY
        '
        Me.cboArgumentY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArgumentY.Enabled = False
        Me.cboArgumentY.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboArgumentY.FormattingEnabled = True
        Me.cboArgumentY.Location = New System.Drawing.Point(544, 213)
        Me.cboArgumentY.Name = "cboArgumentY"
        Me.cboArgumentY.Size = New System.Drawing.Size(231, 21)
        Me.cboArgumentY.TabIndex = 43
        Me.cboArgumentY.Visible = False
        '
        'cboArgumentX
        '
        Me.cboArgumentX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArgumentX.Enabled = False
        Me.cboArgumentX.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboArgumentX.FormattingEnabled = True
        Me.cboArgumentX.Location = New System.Drawing.Point(284, 213)
        Me.cboArgumentX.Name = "cboArgumentX"
        Me.cboArgumentX.Size = New System.Drawing.Size(231, 21)
        Me.cboArgumentX.TabIndex = 42
        Me.cboArgumentX.Visible = False
        '
        'uiBtnRunQuery
        '
        Me.uiBtnRunQuery.Location = New System.Drawing.Point(128, 121)
        Me.uiBtnRunQuery.Name = "uiBtnRunQuery"
        Me.uiBtnRunQuery.Size = New System.Drawing.Size(135, 60)
        Me.uiBtnRunQuery.TabIndex = 41
        Me.uiBtnRunQuery.Text = "Run SQL Query"
        Me.uiBtnRunQuery.UseVisualStyleBackColor = True
        '
        'uiBtnOpenConnectForm
        '
        Me.uiBtnOpenConnectForm.Location = New System.Drawing.Point(128, 44)
        Me.uiBtnOpenConnectForm.Name = "uiBtnOpenConnectForm"
        Me.uiBtnOpenConnectForm.Size = New System.Drawing.Size(135, 38)
        Me.uiBtnOpenConnectForm.TabIndex = 40
        Me.uiBtnOpenConnectForm.Text = "Build Connection String"
        Me.uiBtnOpenConnectForm.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(60, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "SQL String:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(25, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Connection String:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSQLString
        '
        Me.txtSQLString.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQLString.Location = New System.Drawing.Point(275, 121)
        Me.txtSQLString.Multiline = True
        Me.txtSQLString.Name = "txtSQLString"
        Me.txtSQLString.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSQLString.Size = New System.Drawing.Size(633, 60)
        Me.txtSQLString.TabIndex = 37
        '
        'txtConnectionString
        '
        Me.txtConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectionString.Location = New System.Drawing.Point(275, 44)
        Me.txtConnectionString.Multiline = True
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.Size = New System.Drawing.Size(633, 38)
        Me.txtConnectionString.TabIndex = 36
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "imgGeneric.png")
        Me.ImageList1.Images.SetKeyName(1, "imgChart.png")
        Me.ImageList1.Images.SetKeyName(2, "imgListView.png")
        Me.ImageList1.Images.SetKeyName(3, "imgPivotTable.png")
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.uiBtnCancel)
        Me.PanelControl1.Controls.Add(Me.uiBtnOK)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 444)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(960, 51)
        Me.PanelControl1.TabIndex = 173
        '
        'uiBtnTest
        '
        Me.uiBtnTest.Location = New System.Drawing.Point(808, 204)
        Me.uiBtnTest.Name = "uiBtnTest"
        Me.uiBtnTest.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnTest.TabIndex = 42
        Me.uiBtnTest.Text = "Test"
        Me.uiBtnTest.UseVisualStyleBackColor = True
        '
        'frmSelectExternalSQL
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(960, 495)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.pnlColorRuleName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectExternalSQL"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select External SQL"
        CType(Me.pnlColorRuleName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlColorRuleName.ResumeLayout(False)
        Me.pnlColorRuleName.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents pnlColorRuleName As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDashboardName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSQLString As System.Windows.Forms.TextBox
    Friend WithEvents txtConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnOpenConnectForm As System.Windows.Forms.Button
    Friend WithEvents uiBtnRunQuery As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboArgumentY As System.Windows.Forms.ComboBox
    Friend WithEvents cboArgumentX As System.Windows.Forms.ComboBox
    Friend WithEvents uiBtnTest As System.Windows.Forms.Button
End Class
