<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutMobile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutMobile))
        Me.ImageList64 = New System.Windows.Forms.ImageList(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnDiag = New System.Windows.Forms.Button()
        Me.pnlNavBar = New System.Windows.Forms.Panel()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnDiag)
        Me.pnlBottonMaster.Controls.Add(Me.Button1)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 547)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(350, 55)
        Me.pnlBottonMaster.TabIndex = 4
        '
        'ImageList64
        '
        Me.ImageList64.ImageStream = CType(resources.GetObject("ImageList64.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList64.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList64.Images.SetKeyName(0, "tb12_company_64x64.png")
        Me.ImageList64.Images.SetKeyName(1, "tb12_customer_64x64.png")
        Me.ImageList64.Images.SetKeyName(2, "tb12_Find_64x64.png")
        Me.ImageList64.Images.SetKeyName(3, "tb12_Group_64x64.png")
        Me.ImageList64.Images.SetKeyName(4, "tb12_Task_64x64.png")
        Me.ImageList64.Images.SetKeyName(5, "tb12_Opportunity_64x64.png")
        Me.ImageList64.Images.SetKeyName(6, "tb12_calendar_64x64.png")
        Me.ImageList64.Images.SetKeyName(7, "tb12_Dashboard_64x64.png")
        Me.ImageList64.Images.SetKeyName(8, "tb12_Report_64x64.png")
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Red
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ImageKey = "tb12_Dashboard_64x64.png"
        Me.Button1.Location = New System.Drawing.Point(159, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(191, 51)
        Me.Button1.TabIndex = 3
        Me.Button1.Tag = ""
        Me.Button1.Text = "Exit"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnDiag
        '
        Me.btnDiag.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnDiag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDiag.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDiag.ImageKey = "tb12_Dashboard_64x64.png"
        Me.btnDiag.Location = New System.Drawing.Point(0, 2)
        Me.btnDiag.Name = "btnDiag"
        Me.btnDiag.Size = New System.Drawing.Size(174, 51)
        Me.btnDiag.TabIndex = 5
        Me.btnDiag.Tag = ""
        Me.btnDiag.Text = "Diagnostics"
        Me.btnDiag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDiag.UseVisualStyleBackColor = False
        '
        'pnlNavBar
        '
        Me.pnlNavBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNavBar.Location = New System.Drawing.Point(0, 55)
        Me.pnlNavBar.Name = "pnlNavBar"
        Me.pnlNavBar.Size = New System.Drawing.Size(350, 492)
        Me.pnlNavBar.TabIndex = 6
        '
        'frmAboutMobile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 602)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlNavBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAboutMobile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.pnlNavBar, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList64 As ImageList
    Friend WithEvents Button1 As Button
    Friend WithEvents btnDiag As Button
    Friend WithEvents pnlNavBar As Panel
End Class
