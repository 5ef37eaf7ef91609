<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSocialNetworkTabs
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
        Dim Gridex_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSocialNetworkTabs))
        Me.Gridex = New Janus.Windows.GridEX.GridEX()
        Me.textControl1 = New TXTextControl.TextControl()
        CType(Me.Gridex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Gridex
        '
        Me.Gridex.ColumnAutoResize = True
        Gridex_DesignTimeLayout.LayoutString = resources.GetString("Gridex_DesignTimeLayout.LayoutString")
        Me.Gridex.DesignTimeLayout = Gridex_DesignTimeLayout
        Me.Gridex.GroupByBoxVisible = False
        Me.Gridex.Location = New System.Drawing.Point(41, 56)
        Me.Gridex.Name = "Gridex"
        Me.Gridex.Size = New System.Drawing.Size(791, 120)
        Me.Gridex.TabIndex = 3
        '
        'textControl1
        '
        Me.textControl1.BorderStyle = TXTextControl.BorderStyle.FixedSingle
        Me.textControl1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.textControl1.Location = New System.Drawing.Point(63, 250)
        Me.textControl1.Name = "textControl1"
        Me.textControl1.PageMargins.Bottom = 10
        Me.textControl1.PageMargins.Left = 10
        Me.textControl1.PageMargins.Right = 10
        Me.textControl1.PageMargins.Top = 10
        Me.textControl1.Size = New System.Drawing.Size(757, 79)
        Me.textControl1.TabIndex = 4
        Me.textControl1.ViewMode = TXTextControl.ViewMode.PageView
        '
        'frmSocialNetworkTabs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(888, 529)
        Me.Controls.Add(Me.textControl1)
        Me.Controls.Add(Me.Gridex)
        Me.Name = "SocialNetwork"
        Me.Text = "SocialNetwork"
        CType(Me.Gridex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Gridex As Janus.Windows.GridEX.GridEX
    Private WithEvents textControl1 As TXTextControl.TextControl

End Class
