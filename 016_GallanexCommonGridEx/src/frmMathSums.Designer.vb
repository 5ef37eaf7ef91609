<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMathSums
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
        Dim GridEXFunctions_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMathSums))
        Me.usrPnlMasterSwitches = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.GridEXFunctions = New Janus.Windows.GridEX.GridEX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.usrPnlMasterSwitches.SuspendLayout()
        CType(Me.GridEXFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.Controls.Add(Me.GridEXFunctions)
        Me.usrPnlMasterSwitches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "http://support.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "Sum column up to the parent fields"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(677, 449)
        Me.usrPnlMasterSwitches.TabIndex = 179
        '
        'GridEXFunctions
        '
        Me.GridEXFunctions.AllowCardSizing = False
        Me.GridEXFunctions.AllowColumnDrag = False
        Me.GridEXFunctions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridEXFunctions.BackColor = System.Drawing.Color.White
        Me.GridEXFunctions.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEXFunctions.ColumnAutoResize = True
        GridEXFunctions_DesignTimeLayout.LayoutString = resources.GetString("GridEXFunctions_DesignTimeLayout.LayoutString")
        Me.GridEXFunctions.DesignTimeLayout = GridEXFunctions_DesignTimeLayout
        Me.GridEXFunctions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXFunctions.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXFunctions.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXFunctions.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXFunctions.GroupByBoxVisible = False
        Me.GridEXFunctions.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXFunctions.Location = New System.Drawing.Point(20, 51)
        Me.GridEXFunctions.Name = "GridEXFunctions"
        Me.GridEXFunctions.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Black
        Me.GridEXFunctions.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXFunctions.Size = New System.Drawing.Size(635, 377)
        Me.GridEXFunctions.TabIndex = 181
        Me.GridEXFunctions.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 449)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(677, 52)
        Me.Panel1.TabIndex = 180
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(429, 11)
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
        Me.uiBtnCancel.Location = New System.Drawing.Point(556, 11)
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
        Me.ClientSize = New System.Drawing.Size(677, 501)
        Me.Controls.Add(Me.usrPnlMasterSwitches)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMathSums"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Math Functions"
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        CType(Me.GridEXFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents usrPnlMasterSwitches As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents GridEXFunctions As Janus.Windows.GridEX.GridEX
End Class
