Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.DataFactoryManager
Partial Class MSSQLConnectionForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MSSQLConnectionForm))
		Me.label1 = New System.Windows.Forms.Label()
		Me.comboBoxAuthentication = New System.Windows.Forms.ComboBox()
		Me.buttonConnect = New System.Windows.Forms.Button()
		Me.buttonCancel = New System.Windows.Forms.Button()
		Me.lblAuth = New System.Windows.Forms.Label()
		Me.textBoxLogin = New System.Windows.Forms.TextBox()
		Me.textBoxPassword = New System.Windows.Forms.TextBox()
		Me.label3 = New System.Windows.Forms.Label()
		Me.label4 = New System.Windows.Forms.Label()
		Me.comboBoxDatabase = New System.Windows.Forms.ComboBox()
		Me.lblConnect = New System.Windows.Forms.Label()
		Me.cboServerName = New System.Windows.Forms.ComboBox()
		Me.uiBtnSearch = New System.Windows.Forms.Button()
		Me.radACT = New System.Windows.Forms.RadioButton()
		Me.radOther = New System.Windows.Forms.RadioButton()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.txtPadFile = New System.Windows.Forms.TextBox()
		Me.lblPadFile = New System.Windows.Forms.Label()
		Me.uiBtnPadFile = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'label1
		'
		Me.label1.AutoSize = True
		Me.label1.Location = New System.Drawing.Point(69, 96)
		Me.label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(90, 16)
		Me.label1.TabIndex = 1
		Me.label1.Text = "Server Name:"
		'
		'comboBoxAuthentication
		'
		Me.comboBoxAuthentication.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.comboBoxAuthentication.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.comboBoxAuthentication.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.comboBoxAuthentication.FormattingEnabled = True
		Me.comboBoxAuthentication.Items.AddRange(New Object() {"Windows Authentication", "SQL Server Authentication"})
		Me.comboBoxAuthentication.Location = New System.Drawing.Point(168, 135)
		Me.comboBoxAuthentication.Margin = New System.Windows.Forms.Padding(4)
		Me.comboBoxAuthentication.Name = "comboBoxAuthentication"
		Me.comboBoxAuthentication.Size = New System.Drawing.Size(458, 24)
		Me.comboBoxAuthentication.TabIndex = 1
		'
		'buttonConnect
		'
		Me.buttonConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.buttonConnect.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.buttonConnect.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonConnect.Location = New System.Drawing.Point(337, 318)
		Me.buttonConnect.Margin = New System.Windows.Forms.Padding(4)
		Me.buttonConnect.Name = "buttonConnect"
		Me.buttonConnect.Size = New System.Drawing.Size(133, 37)
		Me.buttonConnect.TabIndex = 5
		Me.buttonConnect.Text = "Connect"
		Me.buttonConnect.UseVisualStyleBackColor = True
		'
		'buttonCancel
		'
		Me.buttonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonCancel.Location = New System.Drawing.Point(493, 318)
		Me.buttonCancel.Margin = New System.Windows.Forms.Padding(4)
		Me.buttonCancel.Name = "buttonCancel"
		Me.buttonCancel.Size = New System.Drawing.Size(133, 37)
		Me.buttonCancel.TabIndex = 6
		Me.buttonCancel.Text = "Cancel"
		Me.buttonCancel.UseVisualStyleBackColor = True
		'
		'lblAuth
		'
		Me.lblAuth.AutoSize = True
		Me.lblAuth.Location = New System.Drawing.Point(66, 139)
		Me.lblAuth.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblAuth.Name = "lblAuth"
		Me.lblAuth.Size = New System.Drawing.Size(93, 16)
		Me.lblAuth.TabIndex = 5
		Me.lblAuth.Text = "Authentication:"
		'
		'textBoxLogin
		'
		Me.textBoxLogin.Location = New System.Drawing.Point(168, 181)
		Me.textBoxLogin.Margin = New System.Windows.Forms.Padding(4)
		Me.textBoxLogin.Name = "textBoxLogin"
		Me.textBoxLogin.Size = New System.Drawing.Size(207, 22)
		Me.textBoxLogin.TabIndex = 2
		'
		'textBoxPassword
		'
		Me.textBoxPassword.Location = New System.Drawing.Point(168, 213)
		Me.textBoxPassword.Margin = New System.Windows.Forms.Padding(4)
		Me.textBoxPassword.Name = "textBoxPassword"
		Me.textBoxPassword.Size = New System.Drawing.Size(207, 22)
		Me.textBoxPassword.TabIndex = 3
		Me.textBoxPassword.UseSystemPasswordChar = True
		'
		'label3
		'
		Me.label3.AutoSize = True
		Me.label3.Location = New System.Drawing.Point(116, 184)
		Me.label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.label3.Name = "label3"
		Me.label3.Size = New System.Drawing.Size(43, 16)
		Me.label3.TabIndex = 8
		Me.label3.Text = "Login:"
		'
		'label4
		'
		Me.label4.AutoSize = True
		Me.label4.Location = New System.Drawing.Point(89, 216)
		Me.label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.label4.Name = "label4"
		Me.label4.Size = New System.Drawing.Size(70, 16)
		Me.label4.TabIndex = 9
		Me.label4.Text = "Password:"
		'
		'comboBoxDatabase
		'
		Me.comboBoxDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.comboBoxDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.comboBoxDatabase.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.comboBoxDatabase.FormattingEnabled = True
		Me.comboBoxDatabase.Items.AddRange(New Object() {"<default>"})
		Me.comboBoxDatabase.Location = New System.Drawing.Point(168, 262)
		Me.comboBoxDatabase.Margin = New System.Windows.Forms.Padding(4)
		Me.comboBoxDatabase.Name = "comboBoxDatabase"
		Me.comboBoxDatabase.Size = New System.Drawing.Size(458, 24)
		Me.comboBoxDatabase.Sorted = True
		Me.comboBoxDatabase.TabIndex = 4
		'
		'lblConnect
		'
		Me.lblConnect.AutoSize = True
		Me.lblConnect.Location = New System.Drawing.Point(25, 265)
		Me.lblConnect.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblConnect.Name = "lblConnect"
		Me.lblConnect.Size = New System.Drawing.Size(134, 16)
		Me.lblConnect.TabIndex = 11
		Me.lblConnect.Text = "Connect to database:"
		'
		'cboServerName
		'
		Me.cboServerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboServerName.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cboServerName.FormattingEnabled = True
		Me.cboServerName.Location = New System.Drawing.Point(168, 91)
		Me.cboServerName.Margin = New System.Windows.Forms.Padding(4)
		Me.cboServerName.Name = "cboServerName"
		Me.cboServerName.Size = New System.Drawing.Size(353, 24)
		Me.cboServerName.TabIndex = 12
		Me.cboServerName.Text = "(local)"
		'
		'uiBtnSearch
		'
		Me.uiBtnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.uiBtnSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.uiBtnSearch.Location = New System.Drawing.Point(526, 89)
		Me.uiBtnSearch.Margin = New System.Windows.Forms.Padding(4)
		Me.uiBtnSearch.Name = "uiBtnSearch"
		Me.uiBtnSearch.Size = New System.Drawing.Size(100, 28)
		Me.uiBtnSearch.TabIndex = 13
		Me.uiBtnSearch.Text = "Refresh"
		Me.uiBtnSearch.UseVisualStyleBackColor = True
		'
		'radACT
		'
		Me.radACT.AutoSize = True
		Me.radACT.Location = New System.Drawing.Point(168, 46)
		Me.radACT.Name = "radACT"
		Me.radACT.Size = New System.Drawing.Size(100, 20)
		Me.radACT.TabIndex = 14
		Me.radACT.Text = "ACT OLEDB"
		Me.radACT.UseVisualStyleBackColor = True
		'
		'radOther
		'
		Me.radOther.AutoSize = True
		Me.radOther.Checked = True
		Me.radOther.Location = New System.Drawing.Point(300, 46)
		Me.radOther.Name = "radOther"
		Me.radOther.Size = New System.Drawing.Size(145, 20)
		Me.radOther.TabIndex = 15
		Me.radOther.TabStop = True
		Me.radOther.Text = "External SQL Server"
		Me.radOther.UseVisualStyleBackColor = True
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(66, 48)
		Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(71, 16)
		Me.Label6.TabIndex = 16
		Me.Label6.Text = "DataBase:"
		'
		'txtPadFile
		'
		Me.txtPadFile.Location = New System.Drawing.Point(168, 135)
		Me.txtPadFile.Margin = New System.Windows.Forms.Padding(4)
		Me.txtPadFile.Name = "txtPadFile"
		Me.txtPadFile.Size = New System.Drawing.Size(416, 22)
		Me.txtPadFile.TabIndex = 23
		Me.txtPadFile.Visible = False
		'
		'lblPadFile
		'
		Me.lblPadFile.AutoSize = True
		Me.lblPadFile.Location = New System.Drawing.Point(74, 140)
		Me.lblPadFile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblPadFile.Name = "lblPadFile"
		Me.lblPadFile.Size = New System.Drawing.Size(85, 16)
		Me.lblPadFile.TabIndex = 25
		Me.lblPadFile.Text = "Act PAD File:"
		Me.lblPadFile.Visible = False
		'
		'uiBtnPadFile
		'
		Me.uiBtnPadFile.Location = New System.Drawing.Point(596, 133)
		Me.uiBtnPadFile.Margin = New System.Windows.Forms.Padding(4)
		Me.uiBtnPadFile.Name = "uiBtnPadFile"
		Me.uiBtnPadFile.Size = New System.Drawing.Size(30, 23)
		Me.uiBtnPadFile.TabIndex = 24
		Me.uiBtnPadFile.Text = "..."
		Me.uiBtnPadFile.UseVisualStyleBackColor = True
		Me.uiBtnPadFile.Visible = False
		'
		'MSSQLConnectionForm
		'
		Me.AcceptButton = Me.buttonConnect
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.WhiteSmoke
		Me.CancelButton = Me.buttonCancel
		Me.ClientSize = New System.Drawing.Size(647, 369)
		Me.Controls.Add(Me.txtPadFile)
		Me.Controls.Add(Me.lblPadFile)
		Me.Controls.Add(Me.uiBtnPadFile)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.radOther)
		Me.Controls.Add(Me.radACT)
		Me.Controls.Add(Me.uiBtnSearch)
		Me.Controls.Add(Me.cboServerName)
		Me.Controls.Add(Me.lblConnect)
		Me.Controls.Add(Me.comboBoxDatabase)
		Me.Controls.Add(Me.label4)
		Me.Controls.Add(Me.label3)
		Me.Controls.Add(Me.textBoxPassword)
		Me.Controls.Add(Me.textBoxLogin)
		Me.Controls.Add(Me.lblAuth)
		Me.Controls.Add(Me.buttonCancel)
		Me.Controls.Add(Me.buttonConnect)
		Me.Controls.Add(Me.comboBoxAuthentication)
		Me.Controls.Add(Me.label1)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "MSSQLConnectionForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Connect to SQL Server"
		Me.ResumeLayout(False)
		Me.PerformLayout()

    End Sub

    Private label1 As System.Windows.Forms.Label
    Private WithEvents comboBoxAuthentication As System.Windows.Forms.ComboBox
    Private WithEvents buttonConnect As System.Windows.Forms.Button
    Private buttonCancel As System.Windows.Forms.Button
    Private lblAuth As System.Windows.Forms.Label
    Private textBoxLogin As System.Windows.Forms.TextBox
    Private textBoxPassword As System.Windows.Forms.TextBox
    Private label3 As System.Windows.Forms.Label
    Private label4 As System.Windows.Forms.Label
    Private WithEvents comboBoxDatabase As System.Windows.Forms.ComboBox
    Private lblConnect As System.Windows.Forms.Label
    Friend WithEvents cboServerName As System.Windows.Forms.ComboBox
    Private WithEvents uiBtnSearch As System.Windows.Forms.Button
    Friend WithEvents radACT As System.Windows.Forms.RadioButton
    Friend WithEvents radOther As System.Windows.Forms.RadioButton
	Private WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents txtPadFile As System.Windows.Forms.TextBox
	Friend WithEvents lblPadFile As System.Windows.Forms.Label
	Friend WithEvents uiBtnPadFile As System.Windows.Forms.Button
End Class
