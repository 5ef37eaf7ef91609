''' <summary>
''' The exporter's progress window (written: no folder holds this form with two bars): Utilities'
''' frmProgressBarwithTitle (title, table bar, Escape key) with a second line and bar under it,
''' for the steps within one table.
''' </summary>
Public Class frmProgressBarwithTitle
    Inherits Global.Gallanex.Common.Utilities.frmProgressBarwithTitle

    Public WithEvents lbl2 As System.Windows.Forms.Label
    Public WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar

    Public Sub New()
        MyBase.New()
        Me.lbl2 = New System.Windows.Forms.Label
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        ' 56 pixels more at the bottom; the table bar (anchored to the bottom) is put back under the
        ' title, and the step line and bar go below it.
        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.ClientSize.Height + 56)
        Me.ProgressBar1.Top = 44
        Me.lbl2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lbl2.Location = New System.Drawing.Point(19, 76)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(293, 20)
        Me.ProgressBar2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ProgressBar2.Location = New System.Drawing.Point(12, 100)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(306, 23)
        Me.ProgressBar2.Step = 1
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.ProgressBar2)
        Me.ResumeLayout(False)
    End Sub

End Class
