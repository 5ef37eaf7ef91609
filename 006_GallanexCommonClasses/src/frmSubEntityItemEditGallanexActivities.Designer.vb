<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubEntityItemEditGallanexActivities
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubEntityItemEditGallanexActivities))
        Me.errorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.pnlTopMobile = New System.Windows.Forms.Panel()
        Me.lblCancel = New System.Windows.Forms.Label()
        Me.lblSave = New System.Windows.Forms.Label()
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTopMobile.SuspendLayout()
        Me.SuspendLayout()
        '
        'errorProvider1
        '
        Me.errorProvider1.ContainerControl = Me
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Options"
        '
        'pnlTopMobile
        '
        Me.pnlTopMobile.Controls.Add(Me.lblCancel)
        Me.pnlTopMobile.Controls.Add(Me.lblSave)
        Me.pnlTopMobile.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopMobile.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopMobile.Name = "pnlTopMobile"
        Me.pnlTopMobile.Size = New System.Drawing.Size(640, 46)
        Me.pnlTopMobile.TabIndex = 5
        Me.pnlTopMobile.Visible = False
        '
        'lblCancel
        '
        Me.lblCancel.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCancel.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblCancel.Location = New System.Drawing.Point(4, 4)
        Me.lblCancel.Name = "lblCancel"
        Me.lblCancel.Size = New System.Drawing.Size(131, 37)
        Me.lblCancel.TabIndex = 6
        Me.lblCancel.Text = "Cancel"
        '
        'lblSave
        '
        Me.lblSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSave.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSave.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblSave.Location = New System.Drawing.Point(520, 4)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Size = New System.Drawing.Size(120, 37)
        Me.lblSave.TabIndex = 5
        Me.lblSave.Text = "Save"
        Me.lblSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmSubEntityItemEditGallanexActivities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(640, 527)
        Me.Controls.Add(Me.pnlTopMobile)
        Me.Name = "frmSubEntityItemEditGallanexActivities"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSubEntityItemEditGallanexActivities"
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTopMobile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents errorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents pnlTopMobile As System.Windows.Forms.Panel
    Friend WithEvents lblCancel As System.Windows.Forms.Label
    Friend WithEvents lblSave As System.Windows.Forms.Label
End Class
