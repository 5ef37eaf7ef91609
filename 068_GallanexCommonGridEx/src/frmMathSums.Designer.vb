<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMathSums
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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMathSums))
        Me.GridEXFunctions = New Janus.Windows.GridEX.GridEX()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.GridEXFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 407)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(654, 65)
        '
        'GridEXFunctions
        '
        Me.GridEXFunctions.AllowCardSizing = False
        Me.GridEXFunctions.AllowColumnDrag = False
        Me.GridEXFunctions.BackColor = System.Drawing.Color.White
        Me.GridEXFunctions.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXFunctions.ColumnAutoResize = True
        GridEXLayout1.LayoutString = resources.GetString("GridEXFunctions_DesignTimeLayout.LayoutString")
        Me.GridEXFunctions.DesignTimeLayout = GridEXLayout1
        Me.GridEXFunctions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXFunctions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXFunctions.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXFunctions.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEXFunctions.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXFunctions.GroupByBoxVisible = False
        Me.GridEXFunctions.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEXFunctions.Location = New System.Drawing.Point(0, 0)
        Me.GridEXFunctions.Name = "GridEXFunctions"
        Me.GridEXFunctions.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.SilverGreen
        Me.GridEXFunctions.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXFunctions.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.GridEXFunctions.Size = New System.Drawing.Size(654, 407)
        Me.GridEXFunctions.TabIndex = 181
        Me.GridEXFunctions.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(406, 15)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 1
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(533, 15)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 0
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'frmMathSums
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(654, 472)
        Me.Controls.Add(Me.GridEXFunctions)
        Me.Name = "frmMathSums"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Math Functions"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.GridEXFunctions, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.GridEXFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents GridEXFunctions As Janus.Windows.GridEX.GridEX
End Class
