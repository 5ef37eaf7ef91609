<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuildSQL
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuildSQL))
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.GridEXResultsQuery = New Janus.Windows.GridEX.GridEX()
        Me.SyntaxEditorControl1 = New DevExpress.XtraRichEdit.RichEditControl()
        Me.uiBtnTest = New System.Windows.Forms.Button()
        Me.uiBtnOpenConnectForm = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtConnectionString = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.GridEXResultsQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 490)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(1101, 65)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(952, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 0
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(816, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 1
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'GridEXResultsQuery
        '
        Me.GridEXResultsQuery.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXResultsQuery.GroupByBoxVisible = False
        Me.GridEXResultsQuery.Location = New System.Drawing.Point(141, 291)
        Me.GridEXResultsQuery.Name = "GridEXResultsQuery"
        Me.GridEXResultsQuery.RecordNavigator = True
        Me.GridEXResultsQuery.Size = New System.Drawing.Size(940, 185)
        Me.GridEXResultsQuery.TabIndex = 46
        '
        'SyntaxEditorControl1
        '
        Me.SyntaxEditorControl1.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Draft
        Me.SyntaxEditorControl1.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.SyntaxEditorControl1.Location = New System.Drawing.Point(141, 85)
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
        Me.SyntaxEditorControl1.Size = New System.Drawing.Size(941, 182)
        Me.SyntaxEditorControl1.TabIndex = 45
        Me.SyntaxEditorControl1.Views.DraftView.AllowDisplayLineNumbers = True
        Me.SyntaxEditorControl1.Views.DraftView.Padding = New DevExpress.Portable.PortablePadding(60, 4, 0, 0)
        '
        'uiBtnTest
        '
        Me.uiBtnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnTest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnTest.Location = New System.Drawing.Point(4, 291)
        Me.uiBtnTest.Name = "uiBtnTest"
        Me.uiBtnTest.Size = New System.Drawing.Size(131, 30)
        Me.uiBtnTest.TabIndex = 42
        Me.uiBtnTest.Text = "Get Data"
        Me.uiBtnTest.UseVisualStyleBackColor = True
        '
        'uiBtnOpenConnectForm
        '
        Me.uiBtnOpenConnectForm.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOpenConnectForm.Location = New System.Drawing.Point(4, 23)
        Me.uiBtnOpenConnectForm.Name = "uiBtnOpenConnectForm"
        Me.uiBtnOpenConnectForm.Size = New System.Drawing.Size(131, 38)
        Me.uiBtnOpenConnectForm.TabIndex = 40
        Me.uiBtnOpenConnectForm.Text = "Build SQL Connection"
        Me.uiBtnOpenConnectForm.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(12, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "SQL String:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtConnectionString
        '
        Me.txtConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectionString.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtConnectionString.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConnectionString.Location = New System.Drawing.Point(141, 23)
        Me.txtConnectionString.Multiline = True
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.Size = New System.Drawing.Size(941, 46)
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
        'frmBuildSQL
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(1101, 555)
        Me.Controls.Add(Me.GridEXResultsQuery)
        Me.Controls.Add(Me.uiBtnTest)
        Me.Controls.Add(Me.SyntaxEditorControl1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.uiBtnOpenConnectForm)
        Me.Controls.Add(Me.txtConnectionString)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmBuildSQL"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Build SQLConnection"
        Me.Controls.SetChildIndex(Me.txtConnectionString, 0)
        Me.Controls.SetChildIndex(Me.uiBtnOpenConnectForm, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.SyntaxEditorControl1, 0)
        Me.Controls.SetChildIndex(Me.uiBtnTest, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.GridEXResultsQuery, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.GridEXResultsQuery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnOpenConnectForm As System.Windows.Forms.Button
    Friend WithEvents uiBtnTest As System.Windows.Forms.Button
    Private WithEvents SyntaxEditorControl1 As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents GridEXResultsQuery As Janus.Windows.GridEX.GridEX
End Class
