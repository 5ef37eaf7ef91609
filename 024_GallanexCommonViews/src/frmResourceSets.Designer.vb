<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceSets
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
Friend WithEvents ListBox1 As System.Windows.Forms.ListBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.UiBtnModify = New Janus.Windows.EditControls.UIButton
        Me.uiBtnDuplicate = New Janus.Windows.EditControls.UIButton
        Me.uiBtnClose = New Janus.Windows.EditControls.UIButton
        Me.uiBtnDelete = New Janus.Windows.EditControls.UIButton
        Me.uiBtnNew = New Janus.Windows.EditControls.UIButton
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 15
        Me.ListBox1.Location = New System.Drawing.Point(20, 48)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(305, 259)
        Me.ListBox1.TabIndex = 1
        '
        'UiBtnModify
        '
        Me.UiBtnModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnModify.Location = New System.Drawing.Point(345, 84)
        Me.UiBtnModify.Name = "UiBtnModify"
        Me.UiBtnModify.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnModify.TabIndex = 22
        Me.UiBtnModify.Text = "&Edit"
        '
        'uiBtnDuplicate
        '
        Me.uiBtnDuplicate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDuplicate.Location = New System.Drawing.Point(345, 156)
        Me.uiBtnDuplicate.Name = "uiBtnDuplicate"
        Me.uiBtnDuplicate.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnDuplicate.TabIndex = 21
        Me.uiBtnDuplicate.Text = "&Duplicate"
        '
        'uiBtnClose
        '
        Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnClose.Location = New System.Drawing.Point(346, 9)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClose.TabIndex = 19
        Me.uiBtnClose.Text = "&Close"
        '
        'uiBtnDelete
        '
        Me.uiBtnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDelete.Location = New System.Drawing.Point(345, 120)
        Me.uiBtnDelete.Name = "uiBtnDelete"
        Me.uiBtnDelete.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnDelete.TabIndex = 20
        Me.uiBtnDelete.Text = "Delete"
        '
        'uiBtnNew
        '
        Me.uiBtnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnNew.Location = New System.Drawing.Point(345, 48)
        Me.uiBtnNew.Name = "uiBtnNew"
        Me.uiBtnNew.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnNew.TabIndex = 18
        Me.uiBtnNew.Text = "&Add"
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.ListBox1)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.UiBtnModify)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnNew)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnDelete)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnDuplicate)
        Me.UsrPanelUrlGallanex2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Resource Sets"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(474, 342)
        Me.UsrPanelUrlGallanex2.TabIndex = 184
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 342)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(474, 50)
        Me.Panel1.TabIndex = 185
        '
        'frmResourceSets
        '
        Me.AcceptButton = Me.uiBtnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnClose
        Me.ClientSize = New System.Drawing.Size(474, 392)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmResourceSets"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resource Sets"
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiBtnModify As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnDuplicate As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnDelete As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnNew As Janus.Windows.EditControls.UIButton
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
