<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TreeTest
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
        Me.pnlChildren = New System.Windows.Forms.Panel
        Me.chkSystemTables = New System.Windows.Forms.CheckBox
        Me.uibtnNewGroup = New Janus.Windows.EditControls.UIButton
        Me.lstChildrenSelected = New System.Windows.Forms.TreeView
        Me.lstChildrenAvailable = New System.Windows.Forms.TreeView
        Me.Label3 = New System.Windows.Forms.Label
        Me.uiBtnMoveDown = New Janus.Windows.EditControls.UIButton
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveUp = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton
        Me.UiButton1 = New Janus.Windows.EditControls.UIButton
        Me.pnlChildren.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlChildren
        '
        Me.pnlChildren.Controls.Add(Me.chkSystemTables)
        Me.pnlChildren.Controls.Add(Me.uibtnNewGroup)
        Me.pnlChildren.Controls.Add(Me.lstChildrenSelected)
        Me.pnlChildren.Controls.Add(Me.lstChildrenAvailable)
        Me.pnlChildren.Controls.Add(Me.Label3)
        Me.pnlChildren.Controls.Add(Me.uiBtnMoveDown)
        Me.pnlChildren.Controls.Add(Me.uiBtnAdd)
        Me.pnlChildren.Controls.Add(Me.uiBtnMoveUp)
        Me.pnlChildren.Controls.Add(Me.uiBtnRemove)
        Me.pnlChildren.Location = New System.Drawing.Point(137, 120)
        Me.pnlChildren.Name = "pnlChildren"
        Me.pnlChildren.Size = New System.Drawing.Size(491, 188)
        Me.pnlChildren.TabIndex = 39
        '
        'chkSystemTables
        '
        Me.chkSystemTables.AutoSize = True
        Me.chkSystemTables.Location = New System.Drawing.Point(5, 137)
        Me.chkSystemTables.Name = "chkSystemTables"
        Me.chkSystemTables.Size = New System.Drawing.Size(97, 17)
        Me.chkSystemTables.TabIndex = 58
        Me.chkSystemTables.Text = "Show all tables"
        Me.chkSystemTables.UseVisualStyleBackColor = True
        '
        'uibtnNewGroup
        '
        Me.uibtnNewGroup.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uibtnNewGroup.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uibtnNewGroup.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnNewGroup.ImageKey = "Report"
        Me.uibtnNewGroup.Location = New System.Drawing.Point(201, 131)
        Me.uibtnNewGroup.Name = "uibtnNewGroup"
        Me.uibtnNewGroup.Size = New System.Drawing.Size(70, 26)
        Me.uibtnNewGroup.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uibtnNewGroup.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uibtnNewGroup.TabIndex = 37
        Me.uibtnNewGroup.Text = "New Group"
        Me.uibtnNewGroup.UseThemes = False
        Me.uibtnNewGroup.Visible = False
        '
        'lstChildrenSelected
        '
        Me.lstChildrenSelected.AllowDrop = True
        Me.lstChildrenSelected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstChildrenSelected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstChildrenSelected.FullRowSelect = True
        Me.lstChildrenSelected.ImageKey = "Report"
        Me.lstChildrenSelected.Indent = 15
        Me.lstChildrenSelected.ItemHeight = 16
        Me.lstChildrenSelected.Location = New System.Drawing.Point(276, 21)
        Me.lstChildrenSelected.Name = "lstChildrenSelected"
        Me.lstChildrenSelected.Size = New System.Drawing.Size(196, 109)
        Me.lstChildrenSelected.TabIndex = 36
        '
        'lstChildrenAvailable
        '
        Me.lstChildrenAvailable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstChildrenAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstChildrenAvailable.FullRowSelect = True
        Me.lstChildrenAvailable.Location = New System.Drawing.Point(5, 22)
        Me.lstChildrenAvailable.Name = "lstChildrenAvailable"
        Me.lstChildrenAvailable.ShowLines = False
        Me.lstChildrenAvailable.ShowPlusMinus = False
        Me.lstChildrenAvailable.ShowRootLines = False
        Me.lstChildrenAvailable.Size = New System.Drawing.Size(190, 109)
        Me.lstChildrenAvailable.TabIndex = 35
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(241, 16)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "1-to-many tables to include in this report"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnMoveDown.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uiBtnMoveDown.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(201, 104)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(70, 26)
        Me.uiBtnMoveDown.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnMoveDown.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnMoveDown.TabIndex = 33
        Me.uiBtnMoveDown.Text = "Move Down"
        Me.uiBtnMoveDown.UseThemes = False
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnAdd.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uiBtnAdd.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAdd.Location = New System.Drawing.Point(201, 21)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(70, 26)
        Me.uiBtnAdd.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnAdd.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnAdd.TabIndex = 30
        Me.uiBtnAdd.Text = "Add -->"
        Me.uiBtnAdd.UseThemes = False
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnMoveUp.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uiBtnMoveUp.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(201, 79)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(70, 26)
        Me.uiBtnMoveUp.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnMoveUp.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnMoveUp.TabIndex = 32
        Me.uiBtnMoveUp.Text = "Move Up"
        Me.uiBtnMoveUp.UseThemes = False
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnRemove.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.uiBtnRemove.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnRemove.Location = New System.Drawing.Point(201, 46)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(70, 26)
        Me.uiBtnRemove.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnRemove.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnRemove.TabIndex = 31
        Me.uiBtnRemove.Text = "<- Remove"
        Me.uiBtnRemove.UseThemes = False
        '
        'UiButton1
        '
        Me.UiButton1.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.UiButton1.FlatBorderColor = System.Drawing.Color.LightSteelBlue
        Me.UiButton1.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiButton1.Location = New System.Drawing.Point(372, 368)
        Me.UiButton1.Name = "UiButton1"
        Me.UiButton1.Size = New System.Drawing.Size(70, 26)
        Me.UiButton1.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UiButton1.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.UiButton1.TabIndex = 59
        Me.UiButton1.Text = "test"
        Me.UiButton1.UseThemes = False
        '
        'TreeTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(765, 429)
        Me.Controls.Add(Me.UiButton1)
        Me.Controls.Add(Me.pnlChildren)
        Me.Name = "TreeTest"
        Me.Text = "TreeTest"
        Me.pnlChildren.ResumeLayout(False)
        Me.pnlChildren.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlChildren As System.Windows.Forms.Panel
    Friend WithEvents chkSystemTables As System.Windows.Forms.CheckBox
    Friend WithEvents uibtnNewGroup As Janus.Windows.EditControls.UIButton
    Friend WithEvents lstChildrenSelected As System.Windows.Forms.TreeView
    Friend WithEvents lstChildrenAvailable As System.Windows.Forms.TreeView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uiBtnMoveDown As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveUp As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton
End Class
