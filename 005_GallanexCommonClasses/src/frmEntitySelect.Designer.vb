<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntitySelect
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
        Dim GridEXViews_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntitySelect))
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnNewTable = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.GridEXViews = New Janus.Windows.GridEX.GridEX()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 207)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(467, 65)
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(188, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(325, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnNewTable
        '
        Me.uiBtnNewTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnNewTable.DialogResult = System.Windows.Forms.DialogResult.None
        Me.uiBtnNewTable.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNewTable.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnNewTable.Location = New System.Drawing.Point(12, 160)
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
        Me.GridEXViews.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEXViews.GroupByBoxVisible = False
        Me.GridEXViews.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEXViews.Location = New System.Drawing.Point(11, 12)
        Me.GridEXViews.Name = "GridEXViews"
        Me.GridEXViews.Size = New System.Drawing.Size(444, 142)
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
        Me.Name = "frmEntitySelect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Child Table"
        Me.Controls.SetChildIndex(Me.uiBtnNewTable, 0)
        Me.Controls.SetChildIndex(Me.GridEXViews, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnNewTable As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents GridEXViews As Janus.Windows.GridEX.GridEX

End Class
