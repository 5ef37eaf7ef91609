Imports Gallanex.Common.Classes.CustomControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SQLErrorForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SQLErrorForm))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.uibtnPrint = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.UiButton2 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnClose = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.lblheader = New System.Windows.Forms.Label()
        Me.RichTextBoxGallanex1 = New Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex()
        Me.txtSQLConnect = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(18, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(38, 36)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'uibtnPrint
        '
        Me.uibtnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uibtnPrint.Location = New System.Drawing.Point(18, 445)
        Me.uibtnPrint.Name = "uibtnPrint"
        Me.uibtnPrint.Size = New System.Drawing.Size(170, 30)
        Me.uibtnPrint.TabIndex = 24
        Me.uibtnPrint.Text = "&Print"
        Me.uibtnPrint.UseVisualStyleBackColor = True
        '
        'UiButton2
        '
        Me.UiButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiButton2.BackColor = System.Drawing.SystemColors.Control
        Me.UiButton2.Location = New System.Drawing.Point(205, 446)
        Me.UiButton2.Name = "UiButton2"
        Me.UiButton2.Size = New System.Drawing.Size(167, 30)
        Me.UiButton2.TabIndex = 27
        Me.UiButton2.Text = "Copy to Clipboard"
        Me.UiButton2.UseVisualStyleBackColor = True
        '
        'uiBtnClose
        '
        Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnClose.Location = New System.Drawing.Point(611, 445)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(125, 31)
        Me.uiBtnClose.TabIndex = 25
        Me.uiBtnClose.Text = "&Close"
        Me.uiBtnClose.UseVisualStyleBackColor = True
        '
        'lblheader
        '
        Me.lblheader.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblheader.Location = New System.Drawing.Point(87, 20)
        Me.lblheader.Name = "lblheader"
        Me.lblheader.Size = New System.Drawing.Size(570, 49)
        Me.lblheader.TabIndex = 0
        Me.lblheader.Text = "lblheader"
        '
        'RichTextBoxGallanex1
        '
        Me.RichTextBoxGallanex1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBoxGallanex1.EntityBindingSource = Nothing
        Me.RichTextBoxGallanex1.EntityBitMap = Nothing
        Me.RichTextBoxGallanex1.EntityDescriptor = Nothing
        Me.RichTextBoxGallanex1.EntityIcon = Nothing
        Me.RichTextBoxGallanex1.EntityList = Nothing
        Me.RichTextBoxGallanex1.EntityManager = Nothing
        Me.RichTextBoxGallanex1.EntityName = ""
        Me.RichTextBoxGallanex1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBoxGallanex1.Location = New System.Drawing.Point(18, 128)
        Me.RichTextBoxGallanex1.Name = "RichTextBoxGallanex1"
        Me.RichTextBoxGallanex1.SelectFieldBracketLeft = "<"
        Me.RichTextBoxGallanex1.SelectFieldBracketRight = ">"
        Me.RichTextBoxGallanex1.SelectFields = False
        Me.RichTextBoxGallanex1.ExtenedToolbar = False
        Me.RichTextBoxGallanex1.Size = New System.Drawing.Size(721, 298)
        Me.RichTextBoxGallanex1.TabIndex = 2
        Me.RichTextBoxGallanex1.TextASC = ""
        Me.RichTextBoxGallanex1.TextRTF = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Verdana;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs20\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtSQLConnect
        '
        Me.txtSQLConnect.Location = New System.Drawing.Point(18, 73)
        Me.txtSQLConnect.Multiline = True
        Me.txtSQLConnect.Name = "txtSQLConnect"
        Me.txtSQLConnect.Size = New System.Drawing.Size(721, 44)
        Me.txtSQLConnect.TabIndex = 28
        '
        'SQLErrorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(759, 488)
        Me.Controls.Add(Me.txtSQLConnect)
        Me.Controls.Add(Me.UiButton2)
        Me.Controls.Add(Me.uiBtnClose)
        Me.Controls.Add(Me.uibtnPrint)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.RichTextBoxGallanex1)
        Me.Controls.Add(Me.lblheader)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SQLErrorForm"
        Me.Text = "SQLErrorForm"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RichTextBoxGallanex1 As Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents uibtnPrint As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents UiButton2 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnClose As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents lblheader As System.Windows.Forms.Label
    Friend WithEvents txtSQLConnect As System.Windows.Forms.TextBox
End Class
