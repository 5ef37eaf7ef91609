<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpenFilters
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpenFilters))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UsrPanelUrlGallanex8 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.pnlUsrViewGeneric = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.UsrPanelUrlGallanex8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 594)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1093, 47)
        Me.Panel1.TabIndex = 169
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(852, 9)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 5
        Me.uiBtnOK.Text = "&Save"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(971, 9)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 4
        Me.uiBtnCancel.Text = "Cancel"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "PanelFilters.jpg")
        Me.ImageList1.Images.SetKeyName(1, "PanelQuery.jpg")
        Me.ImageList1.Images.SetKeyName(2, "PanelToolbar.jpg")
        Me.ImageList1.Images.SetKeyName(3, "PanelChart.jpg")
        Me.ImageList1.Images.SetKeyName(4, "PanelList.jpg")
        Me.ImageList1.Images.SetKeyName(5, "PanelTotalRow.jpg")
        '
        'UsrPanelUrlGallanex8
        '
        Me.UsrPanelUrlGallanex8.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex8.Controls.Add(Me.pnlUsrViewGeneric)
        Me.UsrPanelUrlGallanex8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex8.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex8.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex8.Name = "UsrPanelUrlGallanex8"
        Me.UsrPanelUrlGallanex8.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex8.PanelHelpURL = "http://www.vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex8.PanelShowHelp = False
        Me.UsrPanelUrlGallanex8.PanelShowVideo = False
        Me.UsrPanelUrlGallanex8.PanelTitle = "Setting for the layout and appearances"
        Me.UsrPanelUrlGallanex8.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex8.Size = New System.Drawing.Size(1093, 641)
        Me.UsrPanelUrlGallanex8.TabIndex = 168
        '
        'pnlUsrViewGeneric
        '
        Me.pnlUsrViewGeneric.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUsrViewGeneric.Location = New System.Drawing.Point(20, 48)
        Me.pnlUsrViewGeneric.Name = "pnlUsrViewGeneric"
        Me.pnlUsrViewGeneric.Size = New System.Drawing.Size(1053, 527)
        Me.pnlUsrViewGeneric.TabIndex = 2
        '
        'frmOpenFilters
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(1093, 641)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UsrPanelUrlGallanex8)
        Me.MinimizeBox = False
        Me.Name = "frmOpenFilters"
        Me.Text = "Runtime Dashboard changes"
        Me.Panel1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents UsrPanelUrlGallanex8 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents pnlUsrViewGeneric As System.Windows.Forms.Panel
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
