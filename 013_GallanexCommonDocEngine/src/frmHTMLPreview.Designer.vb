<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmHTMLPreview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.HtmlEditControl1 = New Zoople.HTMLEditControl
        Me.btnClose = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtEmailSubject = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
        Me.pnlBody = New System.Windows.Forms.Panel
        Me.uiBtnTestEmail = New System.Windows.Forms.Button
        Me.txtTestEmail = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlBody.SuspendLayout()
        Me.SuspendLayout()
        '
        'HtmlEditControl1
        '
        Me.HtmlEditControl1.AcceptsReturn = True
        Me.HtmlEditControl1.AllowDrop = True
        Me.HtmlEditControl1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.HtmlEditControl1.BaseURL = Nothing
        Me.HtmlEditControl1.CleanMSWordHTMLOnPaste = True
        Me.HtmlEditControl1.CodeEditor.Enabled = True
        Me.HtmlEditControl1.CodeEditor.Font = New System.Drawing.Font("Courier New", 10.0!)
        Me.HtmlEditControl1.CodeEditor.Locked = False
        Me.HtmlEditControl1.CodeEditor.TabWidth = CType(720, Short)
        Me.HtmlEditControl1.CodeEditor.WordWrap = False
        Me.HtmlEditControl1.CSSText = Nothing
        Me.HtmlEditControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HtmlEditControl1.DocumentHTML = Nothing
        Me.HtmlEditControl1.EditingDisabled = True
        Me.HtmlEditControl1.EnableInlineSpelling = False
        Me.HtmlEditControl1.FontSizesList = Nothing
        Me.HtmlEditControl1.FontsList = Nothing
        Me.HtmlEditControl1.HiddenButtons = Nothing
        Me.HtmlEditControl1.HideDOMToolbar = True
        Me.HtmlEditControl1.HideMainToolbar = True
        Me.HtmlEditControl1.ImageStorageLocation = Nothing
        Me.HtmlEditControl1.InCodeView = False
        Me.HtmlEditControl1.IndentAmount = 2
        Me.HtmlEditControl1.IndentsUseBlockuote = False
        Me.HtmlEditControl1.LanguageFile = Nothing
        Me.HtmlEditControl1.LicenceActivationKey = "YOUR-LICENCE-ACTIVATION-KEY"
        Me.HtmlEditControl1.LicenceKey = "YOUR-LICENCE-KEY"
        Me.HtmlEditControl1.LicenceKeyInlineSpelling = Nothing
        Me.HtmlEditControl1.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditControl1.Name = "HtmlEditControl1"
        Me.HtmlEditControl1.Size = New System.Drawing.Size(789, 389)
        Me.HtmlEditControl1.TabIndex = 3
        Me.HtmlEditControl1.ToolstripImageScalingSize = New System.Drawing.Size(16, 16)
        Me.HtmlEditControl1.UseParagraphAsDefault = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.ImageIndex = 7
        Me.btnClose.Location = New System.Drawing.Point(643, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnClose.Size = New System.Drawing.Size(134, 37)
        Me.btnClose.TabIndex = 260
        Me.btnClose.Text = "Close Preview"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtTestEmail)
        Me.Panel1.Controls.Add(Me.uiBtnTestEmail)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 443)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(789, 54)
        Me.Panel1.TabIndex = 261
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label1.Location = New System.Drawing.Point(17, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 16)
        Me.Label1.TabIndex = 383
        Me.Label1.Text = "Subject:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.txtEmailSubject)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(789, 54)
        Me.Panel2.TabIndex = 384
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 52)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(789, 2)
        Me.Panel3.TabIndex = 384
        '
        'txtEmailSubject
        '
        Me.txtEmailSubject.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEmailSubject.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmailSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailSubject.BackGroundColor = System.Drawing.Color.White
        Me.txtEmailSubject.BorderColor = System.Drawing.Color.DarkGray
        Me.txtEmailSubject.BorderSize = 1
        Me.txtEmailSubject.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEmailSubject.CornerDiameter = 4
        Me.txtEmailSubject.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtEmailSubject.DateValue = New Date(CType(0, Long))
        Me.txtEmailSubject.Enabled = False
        Me.txtEmailSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailSubject.FontColor = System.Drawing.Color.Black
        Me.txtEmailSubject.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailSubject.hasPickList = False
        Me.txtEmailSubject.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.BothBorders
        Me.txtEmailSubject.isReadOnly = False
        Me.txtEmailSubject.LabelText = Nothing
        Me.txtEmailSubject.LabelWidth = 90
        Me.txtEmailSubject.LayoutFieldText = ""
        Me.txtEmailSubject.LayoutLabelText = ""
        Me.txtEmailSubject.Location = New System.Drawing.Point(83, 10)
        Me.txtEmailSubject.MultiLine = False
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtEmailSubject.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtEmailSubject.ShowLabel = False
        Me.txtEmailSubject.Size = New System.Drawing.Size(651, 24)
        Me.txtEmailSubject.SoftenUnFocus = True
        Me.txtEmailSubject.TabIndex = 382
        Me.txtEmailSubject.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmailSubject.Value = ""
        '
        'pnlBody
        '
        Me.pnlBody.Controls.Add(Me.HtmlEditControl1)
        Me.pnlBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBody.Location = New System.Drawing.Point(0, 54)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(789, 389)
        Me.pnlBody.TabIndex = 385
        '
        'uiBtnTestEmail
        '
        Me.uiBtnTestEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnTestEmail.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnTestEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnTestEmail.ImageIndex = 7
        Me.uiBtnTestEmail.Location = New System.Drawing.Point(12, 5)
        Me.uiBtnTestEmail.Name = "uiBtnTestEmail"
        Me.uiBtnTestEmail.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnTestEmail.Size = New System.Drawing.Size(134, 37)
        Me.uiBtnTestEmail.TabIndex = 261
        Me.uiBtnTestEmail.Text = "Send Test Email"
        '
        'txtTestEmail
        '
        Me.txtTestEmail.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTestEmail.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTestEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTestEmail.BackGroundColor = System.Drawing.Color.White
        Me.txtTestEmail.BorderColor = System.Drawing.Color.DarkGray
        Me.txtTestEmail.BorderSize = 1
        Me.txtTestEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTestEmail.CornerDiameter = 4
        Me.txtTestEmail.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtTestEmail.DateValue = New Date(CType(0, Long))
        Me.txtTestEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTestEmail.FontColor = System.Drawing.Color.Black
        Me.txtTestEmail.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTestEmail.hasPickList = False
        Me.txtTestEmail.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.BothBorders
        Me.txtTestEmail.isReadOnly = False
        Me.txtTestEmail.LabelText = Nothing
        Me.txtTestEmail.LabelWidth = 90
        Me.txtTestEmail.LayoutFieldText = ""
        Me.txtTestEmail.LayoutLabelText = ""
        Me.txtTestEmail.Location = New System.Drawing.Point(160, 12)
        Me.txtTestEmail.MultiLine = False
        Me.txtTestEmail.Name = "txtTestEmail"
        Me.txtTestEmail.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtTestEmail.ShowLabel = False
        Me.txtTestEmail.Size = New System.Drawing.Size(378, 24)
        Me.txtTestEmail.SoftenUnFocus = True
        Me.txtTestEmail.TabIndex = 383
        Me.txtTestEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTestEmail.Value = ""
        '
        'frmHTMLPreview
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(789, 497)
        Me.Controls.Add(Me.pnlBody)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHTMLPreview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Email Preview"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlBody.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents HtmlEditControl1 As Zoople.HTMLEditControl
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSubject As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlBody As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtTestEmail As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents uiBtnTestEmail As System.Windows.Forms.Button
End Class
