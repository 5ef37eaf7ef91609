<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBaseNote
    Inherits System.Windows.Forms.Form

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
        Me.tmrHide = New System.Windows.Forms.Timer(Me.components)
        Me.tmrShow = New System.Windows.Forms.Timer(Me.components)
        Me.lblClose = New System.Windows.Forms.Label
        Me.pnlFill = New System.Windows.Forms.Panel
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.btnClose = New System.Windows.Forms.Button
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.lblResizeMe = New System.Windows.Forms.Label
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.lblFooter = New System.Windows.Forms.Label
        Me.pnlMenubar = New System.Windows.Forms.Panel
        Me.lblSlide = New System.Windows.Forms.Label
        Me.tmrStarter = New System.Windows.Forms.Timer(Me.components)
        Me.ResizeMeButton_Bottom = New System.Windows.Forms.Panel
        Me.ResizeMeButton_Left = New System.Windows.Forms.Panel
        Me.ResizeMeButton_Right = New System.Windows.Forms.Panel
        Me.grpBackground = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.RichEditControl1 = New DevExpress.XtraRichEdit.RichEditControl
        Me.ResizeMeButton_Top = New System.Windows.Forms.Panel
        Me.pnlBottom.SuspendLayout()
        Me.pnlMenubar.SuspendLayout()
        Me.grpBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrHide
        '
        Me.tmrHide.Interval = 50
        '
        'tmrShow
        '
        Me.tmrShow.Enabled = True
        Me.tmrShow.Interval = 50
        '
        'lblClose
        '
        Me.lblClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblClose.BackColor = System.Drawing.Color.Transparent
        Me.lblClose.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClose.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblClose.ImageKey = "SmartNote_Slide.bmp"
        Me.lblClose.Location = New System.Drawing.Point(377, 5)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(20, 16)
        Me.lblClose.TabIndex = 0
        Me.lblClose.Text = "X"
        '
        'pnlFill
        '
        Me.pnlFill.BackColor = System.Drawing.Color.Transparent
        Me.pnlFill.Location = New System.Drawing.Point(9, 32)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Padding = New System.Windows.Forms.Padding(6, 34, 6, 6)
        Me.pnlFill.Size = New System.Drawing.Size(259, 29)
        Me.pnlFill.TabIndex = 16
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.Transparent
        Me.pnlBottom.Controls.Add(Me.btnClose)
        Me.pnlBottom.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottom.Controls.Add(Me.lblResizeMe)
        Me.pnlBottom.Controls.Add(Me.uiBtnOK)
        Me.pnlBottom.Controls.Add(Me.lblFooter)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 221)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(405, 26)
        Me.pnlBottom.TabIndex = 15
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.Location = New System.Drawing.Point(324, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 17
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(347, 3)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(46, 20)
        Me.uiBtnCancel.TabIndex = 16
        Me.uiBtnCancel.Text = "Clear"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        Me.uiBtnCancel.Visible = False
        '
        'lblResizeMe
        '
        Me.lblResizeMe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblResizeMe.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.lblResizeMe.ImageKey = "SmartNote_Resize7.bmp"
        Me.lblResizeMe.Location = New System.Drawing.Point(386, 7)
        Me.lblResizeMe.Name = "lblResizeMe"
        Me.lblResizeMe.Size = New System.Drawing.Size(16, 16)
        Me.lblResizeMe.TabIndex = 13
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(204, 3)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(129, 20)
        Me.uiBtnOK.TabIndex = 15
        Me.uiBtnOK.Text = "Save size and position"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        Me.uiBtnOK.Visible = False
        '
        'lblFooter
        '
        Me.lblFooter.BackColor = System.Drawing.Color.Transparent
        Me.lblFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFooter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblFooter.Location = New System.Drawing.Point(0, 7)
        Me.lblFooter.Name = "lblFooter"
        Me.lblFooter.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lblFooter.Size = New System.Drawing.Size(405, 19)
        Me.lblFooter.TabIndex = 1
        Me.lblFooter.Text = "Rule:"
        Me.lblFooter.UseCompatibleTextRendering = True
        '
        'pnlMenubar
        '
        Me.pnlMenubar.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.pnlMenubar.Controls.Add(Me.lblClose)
        Me.pnlMenubar.Controls.Add(Me.lblSlide)
        Me.pnlMenubar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenubar.Location = New System.Drawing.Point(3, 3)
        Me.pnlMenubar.Name = "pnlMenubar"
        Me.pnlMenubar.Size = New System.Drawing.Size(399, 25)
        Me.pnlMenubar.TabIndex = 201
        '
        'lblSlide
        '
        Me.lblSlide.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSlide.BackColor = System.Drawing.Color.Transparent
        Me.lblSlide.Font = New System.Drawing.Font("Wingdings", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblSlide.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSlide.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSlide.ImageKey = "(none)"
        Me.lblSlide.Location = New System.Drawing.Point(358, 5)
        Me.lblSlide.Name = "lblSlide"
        Me.lblSlide.Size = New System.Drawing.Size(20, 17)
        Me.lblSlide.TabIndex = 19
        Me.lblSlide.Text = "z"
        Me.lblSlide.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSlide.Visible = False
        '
        'tmrStarter
        '
        Me.tmrStarter.Enabled = True
        Me.tmrStarter.Interval = 50
        '
        'ResizeMeButton_Bottom
        '
        Me.ResizeMeButton_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.ResizeMeButton_Bottom.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.ResizeMeButton_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ResizeMeButton_Bottom.Location = New System.Drawing.Point(0, 218)
        Me.ResizeMeButton_Bottom.Name = "ResizeMeButton_Bottom"
        Me.ResizeMeButton_Bottom.Size = New System.Drawing.Size(405, 3)
        Me.ResizeMeButton_Bottom.TabIndex = 17
        '
        'ResizeMeButton_Left
        '
        Me.ResizeMeButton_Left.BackColor = System.Drawing.Color.Transparent
        Me.ResizeMeButton_Left.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.ResizeMeButton_Left.Dock = System.Windows.Forms.DockStyle.Left
        Me.ResizeMeButton_Left.Location = New System.Drawing.Point(0, 0)
        Me.ResizeMeButton_Left.Name = "ResizeMeButton_Left"
        Me.ResizeMeButton_Left.Size = New System.Drawing.Size(3, 218)
        Me.ResizeMeButton_Left.TabIndex = 19
        '
        'ResizeMeButton_Right
        '
        Me.ResizeMeButton_Right.BackColor = System.Drawing.Color.Transparent
        Me.ResizeMeButton_Right.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.ResizeMeButton_Right.Dock = System.Windows.Forms.DockStyle.Right
        Me.ResizeMeButton_Right.Location = New System.Drawing.Point(402, 0)
        Me.ResizeMeButton_Right.Name = "ResizeMeButton_Right"
        Me.ResizeMeButton_Right.Size = New System.Drawing.Size(3, 218)
        Me.ResizeMeButton_Right.TabIndex = 18
        '
        'grpBackground
        '
        Me.grpBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.grpBackground.Controls.Add(Me.RichEditControl1)
        Me.grpBackground.Controls.Add(Me.pnlMenubar)
        Me.grpBackground.Controls.Add(Me.ResizeMeButton_Top)
        Me.grpBackground.Controls.Add(Me.ResizeMeButton_Left)
        Me.grpBackground.Controls.Add(Me.ResizeMeButton_Right)
        Me.grpBackground.Controls.Add(Me.ResizeMeButton_Bottom)
        Me.grpBackground.Controls.Add(Me.pnlBottom)
        Me.grpBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBackground.Location = New System.Drawing.Point(0, 0)
        Me.grpBackground.Name = "grpBackground"
        Me.grpBackground.Size = New System.Drawing.Size(405, 247)
        '
        '
        '
        Me.grpBackground.Style.BackColorGradientAngle = 90
        Me.grpBackground.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.grpBackground.Style.BorderBottomWidth = 1
        Me.grpBackground.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.grpBackground.Style.BorderLeftWidth = 1
        Me.grpBackground.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.grpBackground.Style.BorderRightWidth = 1
        Me.grpBackground.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.grpBackground.Style.BorderTopWidth = 1
        Me.grpBackground.Style.CornerDiameter = 4
        Me.grpBackground.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.grpBackground.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.grpBackground.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.grpBackground.TabIndex = 16
        '
        'RichEditControl1
        '
        Me.RichEditControl1.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
        Me.RichEditControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.RichEditControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichEditControl1.Enabled = False
        Me.RichEditControl1.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.RichEditControl1.Location = New System.Drawing.Point(3, 28)
        Me.RichEditControl1.Name = "RichEditControl1"
        Me.RichEditControl1.Options.VerticalScrollbar.Visibility = DevExpress.XtraRichEdit.RichEditScrollbarVisibility.Hidden
        Me.RichEditControl1.Size = New System.Drawing.Size(399, 190)
        Me.RichEditControl1.TabIndex = 202
        Me.RichEditControl1.Views.DraftView.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.RichEditControl1.Views.PrintLayoutView.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.RichEditControl1.Views.SimpleView.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.RichEditControl1.Views.SimpleView.Padding = New DevExpress.Portable.PortablePadding(10, 10, 5, 5)
        '
        'ResizeMeButton_Top
        '
        Me.ResizeMeButton_Top.BackColor = System.Drawing.Color.Transparent
        Me.ResizeMeButton_Top.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.ResizeMeButton_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.ResizeMeButton_Top.Location = New System.Drawing.Point(3, 0)
        Me.ResizeMeButton_Top.Name = "ResizeMeButton_Top"
        Me.ResizeMeButton_Top.Size = New System.Drawing.Size(399, 3)
        Me.ResizeMeButton_Top.TabIndex = 18
        '
        'frmBaseNote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(405, 247)
        Me.Controls.Add(Me.grpBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmBaseNote"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmBaseNote"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMenubar.ResumeLayout(False)
        Me.grpBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents tmrHide As System.Windows.Forms.Timer
    Private WithEvents tmrShow As System.Windows.Forms.Timer
    Private WithEvents lblClose As System.Windows.Forms.Label
    Friend WithEvents lblFooter As System.Windows.Forms.Label
    Friend WithEvents lblResizeMe As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Private WithEvents tmrStarter As System.Windows.Forms.Timer
    Private WithEvents lblSlide As System.Windows.Forms.Label
    Friend WithEvents pnlMenubar As System.Windows.Forms.Panel
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents ResizeMeButton_Left As System.Windows.Forms.Panel
    Friend WithEvents ResizeMeButton_Right As System.Windows.Forms.Panel
    Friend WithEvents ResizeMeButton_Bottom As System.Windows.Forms.Panel
    Friend WithEvents grpBackground As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents ResizeMeButton_Top As System.Windows.Forms.Panel
    Friend WithEvents RichEditControl1 As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
