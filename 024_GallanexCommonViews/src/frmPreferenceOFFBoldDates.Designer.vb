<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreferenceOFFBoldDates
    Inherits System.Windows.Forms.Form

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents uiBtnYes As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnNo As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiChkDontAsk As Janus.Windows.EditControls.UICheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPreferenceOFFBoldDates))
        Me.uiBtnYes = New Janus.Windows.EditControls.UIButton
        Me.uiBtnNo = New Janus.Windows.EditControls.UIButton
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.UiButton1 = New Janus.Windows.EditControls.UIButton
        Me.UiChkDontAsk = New Janus.Windows.EditControls.UICheckBox
        Me.SuspendLayout()
        '
        'uiBtnYes
        '
        Me.uiBtnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.uiBtnYes.Location = New System.Drawing.Point(80, 104)
        Me.uiBtnYes.Name = "uiBtnYes"
        Me.uiBtnYes.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnYes.TabIndex = 0
        Me.uiBtnYes.Text = "Yes"
        '
        'uiBtnNo
        '
        Me.uiBtnNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnNo.Location = New System.Drawing.Point(168, 104)
        Me.uiBtnNo.Name = "uiBtnNo"
        Me.uiBtnNo.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnNo.TabIndex = 1
        Me.uiBtnNo.Text = "No"
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(56, 16)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(304, 16)
        Me.lblProductCode.TabIndex = 24
        Me.lblProductCode.Text = "You can speed up refreshes by turning ""OFF"" bolded dates."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(56, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 16)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Turn ""OFF"" the bolded dates option now?"
        '
        'UiButton1
        '
        Me.UiButton1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.UiButton1.Location = New System.Drawing.Point(280, 104)
        Me.UiButton1.Name = "UiButton1"
        Me.UiButton1.Size = New System.Drawing.Size(75, 23)
        Me.UiButton1.TabIndex = 27
        Me.UiButton1.Text = "Show Me"
        '
        'UiChkDontAsk
        '
        Me.UiChkDontAsk.Location = New System.Drawing.Point(56, 66)
        Me.UiChkDontAsk.Name = "UiChkDontAsk"
        Me.UiChkDontAsk.Size = New System.Drawing.Size(128, 23)
        Me.UiChkDontAsk.TabIndex = 28
        Me.UiChkDontAsk.Text = "Don't ask me again."
        '
        'frmPreferenceOFFBoldDates
        '
        Me.AcceptButton = Me.uiBtnYes
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.uiBtnNo
        Me.ClientSize = New System.Drawing.Size(370, 144)
        Me.Controls.Add(Me.UiChkDontAsk)
        Me.Controls.Add(Me.UiButton1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblProductCode)
        Me.Controls.Add(Me.uiBtnNo)
        Me.Controls.Add(Me.uiBtnYes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreferenceOFFBoldDates"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gallanex Calendar"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
