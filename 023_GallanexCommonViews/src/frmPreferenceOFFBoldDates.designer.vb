Imports Gallanex.Common.Classes.CustomControls
Partial Class frmPreferenceOFFBoldDates
    Inherits FormGallanex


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
    Friend WithEvents uiBtnYes As System.Windows.Forms.Button
    Friend WithEvents uiBtnNo As System.Windows.Forms.Button
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UiButton1 As System.Windows.Forms.Button
    Friend WithEvents UiChkDontAsk As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreferenceOFFBoldDates))
        Me.uiBtnYes = New System.Windows.Forms.Button()
        Me.uiBtnNo = New System.Windows.Forms.Button()
        Me.lblProductCode = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UiButton1 = New System.Windows.Forms.Button()
        Me.UiChkDontAsk = New System.Windows.Forms.CheckBox()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnNo)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnYes)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 160)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(508, 70)
        '
        'uiBtnYes
        '
        Me.uiBtnYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.uiBtnYes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnYes.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnYes.Location = New System.Drawing.Point(230, 22)
        Me.uiBtnYes.Name = "uiBtnYes"
        Me.uiBtnYes.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnYes.TabIndex = 0
        Me.uiBtnYes.Text = "Yes"
        '
        'uiBtnNo
        '
        Me.uiBtnNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnNo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnNo.Location = New System.Drawing.Point(366, 22)
        Me.uiBtnNo.Name = "uiBtnNo"
        Me.uiBtnNo.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnNo.TabIndex = 1
        Me.uiBtnNo.Text = "No"
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(56, 17)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(304, 17)
        Me.lblProductCode.TabIndex = 24
        Me.lblProductCode.Text = "You can speed up refreshes by turning ""OFF"" bolded dates."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 17)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 35)
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(56, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 17)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Turn ""OFF"" the bolded dates option now?"
        '
        'UiButton1
        '
        Me.UiButton1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.UiButton1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiButton1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiButton1.Location = New System.Drawing.Point(54, 113)
        Me.UiButton1.Name = "UiButton1"
        Me.UiButton1.Size = New System.Drawing.Size(130, 36)
        Me.UiButton1.TabIndex = 27
        Me.UiButton1.Text = "Show Me"
        '
        'UiChkDontAsk
        '
        Me.UiChkDontAsk.Location = New System.Drawing.Point(56, 71)
        Me.UiChkDontAsk.Name = "UiChkDontAsk"
        Me.UiChkDontAsk.Size = New System.Drawing.Size(128, 19)
        Me.UiChkDontAsk.TabIndex = 28
        Me.UiChkDontAsk.Text = "Don't ask me again."
        '
        'frmPreferenceOFFBoldDates
        '
        Me.AcceptButton = Me.uiBtnYes
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.uiBtnNo
        Me.ClientSize = New System.Drawing.Size(508, 230)
        Me.Controls.Add(Me.UiButton1)
        Me.Controls.Add(Me.UiChkDontAsk)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblProductCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmPreferenceOFFBoldDates"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gallanex Calendar"
        Me.TopMost = True
        Me.Controls.SetChildIndex(Me.lblProductCode, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.UiChkDontAsk, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.UiButton1, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
