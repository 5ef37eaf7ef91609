<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMathFunctionView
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
        Me.SyntaxEditorControl1 = New DevExpress.XtraRichEdit.RichEditControl()
        Me.uiBtnClose = New Janus.Windows.EditControls.UIButton()
        Me.uibtnTest = New Janus.Windows.EditControls.UIButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.Label1)
        Me.pnlBottonMaster.Controls.Add(Me.uibtnTest)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnClose)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 438)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(1047, 65)
        '
        'SyntaxEditorControl1
        '
        Me.SyntaxEditorControl1.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
        Me.SyntaxEditorControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SyntaxEditorControl1.Location = New System.Drawing.Point(12, 12)
        Me.SyntaxEditorControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.SyntaxEditorControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SyntaxEditorControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.SyntaxEditorControl1.Name = "SyntaxEditorControl1"
        Me.SyntaxEditorControl1.Options.AutoCorrect.DetectUrls = False
        Me.SyntaxEditorControl1.Options.AutoCorrect.ReplaceTextAsYouType = False
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Bookmarks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.CharacterStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.HeadersFooters = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Hyperlinks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.InlinePictures = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Numbering.Bulleted = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Numbering.MultiLevel = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Numbering.Simple = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.ParagraphFormatting = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Paragraphs = DevExpress.XtraRichEdit.DocumentCapability.Enabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.ParagraphStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Sections = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Tables = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.TableStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentSaveOptions.CurrentFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
        Me.SyntaxEditorControl1.Options.DocumentSaveOptions.DefaultFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
        Me.SyntaxEditorControl1.Options.HorizontalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
        Me.SyntaxEditorControl1.ReadOnly = True
        Me.SyntaxEditorControl1.Size = New System.Drawing.Size(1023, 402)
        Me.SyntaxEditorControl1.TabIndex = 12
        Me.SyntaxEditorControl1.Views.DraftView.AllowDisplayLineNumbers = True
        Me.SyntaxEditorControl1.Views.DraftView.Padding = New DevExpress.Portable.PortablePadding(60, 4, 0, 0)
        Me.SyntaxEditorControl1.Views.SimpleView.AllowDisplayLineNumbers = True
        '
        'uiBtnClose
        '
        Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnClose.Location = New System.Drawing.Point(890, 17)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnClose.TabIndex = 13
        Me.uiBtnClose.Text = "&Close"
        '
        'uibtnTest
        '
        Me.uibtnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uibtnTest.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnTest.Location = New System.Drawing.Point(29, 17)
        Me.uibtnTest.Name = "uibtnTest"
        Me.uibtnTest.Size = New System.Drawing.Size(130, 36)
        Me.uibtnTest.TabIndex = 14
        Me.uibtnTest.Text = "Test Again"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(185, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(393, 19)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "'Test Again' uses values from the current record in Act"
        '
        'frmMathFunctionView
        '
        Me.AcceptButton = Me.uiBtnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnClose
        Me.ClientSize = New System.Drawing.Size(1047, 503)
        Me.Controls.Add(Me.SyntaxEditorControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = True
        Me.Name = "frmMathFunctionView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compiled"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.SyntaxEditorControl1, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlBottonMaster.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents SyntaxEditorControl1 As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents uiBtnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnTest As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
