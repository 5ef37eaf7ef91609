<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrReportEmail
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrReportEmail))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlOptions = New Global.Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex()
        Me.htmlEditControl1 = New Zoople.HTMLEditControl()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmailSubject = New Global.Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtCcCombined = New Global.Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtToCombined = New Global.Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btncc = New System.Windows.Forms.Button()
        Me.btnTo = New System.Windows.Forms.Button()
        Me.pnlOptions.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Appointment_Call.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Appointment_Meeting.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Appointment_ToDo.bmp")
        Me.ImageList1.Images.SetKeyName(3, "new.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Appointment_Notes.bmp")
        Me.ImageList1.Images.SetKeyName(5, "Appointment_Recurring.bmp")
        Me.ImageList1.Images.SetKeyName(6, "Appointment_Alarmed.bmp")
        Me.ImageList1.Images.SetKeyName(7, "Appointment_isPrivate.bmp")
        Me.ImageList1.Images.SetKeyName(8, "Appointment_ActivitySeries.bmp")
        Me.ImageList1.Images.SetKeyName(9, "Appointment_ProjectTotals.bmp")
        Me.ImageList1.Images.SetKeyName(10, "Appointment_InvitationGreenCircle.bmp")
        Me.ImageList1.Images.SetKeyName(11, "Appointment_InvitationGreenRedCircle.bmp")
        Me.ImageList1.Images.SetKeyName(12, "Appointment_InvitationGreenYellowCircle.bmp")
        Me.ImageList1.Images.SetKeyName(13, "Appointment_InvitationRedCircle.bmp")
        Me.ImageList1.Images.SetKeyName(14, "Appointment_InvitationYellowCircle.bmp")
        Me.ImageList1.Images.SetKeyName(15, "Appointment_InvitationYellowRedCircle.bmp")
        '
        'pnlOptions
        '
        Me.pnlOptions.BackColor = System.Drawing.SystemColors.Control
        Me.pnlOptions.BackGroundColor = System.Drawing.Color.White
        Me.pnlOptions.BorderColor = System.Drawing.Color.Orange
        Me.pnlOptions.BorderSize = 1
        Me.pnlOptions.Controls.Add(Me.htmlEditControl1)
        Me.pnlOptions.Controls.Add(Me.pnlTop)
        Me.pnlOptions.CornerDiameter = 8
        Me.pnlOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOptions.FooterBackColor = System.Drawing.Color.White
        Me.pnlOptions.FooterFont = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlOptions.FooterText = "Footer Text"
        Me.pnlOptions.FooterTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pnlOptions.FooterVisible = False
        Me.pnlOptions.HeaderBackColor = System.Drawing.Color.White
        Me.pnlOptions.HeaderFont = New System.Drawing.Font("Tahoma", 12.0!)
        Me.pnlOptions.HeaderText = "Email Body"
        Me.pnlOptions.HeaderTextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.pnlOptions.HeaderVisible = False
        Me.pnlOptions.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.None
        Me.pnlOptions.Location = New System.Drawing.Point(0, 0)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Padding = New System.Windows.Forms.Padding(6)
        Me.pnlOptions.RunDesignerWizard = True
        Me.pnlOptions.Size = New System.Drawing.Size(778, 537)
        Me.pnlOptions.TabIndex = 265
        Me.pnlOptions.Text = "Email Body"
        '
        'htmlEditControl1
        '
        Me.htmlEditControl1.AcceptsReturn = True
        Me.htmlEditControl1.AllowDrop = True
        Me.htmlEditControl1.BackColor = System.Drawing.Color.White
        Me.htmlEditControl1.BaseURL = Nothing
        Me.htmlEditControl1.CleanMSWordHTMLOnPaste = True
        Me.htmlEditControl1.CodeEditor.Enabled = True
        Me.htmlEditControl1.CodeEditor.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.htmlEditControl1.CodeEditor.Locked = False
        Me.htmlEditControl1.CodeEditor.TabWidth = 720
        Me.htmlEditControl1.CodeEditor.WordWrap = False
        Me.htmlEditControl1.CSSText = Nothing
        Me.htmlEditControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.htmlEditControl1.DocumentHTML = Nothing
        Me.htmlEditControl1.EnableInlineSpelling = True
        Me.htmlEditControl1.FontSizesList = Nothing
        Me.htmlEditControl1.FontsList = Nothing
        Me.htmlEditControl1.HiddenButtons = Nothing
        Me.htmlEditControl1.ImageStorageLocation = Nothing
        Me.htmlEditControl1.InCodeView = False
        Me.htmlEditControl1.IndentAmount = 2
        Me.htmlEditControl1.IndentsUseBlockuote = False
        Me.htmlEditControl1.LanguageFile = Nothing
        Me.htmlEditControl1.LicenceActivationKey = resources.GetString("htmlEditControl1.LicenceActivationKey")
        Me.htmlEditControl1.LicenceKey = "YOUR-LICENCE-KEY"
        Me.htmlEditControl1.LicenceKeyInlineSpelling = Nothing
        Me.htmlEditControl1.Location = New System.Drawing.Point(6, 128)
        Me.htmlEditControl1.Name = "htmlEditControl1"
        Me.htmlEditControl1.Padding = New System.Windows.Forms.Padding(10)
        Me.htmlEditControl1.Size = New System.Drawing.Size(766, 403)
        Me.htmlEditControl1.TabIndex = 3
        Me.htmlEditControl1.ToolstripImageScalingSize = New System.Drawing.Size(16, 16)
        Me.htmlEditControl1.UseParagraphAsDefault = True
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.txtEmailSubject)
        Me.pnlTop.Controls.Add(Me.txtCcCombined)
        Me.pnlTop.Controls.Add(Me.txtToCombined)
        Me.pnlTop.Controls.Add(Me.Panel3)
        Me.pnlTop.Controls.Add(Me.btncc)
        Me.pnlTop.Controls.Add(Me.btnTo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(6, 6)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(766, 122)
        Me.pnlTop.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label1.Location = New System.Drawing.Point(34, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 16)
        Me.Label1.TabIndex = 381
        Me.Label1.Text = "Subject:"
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
        Me.txtEmailSubject.DataType = Global.Gallanex.Common.Classes.CustomControls.DataTypes.Varchar
        Me.txtEmailSubject.DateValue = New Date(0)
        Me.txtEmailSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailSubject.FontColor = System.Drawing.Color.Black
        Me.txtEmailSubject.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailSubject.hasPickList = False
        Me.txtEmailSubject.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.None
        Me.txtEmailSubject.isReadOnly = False
        Me.txtEmailSubject.LabelText = Nothing
        Me.txtEmailSubject.LabelWidth = 90
        Me.txtEmailSubject.LayoutFieldText = ""
        Me.txtEmailSubject.LayoutLabelText = ""
        Me.txtEmailSubject.Location = New System.Drawing.Point(96, 82)
        Me.txtEmailSubject.MultiLine = False
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtEmailSubject.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtEmailSubject.ShowLabel = False
        Me.txtEmailSubject.Size = New System.Drawing.Size(652, 24)
        Me.txtEmailSubject.SoftenUnFocus = True
        Me.txtEmailSubject.TabIndex = 2
        Me.txtEmailSubject.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmailSubject.UseSystemPasswordChar = False
        Me.txtEmailSubject.Value = ""
        '
        'txtCcCombined
        '
        Me.txtCcCombined.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCcCombined.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCcCombined.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCcCombined.BackGroundColor = System.Drawing.Color.White
        Me.txtCcCombined.BorderColor = System.Drawing.Color.Silver
        Me.txtCcCombined.BorderSize = 1
        Me.txtCcCombined.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCcCombined.CornerDiameter = 4
        Me.txtCcCombined.DataType = Global.Gallanex.Common.Classes.CustomControls.DataTypes.Varchar
        Me.txtCcCombined.DateValue = New Date(0)
        Me.txtCcCombined.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCcCombined.FontColor = System.Drawing.Color.Black
        Me.txtCcCombined.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCcCombined.hasPickList = False
        Me.txtCcCombined.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.None
        Me.txtCcCombined.isReadOnly = False
        Me.txtCcCombined.LabelText = Nothing
        Me.txtCcCombined.LabelWidth = 90
        Me.txtCcCombined.LayoutFieldText = ""
        Me.txtCcCombined.LayoutLabelText = ""
        Me.txtCcCombined.Location = New System.Drawing.Point(96, 47)
        Me.txtCcCombined.MultiLine = False
        Me.txtCcCombined.Name = "txtCcCombined"
        Me.txtCcCombined.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtCcCombined.ShowLabel = False
        Me.txtCcCombined.Size = New System.Drawing.Size(652, 24)
        Me.txtCcCombined.SoftenUnFocus = True
        Me.txtCcCombined.TabIndex = 380
        Me.txtCcCombined.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCcCombined.UseSystemPasswordChar = False
        Me.txtCcCombined.Value = ""
        '
        'txtToCombined
        '
        Me.txtToCombined.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtToCombined.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtToCombined.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToCombined.BackGroundColor = System.Drawing.Color.White
        Me.txtToCombined.BorderColor = System.Drawing.Color.Silver
        Me.txtToCombined.BorderSize = 1
        Me.txtToCombined.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtToCombined.CornerDiameter = 4
        Me.txtToCombined.DataType = Global.Gallanex.Common.Classes.CustomControls.DataTypes.Varchar
        Me.txtToCombined.DateValue = New Date(0)
        Me.txtToCombined.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtToCombined.FontColor = System.Drawing.Color.Black
        Me.txtToCombined.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtToCombined.hasPickList = False
        Me.txtToCombined.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.None
        Me.txtToCombined.isReadOnly = False
        Me.txtToCombined.LabelText = Nothing
        Me.txtToCombined.LabelWidth = 90
        Me.txtToCombined.LayoutFieldText = ""
        Me.txtToCombined.LayoutLabelText = ""
        Me.txtToCombined.Location = New System.Drawing.Point(96, 13)
        Me.txtToCombined.MultiLine = False
        Me.txtToCombined.Name = "txtToCombined"
        Me.txtToCombined.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtToCombined.ShowLabel = False
        Me.txtToCombined.Size = New System.Drawing.Size(652, 24)
        Me.txtToCombined.SoftenUnFocus = True
        Me.txtToCombined.TabIndex = 0
        Me.txtToCombined.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtToCombined.UseSystemPasswordChar = False
        Me.txtToCombined.Value = ""
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 120)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(766, 2)
        Me.Panel3.TabIndex = 0
        '
        'btncc
        '
        Me.btncc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btncc.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btncc.ImageIndex = 7
        Me.btncc.Location = New System.Drawing.Point(10, 47)
        Me.btncc.Name = "btncc"
        Me.btncc.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btncc.Size = New System.Drawing.Size(80, 30)
        Me.btncc.TabIndex = 1
        Me.btncc.Text = "Cc"
        '
        'btnTo
        '
        Me.btnTo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTo.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btnTo.ImageIndex = 7
        Me.btnTo.Location = New System.Drawing.Point(10, 13)
        Me.btnTo.Name = "btnTo"
        Me.btnTo.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnTo.Size = New System.Drawing.Size(80, 30)
        Me.btnTo.TabIndex = 0
        Me.btnTo.Text = "To"
        '
        'usrReportEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlOptions)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "usrReportEmail"
        Me.Size = New System.Drawing.Size(778, 537)
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlOptions As Global.Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents txtEmailSubject As Global.Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents txtCcCombined As Global.Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents txtToCombined As Global.Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Panel3 As Panel
    Friend WithEvents btncc As System.Windows.Forms.Button
    Friend WithEvents btnTo As Button
    Friend WithEvents htmlEditControl1 As Zoople.HTMLEditControl
End Class
