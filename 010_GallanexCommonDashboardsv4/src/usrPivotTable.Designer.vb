<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrPivotTable
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.uiBtnPivotDesign = New System.Windows.Forms.Button()
        Me.PivotGridControl1 = New DevExpress.XtraPivotGrid.PivotGridControl()
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiBtnPivotDesign
        '
        Me.uiBtnPivotDesign.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnPivotDesign.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.uiBtnPivotDesign.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnPivotDesign.Location = New System.Drawing.Point(356, 0)
        Me.uiBtnPivotDesign.Name = "uiBtnPivotDesign"
        Me.uiBtnPivotDesign.Size = New System.Drawing.Size(65, 31)
        Me.uiBtnPivotDesign.TabIndex = 32
        Me.uiBtnPivotDesign.Text = "Design"
        Me.uiBtnPivotDesign.UseVisualStyleBackColor = True
        '
        'PivotGridControl1
        '
        Me.PivotGridControl1.Appearance.ColumnHeaderArea.BackColor = System.Drawing.Color.Silver
        Me.PivotGridControl1.Appearance.ColumnHeaderArea.BackColor2 = System.Drawing.Color.LightGray
        Me.PivotGridControl1.Appearance.ColumnHeaderArea.Options.UseBackColor = True
        Me.PivotGridControl1.Appearance.DataHeaderArea.BackColor = System.Drawing.Color.Gainsboro
        Me.PivotGridControl1.Appearance.DataHeaderArea.Options.UseBackColor = True
        Me.PivotGridControl1.Appearance.RowHeaderArea.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PivotGridControl1.Appearance.RowHeaderArea.Options.UseBackColor = True
        Me.PivotGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PivotGridControl1.Location = New System.Drawing.Point(0, 0)
        Me.PivotGridControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PivotGridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PivotGridControl1.Name = "PivotGridControl1"
        Me.PivotGridControl1.OptionsView.ShowFilterHeaders = False
        Me.PivotGridControl1.Size = New System.Drawing.Size(424, 224)
        Me.PivotGridControl1.TabIndex = 31
        '
        'usrPivotTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiBtnPivotDesign)
        Me.Controls.Add(Me.PivotGridControl1)
        Me.Name = "usrPivotTable"
        Me.Size = New System.Drawing.Size(424, 224)
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnPivotDesign As System.Windows.Forms.Button
    Friend WithEvents PivotGridControl1 As DevExpress.XtraPivotGrid.PivotGridControl

End Class
