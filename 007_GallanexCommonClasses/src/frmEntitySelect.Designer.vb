<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntitySelect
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
        Dim GridEXViews_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntitySelect))
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnNewTable = New System.Windows.Forms.Button
        Me.GridEXViews = New Janus.Windows.GridEX.GridEX
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(289, 234)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(80, 30)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(375, 234)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(80, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnNewTable
        '
        Me.uiBtnNewTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnNewTable.DialogResult = System.Windows.Forms.DialogResult.None
        Me.uiBtnNewTable.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNewTable.Location = New System.Drawing.Point(11, 234)
        Me.uiBtnNewTable.Name = "uiBtnNewTable"
        Me.uiBtnNewTable.Size = New System.Drawing.Size(129, 30)
        Me.uiBtnNewTable.TabIndex = 3
        Me.uiBtnNewTable.Text = "New Custom Table"
        '
        'GridEXViews
        '
        Me.GridEXViews.AllowCardSizing = False
        Me.GridEXViews.AllowColumnDrag = False
        Me.GridEXViews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEXViews.ColumnAutoResize = True
        GridEXViews_DesignTimeLayout.LayoutString = resources.GetString("GridEXViews_DesignTimeLayout.LayoutString")
        Me.GridEXViews.DesignTimeLayout = GridEXViews_DesignTimeLayout
        Me.GridEXViews.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXViews.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEXViews.GroupByBoxVisible = False
        Me.GridEXViews.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.GridEXViews.Location = New System.Drawing.Point(11, 12)
        Me.GridEXViews.Name = "GridEXViews"
        Me.GridEXViews.Size = New System.Drawing.Size(444, 209)
        Me.GridEXViews.TabIndex = 6
        '
        'frmEntitySelect
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(467, 272)
        Me.Controls.Add(Me.GridEXViews)
        Me.Controls.Add(Me.uiBtnNewTable)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntitySelect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Child Table"
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnNewTable As System.Windows.Forms.Button
    Friend WithEvents GridEXViews As Janus.Windows.GridEX.GridEX
End Class
