<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDashboardDesignerChartControl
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
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.txtSelect = New System.Windows.Forms.TextBox
        Me.txtSelectWhereClause = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSQLTablename = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.uiBtnAdvanced = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'uiBtnOK
        '
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(568, 318)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(686, 318)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'txtSelect
        '
        Me.txtSelect.Location = New System.Drawing.Point(24, 33)
        Me.txtSelect.Multiline = True
        Me.txtSelect.Name = "txtSelect"
        Me.txtSelect.Size = New System.Drawing.Size(760, 165)
        Me.txtSelect.TabIndex = 2
        '
        'txtSelectWhereClause
        '
        Me.txtSelectWhereClause.Location = New System.Drawing.Point(24, 235)
        Me.txtSelectWhereClause.Multiline = True
        Me.txtSelectWhereClause.Name = "txtSelectWhereClause"
        Me.txtSelectWhereClause.Size = New System.Drawing.Size(762, 64)
        Me.txtSelectWhereClause.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(29, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Select Statment"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 214)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(344, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Select Where Clause - leave blank to use WHER clause from [ Master] "
        '
        'txtSQLTablename
        '
        Me.txtSQLTablename.Location = New System.Drawing.Point(156, 324)
        Me.txtSQLTablename.Name = "txtSQLTablename"
        Me.txtSQLTablename.Size = New System.Drawing.Size(154, 20)
        Me.txtSQLTablename.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 326)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(129, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Return Data Table Name:"
        '
        'uiBtnAdvanced
        '
        Me.uiBtnAdvanced.Location = New System.Drawing.Point(362, 317)
        Me.uiBtnAdvanced.Name = "uiBtnAdvanced"
        Me.uiBtnAdvanced.Size = New System.Drawing.Size(141, 30)
        Me.uiBtnAdvanced.TabIndex = 8
        Me.uiBtnAdvanced.Text = "Open Query Builder"
        Me.uiBtnAdvanced.UseVisualStyleBackColor = True
        Me.uiBtnAdvanced.Visible = False
        '
        'frmDashboardDesignerChartControl
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(809, 360)
        Me.Controls.Add(Me.uiBtnAdvanced)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSQLTablename)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSelectWhereClause)
        Me.Controls.Add(Me.txtSelect)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDashboardDesignerChartControl"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Designer"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents txtSelect As System.Windows.Forms.TextBox
    Friend WithEvents txtSelectWhereClause As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSQLTablename As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uiBtnAdvanced As System.Windows.Forms.Button
End Class
