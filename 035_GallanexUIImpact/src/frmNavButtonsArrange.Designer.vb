<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNavButtonsArrange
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
    Friend WithEvents ImageListNav As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNavButtonsArrange))
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.uiBtnMoveDown = New DevExpress.XtraEditors.DropDownButton
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnMoveUp = New DevExpress.XtraEditors.DropDownButton
        Me.uiBtnAdd = New DevExpress.XtraEditors.DropDownButton
        Me.uiBtnRemove = New DevExpress.XtraEditors.DropDownButton
        Me.imgListViews = New System.Windows.Forms.ImageList(Me.components)
        Me.lbAvail = New System.Windows.Forms.ListBox
        Me.lbVisible = New System.Windows.Forms.ListBox
        Me.btnCancel = New DevExpress.XtraEditors.DropDownButton
        Me.btnOK = New DevExpress.XtraEditors.DropDownButton
        Me.chkHideUnused = New DevExpress.XtraEditors.CheckEdit
        Me.btnImage = New System.Windows.Forms.Button
        Me.cboTableFields = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        CType(Me.chkHideUnused.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageListNav
        '
        Me.ImageListNav.ImageStream = CType(resources.GetObject("ImageListNav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNav.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListNav.Images.SetKeyName(0, "Nav_calendar.png")
        Me.ImageListNav.Images.SetKeyName(1, "Nav_Company.png")
        Me.ImageListNav.Images.SetKeyName(2, "Nav_Contact.png")
        Me.ImageListNav.Images.SetKeyName(3, "Nav_Dashboard.png")
        Me.ImageListNav.Images.SetKeyName(4, "Nav_group.png")
        Me.ImageListNav.Images.SetKeyName(5, "Nav_Opportunity.png")
        Me.ImageListNav.Images.SetKeyName(6, "Nav_report.png")
        Me.ImageListNav.Images.SetKeyName(7, "Nav_search.png")
        Me.ImageListNav.Images.SetKeyName(8, "Nav_Tasks.png")
        Me.ImageListNav.Images.SetKeyName(9, "Nav_ViewCustom.png")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(299, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 13)
        Me.Label2.TabIndex = 252
        Me.Label2.Text = "Show these views in this order:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 251
        Me.Label1.Text = "Available Custom Views"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Enabled = False
        Me.uiBtnMoveDown.ImageList = Me.imgButtons
        Me.uiBtnMoveDown.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(213, 136)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnMoveDown.ShowArrowButton = False
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(74, 26)
        Me.uiBtnMoveDown.TabIndex = 266
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'imgButtons
        '
        Me.imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.imgButtons.Images.SetKeyName(0, "tb_New.png")
        Me.imgButtons.Images.SetKeyName(1, "tb_Edit.png")
        Me.imgButtons.Images.SetKeyName(2, "tb_Delete.png")
        Me.imgButtons.Images.SetKeyName(3, "tb_Duplicate.png")
        Me.imgButtons.Images.SetKeyName(4, "tb_checkMark.png")
        Me.imgButtons.Images.SetKeyName(5, "tb_lock_go.png")
        Me.imgButtons.Images.SetKeyName(6, "tb_Pivot.png")
        Me.imgButtons.Images.SetKeyName(7, "tb_Chart.png")
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Enabled = False
        Me.uiBtnMoveUp.ImageList = Me.imgButtons
        Me.uiBtnMoveUp.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(213, 105)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnMoveUp.ShowArrowButton = False
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(74, 26)
        Me.uiBtnMoveUp.TabIndex = 265
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Enabled = False
        Me.uiBtnAdd.ImageList = Me.imgButtons
        Me.uiBtnAdd.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnAdd.Location = New System.Drawing.Point(213, 33)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAdd.ShowArrowButton = False
        Me.uiBtnAdd.Size = New System.Drawing.Size(74, 26)
        Me.uiBtnAdd.TabIndex = 264
        Me.uiBtnAdd.Text = "Add ->"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Enabled = False
        Me.uiBtnRemove.ImageList = Me.imgButtons
        Me.uiBtnRemove.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnRemove.Location = New System.Drawing.Point(213, 64)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnRemove.ShowArrowButton = False
        Me.uiBtnRemove.Size = New System.Drawing.Size(74, 26)
        Me.uiBtnRemove.TabIndex = 263
        Me.uiBtnRemove.Text = "<- Remove"
        '
        'imgListViews
        '
        Me.imgListViews.ImageStream = CType(resources.GetObject("imgListViews.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListViews.TransparentColor = System.Drawing.Color.Magenta
        Me.imgListViews.Images.SetKeyName(0, "Nav_ViewCustom.png")
        '
        'lbAvail
        '
        Me.lbAvail.Location = New System.Drawing.Point(20, 31)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(184, 303)
        Me.lbAvail.TabIndex = 267
        '
        'lbVisible
        '
        Me.lbVisible.Location = New System.Drawing.Point(300, 31)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(184, 199)
        Me.lbVisible.TabIndex = 268
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageList = Me.imgButtons
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(384, 368)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnCancel.ShowArrowButton = False
        Me.btnCancel.Size = New System.Drawing.Size(100, 30)
        Me.btnCancel.TabIndex = 269
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ImageList = Me.imgButtons
        Me.btnOK.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnOK.Location = New System.Drawing.Point(256, 368)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnOK.ShowArrowButton = False
        Me.btnOK.Size = New System.Drawing.Size(100, 30)
        Me.btnOK.TabIndex = 270
        Me.btnOK.Text = "OK"
        '
        'chkHideUnused
        '
        Me.chkHideUnused.Location = New System.Drawing.Point(18, 366)
        Me.chkHideUnused.Name = "chkHideUnused"
        Me.chkHideUnused.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHideUnused.Properties.Appearance.Options.UseBackColor = True
        Me.chkHideUnused.Properties.Caption = "Hide unused icons"
        Me.chkHideUnused.Size = New System.Drawing.Size(152, 19)
        Me.chkHideUnused.TabIndex = 271
        '
        'btnImage
        '
        Me.btnImage.Image = CType(resources.GetObject("btnImage.Image"), System.Drawing.Image)
        Me.btnImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImage.Location = New System.Drawing.Point(300, 292)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.btnImage.Size = New System.Drawing.Size(184, 42)
        Me.btnImage.TabIndex = 273
        Me.btnImage.Text = "Change Image"
        Me.btnImage.UseVisualStyleBackColor = True
        '
        'cboTableFields
        '
        Me.cboTableFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTableFields.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTableFields.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTableFields.BackColor = System.Drawing.Color.White
        Me.cboTableFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTableFields.DropDownWidth = 200
        Me.cboTableFields.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTableFields.FormattingEnabled = True
        Me.cboTableFields.Location = New System.Drawing.Point(300, 265)
        Me.cboTableFields.Name = "cboTableFields"
        Me.cboTableFields.Size = New System.Drawing.Size(184, 21)
        Me.cboTableFields.TabIndex = 275
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(300, 235)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(187, 26)
        Me.Label3.TabIndex = 276
        Me.Label3.Text = "Track navigation using this field in the 'Previous' list."
        '
        'frmNavButtonsArrange
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(508, 410)
        Me.Controls.Add(Me.cboTableFields)
        Me.Controls.Add(Me.btnImage)
        Me.Controls.Add(Me.chkHideUnused)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lbAvail)
        Me.Controls.Add(Me.lbVisible)
        Me.Controls.Add(Me.uiBtnMoveDown)
        Me.Controls.Add(Me.uiBtnMoveUp)
        Me.Controls.Add(Me.uiBtnAdd)
        Me.Controls.Add(Me.uiBtnRemove)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNavButtonsArrange"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Arrange Custom Views"
        CType(Me.chkHideUnused.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiBtnMoveDown As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnMoveUp As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnAdd As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemove As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents imgListViews As System.Windows.Forms.ImageList
    Friend WithEvents lbAvail As System.Windows.Forms.ListBox
    Friend WithEvents lbVisible As System.Windows.Forms.ListBox
    Friend WithEvents btnCancel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents chkHideUnused As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnImage As System.Windows.Forms.Button
    Friend WithEvents cboTableFields As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
