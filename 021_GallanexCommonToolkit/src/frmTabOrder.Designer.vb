<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTabOrder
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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("xxxxx")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("qqqq")
        Me.uiBtnMoveDown = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnMoveUp = New DevExpress.XtraEditors.DropDownButton()
        Me.lbVisible = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.listView1 = New System.Windows.Forms.ListView()
        Me.imgList = New DevExpress.XtraEditors.ImageListBoxControl()
        CType(Me.lbVisible, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.DropDownArrowStyle = CType(2, DevExpress.XtraEditors.DropDownArrowStyle)
        Me.uiBtnMoveDown.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(967, 203)
        Me.uiBtnMoveDown.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnMoveDown.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(78, 26)
        Me.uiBtnMoveDown.TabIndex = 208
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.DropDownArrowStyle = CType(2, DevExpress.XtraEditors.DropDownArrowStyle)
        Me.uiBtnMoveUp.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(887, 203)
        Me.uiBtnMoveUp.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnMoveUp.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(74, 26)
        Me.uiBtnMoveUp.TabIndex = 207
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'lbVisible
        '
        Me.lbVisible.Location = New System.Drawing.Point(886, 29)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(270, 168)
        Me.lbVisible.TabIndex = 206
        '
        'listView1
        '
        Me.listView1.HideSelection = False
        Me.listView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2})
        Me.listView1.Location = New System.Drawing.Point(507, 12)
        Me.listView1.MultiSelect = False
        Me.listView1.Name = "listView1"
        Me.listView1.Size = New System.Drawing.Size(209, 477)
        Me.listView1.TabIndex = 209
        Me.listView1.UseCompatibleStateImageBehavior = False
        Me.listView1.View = System.Windows.Forms.View.List
        '
        'imgList
        '
        Me.imgList.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgList.HotTrackSelectMode = CType(1, DevExpress.XtraEditors.HotTrackSelectMode)
        Me.imgList.Location = New System.Drawing.Point(8, 8)
        Me.imgList.Name = "imgList"
        Me.imgList.Size = New System.Drawing.Size(322, 425)
        Me.imgList.TabIndex = 210
        '
        'frmTabOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1228, 562)
        Me.Controls.Add(Me.imgList)
        Me.Controls.Add(Me.listView1)
        Me.Controls.Add(Me.uiBtnMoveDown)
        Me.Controls.Add(Me.uiBtnMoveUp)
        Me.Controls.Add(Me.lbVisible)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTabOrder"
        Me.Text = "TabOrder"
        CType(Me.lbVisible, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents uiBtnMoveDown As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnMoveUp As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lbVisible As DevExpress.XtraEditors.ImageListBoxControl
    Private WithEvents listView1 As System.Windows.Forms.ListView
    Private WithEvents imgList As DevExpress.XtraEditors.ImageListBoxControl
End Class
