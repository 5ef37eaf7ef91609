Imports Gallanex.Common.Classes.CustomControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalendar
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents UiButton3 As Gallanex.Common.UI.ImpactControls.iButton
    Public WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Button1 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Button2 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Button3 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnPlusQuarter As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnPlusMonth As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnPlusWeek As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.UiButton3 = New Gallanex.Common.UI.ImpactControls.iButton
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar
        Me.Button1 = New Gallanex.Common.UI.ImpactControls.iButton
        Me.Button2 = New Gallanex.Common.UI.ImpactControls.iButton
        Me.Button3 = New Gallanex.Common.UI.ImpactControls.iButton
        Me.btnPlusQuarter = New Gallanex.Common.UI.ImpactControls.iButton
        Me.btnPlusMonth = New Gallanex.Common.UI.ImpactControls.iButton
        Me.btnPlusWeek = New Gallanex.Common.UI.ImpactControls.iButton
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 267)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(279, 65)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(148, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(119, 36)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(16, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(119, 36)
        Me.uiBtnOK.TabIndex = 4
        Me.uiBtnOK.Text = "Reschedule"
        '
        'UiButton3
        '
        Me.UiButton3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiButton3.Location = New System.Drawing.Point(17, 200)
        Me.UiButton3.Name = "UiButton3"
        Me.UiButton3.Size = New System.Drawing.Size(58, 23)
        Me.UiButton3.TabIndex = 6
        Me.UiButton3.Text = "Tomorrow"
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Location = New System.Drawing.Point(18, 18)
        Me.MonthCalendar1.MaxSelectionCount = 1
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.ShowWeekNumbers = True
        Me.MonthCalendar1.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(139, 200)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 23)
        Me.Button1.TabIndex = 37
        Me.Button1.Text = "Next Month"
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(74, 200)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(66, 23)
        Me.Button2.TabIndex = 36
        Me.Button2.Text = "Next Week"
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(207, 200)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 23)
        Me.Button3.TabIndex = 38
        Me.Button3.Text = "Next Year"
        '
        'btnPlusQuarter
        '
        Me.btnPlusQuarter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPlusQuarter.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlusQuarter.Location = New System.Drawing.Point(207, 233)
        Me.btnPlusQuarter.Name = "btnPlusQuarter"
        Me.btnPlusQuarter.Size = New System.Drawing.Size(60, 23)
        Me.btnPlusQuarter.TabIndex = 41
        Me.btnPlusQuarter.Text = "+ quarter"
        '
        'btnPlusMonth
        '
        Me.btnPlusMonth.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPlusMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlusMonth.Location = New System.Drawing.Point(139, 233)
        Me.btnPlusMonth.Name = "btnPlusMonth"
        Me.btnPlusMonth.Size = New System.Drawing.Size(69, 23)
        Me.btnPlusMonth.TabIndex = 40
        Me.btnPlusMonth.Text = "+ month"
        '
        'btnPlusWeek
        '
        Me.btnPlusWeek.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPlusWeek.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlusWeek.Location = New System.Drawing.Point(74, 233)
        Me.btnPlusWeek.Name = "btnPlusWeek"
        Me.btnPlusWeek.Size = New System.Drawing.Size(66, 23)
        Me.btnPlusWeek.TabIndex = 39
        Me.btnPlusWeek.Text = "+ week"
        '
        'frmCalendar
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(279, 332)
        Me.Controls.Add(Me.btnPlusQuarter)
        Me.Controls.Add(Me.btnPlusMonth)
        Me.Controls.Add(Me.btnPlusWeek)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.UiButton3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmCalendar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calendar"
        Me.Controls.SetChildIndex(Me.Button2, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.UiButton3, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Button3, 0)
        Me.Controls.SetChildIndex(Me.MonthCalendar1, 0)
        Me.Controls.SetChildIndex(Me.btnPlusWeek, 0)
        Me.Controls.SetChildIndex(Me.btnPlusMonth, 0)
        Me.Controls.SetChildIndex(Me.btnPlusQuarter, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
