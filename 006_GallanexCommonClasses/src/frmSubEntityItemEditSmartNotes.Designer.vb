<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubEntityItemEditSmartNotes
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
        Me.components = New System.ComponentModel.Container
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubEntityItemEditSmartNotes))
        Me.Separator14 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator15 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Button1 = New System.Windows.Forms.Button
        Me.pnltop = New System.Windows.Forms.Panel
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnHideAll = New System.Windows.Forms.Button
        Me.ColorPickEdit1 = New DevExpress.XtraEditors.ColorPickEdit
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.lblManageUser = New System.Windows.Forms.Label
        Me.chkPrivate = New DevExpress.XtraEditors.CheckEdit
        Me.RichEditControl1 = New DevExpress.XtraRichEdit.RichEditControl
        Me.mnuNote_Close1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Close")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_Dock1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_DockAll")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_ShowAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_ShowAll")
        Me.mnuNote_HideAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_HideAll")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_Color1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Color")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_Delete1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Delete")
        Me.mnuNote_Save2 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Save")
        Me.tmrShow = New System.Windows.Forms.Timer(Me.components)
        Me.tmrHide = New System.Windows.Forms.Timer(Me.components)
        Me.tmrStarter = New System.Windows.Forms.Timer(Me.components)
        Me.pnltop.SuspendLayout()
        CType(Me.ColorPickEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.chkPrivate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Separator14
        '
        Me.Separator14.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator14.Key = "Separator"
        Me.Separator14.Name = "Separator14"
        '
        'Separator15
        '
        Me.Separator15.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator15.Key = "Separator"
        Me.Separator15.Name = "Separator15"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(448, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'pnltop
        '
        Me.pnltop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.pnltop.Controls.Add(Me.btnDelete)
        Me.pnltop.Controls.Add(Me.btnHideAll)
        Me.pnltop.Controls.Add(Me.ColorPickEdit1)
        Me.pnltop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnltop.Location = New System.Drawing.Point(0, 0)
        Me.pnltop.Name = "pnltop"
        Me.pnltop.Size = New System.Drawing.Size(526, 30)
        Me.pnltop.TabIndex = 2
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Transparent
        Me.btnDelete.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDelete.FlatAppearance.BorderSize = 0
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(396, 0)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(97, 30)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "delete"
        Me.btnDelete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnHideAll
        '
        Me.btnHideAll.BackColor = System.Drawing.Color.Transparent
        Me.btnHideAll.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnHideAll.FlatAppearance.BorderSize = 0
        Me.btnHideAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHideAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHideAll.Location = New System.Drawing.Point(493, 0)
        Me.btnHideAll.Margin = New System.Windows.Forms.Padding(0)
        Me.btnHideAll.Name = "btnHideAll"
        Me.btnHideAll.Size = New System.Drawing.Size(33, 30)
        Me.btnHideAll.TabIndex = 0
        Me.btnHideAll.Text = "X"
        Me.btnHideAll.UseVisualStyleBackColor = False
        '
        'ColorPickEdit1
        '
        Me.ColorPickEdit1.EditValue = System.Drawing.Color.Empty
        Me.ColorPickEdit1.Location = New System.Drawing.Point(4, 5)
        Me.ColorPickEdit1.Name = "ColorPickEdit1"
        Me.ColorPickEdit1.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.ColorPickEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.ColorPickEdit1.Properties.AutomaticBorderColor = System.Drawing.Color.Transparent
        Me.ColorPickEdit1.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.ColorPickEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        SerializableAppearanceObject1.BackColor = System.Drawing.SystemColors.Info
        SerializableAppearanceObject1.Options.UseBackColor = True
        Me.ColorPickEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", 30, True, True, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.ColorPickEdit1.Properties.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.ColorPickEdit1.Properties.ShowSystemColors = False
        Me.ColorPickEdit1.Properties.ShowWebColors = False
        Me.ColorPickEdit1.Size = New System.Drawing.Size(36, 18)
        Me.ColorPickEdit1.TabIndex = 1
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.pnlBottom.Controls.Add(Me.Button1)
        Me.pnlBottom.Controls.Add(Me.lblManageUser)
        Me.pnlBottom.Controls.Add(Me.chkPrivate)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 242)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(526, 29)
        Me.pnlBottom.TabIndex = 0
        '
        'lblManageUser
        '
        Me.lblManageUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblManageUser.AutoSize = True
        Me.lblManageUser.BackColor = System.Drawing.Color.Transparent
        Me.lblManageUser.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblManageUser.Location = New System.Drawing.Point(68, 9)
        Me.lblManageUser.Name = "lblManageUser"
        Me.lblManageUser.Size = New System.Drawing.Size(77, 13)
        Me.lblManageUser.TabIndex = 0
        Me.lblManageUser.Text = "lblManageUser"
        '
        'chkPrivate
        '
        Me.chkPrivate.Location = New System.Drawing.Point(7, 5)
        Me.chkPrivate.Name = "chkPrivate"
        Me.chkPrivate.Properties.Caption = "Private"
        Me.chkPrivate.Size = New System.Drawing.Size(57, 20)
        Me.chkPrivate.TabIndex = 2
        '
        'RichEditControl1
        '
        Me.RichEditControl1.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
        Me.RichEditControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RichEditControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichEditControl1.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.RichEditControl1.Location = New System.Drawing.Point(0, 30)
        Me.RichEditControl1.Name = "RichEditControl1"
        Me.RichEditControl1.Size = New System.Drawing.Size(526, 212)
        Me.RichEditControl1.TabIndex = 0
        Me.RichEditControl1.Views.DraftView.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.RichEditControl1.Views.PrintLayoutView.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.RichEditControl1.Views.SimpleView.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.RichEditControl1.Views.SimpleView.Padding = New DevExpress.Portable.PortablePadding(10, 10, 5, 5)
        '
        'mnuNote_Close1
        '
        Me.mnuNote_Close1.Key = "mnuNote_Close"
        Me.mnuNote_Close1.Name = "mnuNote_Close1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuNote_Dock1
        '
        Me.mnuNote_Dock1.Key = "mnuNote_DockAll"
        Me.mnuNote_Dock1.Name = "mnuNote_Dock1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuNote_ShowAll1
        '
        Me.mnuNote_ShowAll1.Key = "mnuNote_ShowAll"
        Me.mnuNote_ShowAll1.Name = "mnuNote_ShowAll1"
        '
        'mnuNote_HideAll1
        '
        Me.mnuNote_HideAll1.Key = "mnuNote_HideAll"
        Me.mnuNote_HideAll1.Name = "mnuNote_HideAll1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuNote_Color1
        '
        Me.mnuNote_Color1.Key = "mnuNote_Color"
        Me.mnuNote_Color1.Name = "mnuNote_Color1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuNote_Delete1
        '
        Me.mnuNote_Delete1.Key = "mnuNote_Delete"
        Me.mnuNote_Delete1.Name = "mnuNote_Delete1"
        '
        'mnuNote_Save2
        '
        Me.mnuNote_Save2.Key = "mnuNote_Save"
        Me.mnuNote_Save2.Name = "mnuNote_Save2"
        '
        'tmrShow
        '
        Me.tmrShow.Enabled = True
        Me.tmrShow.Interval = 50
        '
        'tmrHide
        '
        Me.tmrHide.Interval = 50
        '
        'tmrStarter
        '
        Me.tmrStarter.Enabled = True
        Me.tmrStarter.Interval = 50
        '
        'frmSubEntityItemEditSmartNotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(526, 271)
        Me.ControlBox = False
        Me.Controls.Add(Me.RichEditControl1)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnltop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(200, 175)
        Me.Name = "frmSubEntityItemEditSmartNotes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSubEntityItemEditSmartNotes"
        Me.pnltop.ResumeLayout(False)
        CType(Me.ColorPickEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        CType(Me.chkPrivate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Separator14 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator15 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents UsrRTFEditor1 As Gallanex.Common.Classes.usrRTFEditor
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnltop As System.Windows.Forms.Panel
    Friend WithEvents RichEditControl1 As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents mnuNote_Close1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Dock1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_ShowAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_HideAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Color1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Delete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Save2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents tmrShow As System.Windows.Forms.Timer
    Private WithEvents tmrHide As System.Windows.Forms.Timer
    Private WithEvents tmrStarter As System.Windows.Forms.Timer
    Friend WithEvents ColorPickEdit1 As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents lblManageUser As System.Windows.Forms.Label
    Friend WithEvents chkPrivate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnHideAll As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button

End Class
