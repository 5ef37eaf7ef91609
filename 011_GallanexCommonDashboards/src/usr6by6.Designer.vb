<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usr6by6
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitTop = New System.Windows.Forms.SplitContainer()
        Me.SplitMiddle = New System.Windows.Forms.SplitContainer()
        Me.SplitBottom = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitTop.SuspendLayout()
        Me.SplitMiddle.SuspendLayout()
        Me.SplitBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitBottom)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 600)
        Me.SplitContainer1.SplitterDistance = 400
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitTop)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitMiddle)
        Me.SplitContainer2.Size = New System.Drawing.Size(1000, 400)
        Me.SplitContainer2.SplitterDistance = 203
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitTop
        '
        Me.SplitTop.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.SplitTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitTop.Location = New System.Drawing.Point(0, 0)
        Me.SplitTop.Name = "SplitTop"
        '
        'SplitTop.Panel1
        '
        Me.SplitTop.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        '
        'SplitTop.Panel2
        '
        Me.SplitTop.Panel2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.SplitTop.Size = New System.Drawing.Size(1000, 203)
        Me.SplitTop.SplitterDistance = 500
        Me.SplitTop.TabIndex = 0
        '
        'SplitMiddle
        '
        Me.SplitMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitMiddle.Location = New System.Drawing.Point(0, 0)
        Me.SplitMiddle.Name = "SplitMiddle"
        '
        'SplitMiddle.Panel1
        '
        Me.SplitMiddle.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        '
        'SplitMiddle.Panel2
        '
        Me.SplitMiddle.Panel2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.SplitMiddle.Size = New System.Drawing.Size(1000, 193)
        Me.SplitMiddle.SplitterDistance = 500
        Me.SplitMiddle.TabIndex = 0
        '
        'SplitBottom
        '
        Me.SplitBottom.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.SplitBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitBottom.Location = New System.Drawing.Point(0, 0)
        Me.SplitBottom.Name = "SplitBottom"
        '
        'SplitBottom.Panel1
        '
        Me.SplitBottom.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        '
        'SplitBottom.Panel2
        '
        Me.SplitBottom.Panel2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.SplitBottom.Size = New System.Drawing.Size(1000, 196)
        Me.SplitBottom.SplitterDistance = 500
        Me.SplitBottom.TabIndex = 0
        '
        'usr6by6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "usr6by6"
        Me.Size = New System.Drawing.Size(1000, 600)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitTop.ResumeLayout(False)
        Me.SplitMiddle.ResumeLayout(False)
        Me.SplitBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Public WithEvents SplitTop As System.Windows.Forms.SplitContainer
    Public WithEvents SplitMiddle As System.Windows.Forms.SplitContainer
    Public WithEvents SplitBottom As System.Windows.Forms.SplitContainer

End Class
