<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResellerLookup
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
        Dim GridEX_resellers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResellerLookup))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtResellerID = New System.Windows.Forms.TextBox()
        Me.GridEX_resellers = New Janus.Windows.GridEX.GridEX()
        Me.Panel1.SuspendLayout()
        CType(Me.GridEX_resellers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnCancel.Location = New System.Drawing.Point(621, 17)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(115, 36)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(353, 21)
        Me.Label1.TabIndex = 174
        Me.Label1.Text = "Attaches a reseller to your subscription account"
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
        Me.btnOK.Location = New System.Drawing.Point(482, 17)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(115, 36)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Attach"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 388)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(757, 65)
        Me.Panel1.TabIndex = 179
        '
        'txtResellerID
        '
        Me.txtResellerID.BackColor = System.Drawing.Color.White
        Me.txtResellerID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtResellerID.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResellerID.Location = New System.Drawing.Point(48, 129)
        Me.txtResellerID.Multiline = True
        Me.txtResellerID.Name = "txtResellerID"
        Me.txtResellerID.Size = New System.Drawing.Size(353, 23)
        Me.txtResellerID.TabIndex = 180
        '
        'GridEX_resellers
        '
        Me.GridEX_resellers.AllowColumnDrag = False
        Me.GridEX_resellers.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_resellers.ColumnAutoResize = True
        GridEX_resellers_DesignTimeLayout.LayoutString = resources.GetString("GridEX_resellers_DesignTimeLayout.LayoutString")
        Me.GridEX_resellers.DesignTimeLayout = GridEX_resellers_DesignTimeLayout
        Me.GridEX_resellers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_resellers.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridEX_resellers.FocusCellFormatStyle.ForeColor = System.Drawing.Color.White
        Me.GridEX_resellers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_resellers.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_resellers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_resellers.GroupByBoxVisible = False
        Me.GridEX_resellers.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.EntireText
        Me.GridEX_resellers.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_resellers.Name = "GridEX_resellers"
        Me.GridEX_resellers.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.GridEX_resellers.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
        Me.GridEX_resellers.Size = New System.Drawing.Size(757, 388)
        Me.GridEX_resellers.TabIndex = 183
        Me.GridEX_resellers.ThemedAreas = Janus.Windows.GridEX.ThemedArea.None
        '
        'frmResellerLookup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(757, 453)
        Me.Controls.Add(Me.GridEX_resellers)
        Me.Controls.Add(Me.txtResellerID)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmResellerLookup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reseller Lookup"
        Me.Panel1.ResumeLayout(False)
        CType(Me.GridEX_resellers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtResellerID As System.Windows.Forms.TextBox
    Friend WithEvents GridEX_resellers As Janus.Windows.GridEX.GridEX
End Class
