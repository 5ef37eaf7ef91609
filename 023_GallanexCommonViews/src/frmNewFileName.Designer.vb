<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewFileName
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLayoutName As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.txtLayoutName = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnSave)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 98)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(354, 65)
        Me.pnlBottonMaster.TabIndex = 1
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(222, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(120, 36)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSave.Location = New System.Drawing.Point(96, 17)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(120, 36)
        Me.uiBtnSave.TabIndex = 0
        Me.uiBtnSave.Text = "&Save"
        '
        'txtLayoutName
        '
        Me.txtLayoutName.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLayoutName.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLayoutName.BackGroundColor = System.Drawing.Color.White
        Me.txtLayoutName.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.txtLayoutName.BorderSize = 1
        Me.txtLayoutName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLayoutName.CornerDiameter = 4
        Me.txtLayoutName.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.All
        Me.txtLayoutName.DateValue = New Date(CType(0, Long))
        Me.txtLayoutName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLayoutName.FontColor = System.Drawing.Color.Black
        Me.txtLayoutName.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLayoutName.hasPickList = False
        Me.txtLayoutName.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtLayoutName.isReadOnly = False
        Me.txtLayoutName.LabelText = Nothing
        Me.txtLayoutName.LabelWidth = 90
        Me.txtLayoutName.LayoutFieldText = ""
        Me.txtLayoutName.LayoutLabelText = ""
        Me.txtLayoutName.Location = New System.Drawing.Point(115, 31)
        Me.txtLayoutName.MultiLine = False
        Me.txtLayoutName.Name = "txtLayoutName"
        Me.txtLayoutName.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtLayoutName.ShowLabel = False
        Me.txtLayoutName.Size = New System.Drawing.Size(213, 27)
        Me.txtLayoutName.SoftenUnFocus = True
        Me.txtLayoutName.TabIndex = 0
        Me.txtLayoutName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLayoutName.Value = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 22)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Enter a name:"
        '
        'frmNewFileName
        '
        Me.AcceptButton = Me.uiBtnSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(354, 163)
        Me.Controls.Add(Me.txtLayoutName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmNewFileName"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New File"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtLayoutName, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
