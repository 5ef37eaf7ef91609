<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConvert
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
        Dim gridexParentChild_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConvert))
        Me.gridexParentChild = New Janus.Windows.GridEX.GridEX
        Me.uiBtnConvert = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.cboOverwrite = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.gridexParentChild, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gridexParentChild
        '
        Me.gridexParentChild.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridexParentChild.ColumnAutoResize = True
        gridexParentChild_DesignTimeLayout.LayoutString = resources.GetString("gridexParentChild_DesignTimeLayout.LayoutString")
        Me.gridexParentChild.DesignTimeLayout = gridexParentChild_DesignTimeLayout
        Me.gridexParentChild.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.gridexParentChild.GroupByBoxVisible = False
        Me.gridexParentChild.Location = New System.Drawing.Point(12, 12)
        Me.gridexParentChild.Name = "gridexParentChild"
        Me.gridexParentChild.Size = New System.Drawing.Size(867, 401)
        Me.gridexParentChild.TabIndex = 156
        Me.gridexParentChild.VisualStyle = CType(4, Janus.Windows.GridEX.VisualStyle)
        '
        'uiBtnConvert
        '
        Me.uiBtnConvert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnConvert.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnConvert.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnConvert.Location = New System.Drawing.Point(594, 502)
        Me.uiBtnConvert.Name = "uiBtnConvert"
        Me.uiBtnConvert.Size = New System.Drawing.Size(144, 34)
        Me.uiBtnConvert.TabIndex = 158
        Me.uiBtnConvert.Text = "Convert Now"
        Me.uiBtnConvert.UseVisualStyleBackColor = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(744, 502)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(135, 34)
        Me.uiBtnCancel.TabIndex = 163
        Me.uiBtnCancel.Text = "Close"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'cboOverwrite
        '
        Me.cboOverwrite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOverwrite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOverwrite.FormattingEnabled = True
        Me.cboOverwrite.Items.AddRange(New Object() {"Convert all 'lookups' into parent-child relationships.", "Convert new 'lookups' into parent-child relationships."})
        Me.cboOverwrite.Location = New System.Drawing.Point(12, 510)
        Me.cboOverwrite.Name = "cboOverwrite"
        Me.cboOverwrite.Size = New System.Drawing.Size(485, 21)
        Me.cboOverwrite.TabIndex = 168
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(857, 45)
        Me.Label1.TabIndex = 169
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(12, 426)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(867, 61)
        Me.Panel1.TabIndex = 170
        '
        'frmConvert
        '
        Me.AcceptButton = Me.uiBtnConvert
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(895, 551)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cboOverwrite)
        Me.Controls.Add(Me.gridexParentChild)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnConvert)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConvert"
        Me.Text = "Convert 'Lookups'"
        CType(Me.gridexParentChild, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gridexParentChild As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiBtnConvert As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents cboOverwrite As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
