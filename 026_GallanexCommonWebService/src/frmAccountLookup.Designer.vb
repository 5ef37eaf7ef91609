<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccountLookup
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
        Dim GridEX_SerialNumbers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccountLookup))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.uiBtnRefresh = New System.Windows.Forms.Button
        Me.chkNFRs = New System.Windows.Forms.CheckBox
        Me.lblCount = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.GridEX_SerialNumbers = New Janus.Windows.GridEX.GridEX
        Me.Panel1.SuspendLayout()
        CType(Me.GridEX_SerialNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.uiBtnRefresh)
        Me.Panel1.Controls.Add(Me.chkNFRs)
        Me.Panel1.Controls.Add(Me.lblCount)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 464)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1109, 97)
        Me.Panel1.TabIndex = 184
        '
        'uiBtnRefresh
        '
        Me.uiBtnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnRefresh.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uiBtnRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.uiBtnRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uiBtnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnRefresh.Location = New System.Drawing.Point(852, 49)
        Me.uiBtnRefresh.Name = "uiBtnRefresh"
        Me.uiBtnRefresh.Size = New System.Drawing.Size(115, 36)
        Me.uiBtnRefresh.TabIndex = 177
        Me.uiBtnRefresh.Text = "Refresh"
        Me.uiBtnRefresh.UseVisualStyleBackColor = False
        '
        'chkNFRs
        '
        Me.chkNFRs.AutoSize = True
        Me.chkNFRs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNFRs.Location = New System.Drawing.Point(793, 6)
        Me.chkNFRs.Name = "chkNFRs"
        Me.chkNFRs.Size = New System.Drawing.Size(264, 20)
        Me.chkNFRs.TabIndex = 176
        Me.chkNFRs.Text = "Display my reseller NFR serial numbers"
        Me.chkNFRs.UseVisualStyleBackColor = True
        '
        'lblCount
        '
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.Location = New System.Drawing.Point(36, 49)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(600, 32)
        Me.lblCount.TabIndex = 175
        Me.lblCount.Text = "x serial numbers"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(973, 49)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(115, 36)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Enabled = False
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(731, 49)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(115, 36)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Use Selected"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'GridEX_SerialNumbers
        '
        Me.GridEX_SerialNumbers.AllowColumnDrag = False
        Me.GridEX_SerialNumbers.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_SerialNumbers.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_SerialNumbers.CardColumnHeaderFormatStyle.BackColor = System.Drawing.Color.White
        Me.GridEX_SerialNumbers.ColumnAutoResize = True
        GridEX_SerialNumbers_DesignTimeLayout.LayoutString = resources.GetString("GridEX_SerialNumbers_DesignTimeLayout.LayoutString")
        Me.GridEX_SerialNumbers.DesignTimeLayout = GridEX_SerialNumbers_DesignTimeLayout
        Me.GridEX_SerialNumbers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_SerialNumbers.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridEX_SerialNumbers.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_SerialNumbers.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_SerialNumbers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_SerialNumbers.GroupByBoxVisible = False
        Me.GridEX_SerialNumbers.GroupRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GridEX_SerialNumbers.GroupRowFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GridEX_SerialNumbers.GroupTotalRowFormatStyle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GridEX_SerialNumbers.GroupTotals = Janus.Windows.GridEX.GroupTotals.ExpandedGroup
        Me.GridEX_SerialNumbers.HeaderFormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
        Me.GridEX_SerialNumbers.HeaderFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.GridEX_SerialNumbers.HeaderFormatStyle.ForeColor = System.Drawing.Color.White
        Me.GridEX_SerialNumbers.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.Row
        Me.GridEX_SerialNumbers.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_SerialNumbers.Name = "GridEX_SerialNumbers"
        Me.GridEX_SerialNumbers.RowHeaderFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_SerialNumbers.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both
        Me.GridEX_SerialNumbers.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
        Me.GridEX_SerialNumbers.Size = New System.Drawing.Size(1109, 464)
        Me.GridEX_SerialNumbers.TabIndex = 186
        Me.GridEX_SerialNumbers.ThemedAreas = CType((((Janus.Windows.GridEX.ThemedArea.Headers Or Janus.Windows.GridEX.ThemedArea.FilterBar) _
                    Or Janus.Windows.GridEX.ThemedArea.GroupByBox) _
                    Or Janus.Windows.GridEX.ThemedArea.ControlBorder), Janus.Windows.GridEX.ThemedArea)
        Me.GridEX_SerialNumbers.TotalRowFormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Custom
        Me.GridEX_SerialNumbers.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'frmAccountLookup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1109, 561)
        Me.Controls.Add(Me.GridEX_SerialNumbers)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccountLookup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Serial Numbers"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.GridEX_SerialNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GridEX_SerialNumbers As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents chkNFRs As System.Windows.Forms.CheckBox
    Friend WithEvents uiBtnRefresh As System.Windows.Forms.Button
End Class
