<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdAdjustForm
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
        Me.chkAutoScroll = New System.Windows.Forms.CheckBox()
        Me.chkControlBox = New System.Windows.Forms.CheckBox()
        Me.cboBorderStyle = New Janus.Windows.EditControls.UIComboBox()
        Me.locationX = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.LocationY = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkMaximiz = New System.Windows.Forms.CheckBox()
        Me.chkMinimize = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SizeHeight = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.SizeWidth = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.chkTopMost = New System.Windows.Forms.CheckBox()
        Me.cboWindowsState = New Janus.Windows.EditControls.UIComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkAutoScroll
        '
        Me.chkAutoScroll.AutoSize = True
        Me.chkAutoScroll.Location = New System.Drawing.Point(12, 12)
        Me.chkAutoScroll.Name = "chkAutoScroll"
        Me.chkAutoScroll.Size = New System.Drawing.Size(74, 17)
        Me.chkAutoScroll.TabIndex = 0
        Me.chkAutoScroll.Text = "AutoScroll"
        Me.chkAutoScroll.UseVisualStyleBackColor = True
        '
        'chkControlBox
        '
        Me.chkControlBox.AutoSize = True
        Me.chkControlBox.Location = New System.Drawing.Point(12, 35)
        Me.chkControlBox.Name = "chkControlBox"
        Me.chkControlBox.Size = New System.Drawing.Size(77, 17)
        Me.chkControlBox.TabIndex = 1
        Me.chkControlBox.Text = "ControlBox"
        Me.chkControlBox.UseVisualStyleBackColor = True
        '
        'cboBorderStyle
        '
        Me.cboBorderStyle.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboBorderStyle.Location = New System.Drawing.Point(12, 66)
        Me.cboBorderStyle.Name = "cboBorderStyle"
        Me.cboBorderStyle.Size = New System.Drawing.Size(162, 20)
        Me.cboBorderStyle.TabIndex = 22
        '
        'locationX
        '
        Me.locationX.DecimalDigits = 0
        Me.locationX.Location = New System.Drawing.Point(107, 91)
        Me.locationX.Name = "locationX"
        Me.locationX.Size = New System.Drawing.Size(67, 20)
        Me.locationX.TabIndex = 23
        Me.locationX.Text = "0"
        Me.locationX.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LocationY
        '
        Me.LocationY.DecimalDigits = 0
        Me.LocationY.Location = New System.Drawing.Point(107, 117)
        Me.LocationY.Name = "LocationY"
        Me.LocationY.Size = New System.Drawing.Size(67, 20)
        Me.LocationY.TabIndex = 24
        Me.LocationY.Text = "0"
        Me.LocationY.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Location X"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(15, 141)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(159, 23)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "Update Location"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkMaximiz
        '
        Me.chkMaximiz.AutoSize = True
        Me.chkMaximiz.Location = New System.Drawing.Point(15, 181)
        Me.chkMaximiz.Name = "chkMaximiz"
        Me.chkMaximiz.Size = New System.Drawing.Size(90, 17)
        Me.chkMaximiz.TabIndex = 27
        Me.chkMaximiz.Text = "Maximize Box"
        Me.chkMaximiz.UseVisualStyleBackColor = True
        '
        'chkMinimize
        '
        Me.chkMinimize.AutoSize = True
        Me.chkMinimize.Location = New System.Drawing.Point(15, 202)
        Me.chkMinimize.Name = "chkMinimize"
        Me.chkMinimize.Size = New System.Drawing.Size(87, 17)
        Me.chkMinimize.TabIndex = 28
        Me.chkMinimize.Text = "Minimize Box"
        Me.chkMinimize.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Location Y"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 252)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Height"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 227)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Width"
        '
        'SizeHeight
        '
        Me.SizeHeight.DecimalDigits = 0
        Me.SizeHeight.Location = New System.Drawing.Point(107, 247)
        Me.SizeHeight.Name = "SizeHeight"
        Me.SizeHeight.Size = New System.Drawing.Size(67, 20)
        Me.SizeHeight.TabIndex = 31
        Me.SizeHeight.Text = "0"
        Me.SizeHeight.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SizeWidth
        '
        Me.SizeWidth.DecimalDigits = 0
        Me.SizeWidth.Location = New System.Drawing.Point(107, 221)
        Me.SizeWidth.Name = "SizeWidth"
        Me.SizeWidth.Size = New System.Drawing.Size(67, 20)
        Me.SizeWidth.TabIndex = 30
        Me.SizeWidth.Text = "0"
        Me.SizeWidth.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(15, 273)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(159, 23)
        Me.Button2.TabIndex = 34
        Me.Button2.Text = "Update Size"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'chkTopMost
        '
        Me.chkTopMost.AutoSize = True
        Me.chkTopMost.Location = New System.Drawing.Point(15, 306)
        Me.chkTopMost.Name = "chkTopMost"
        Me.chkTopMost.Size = New System.Drawing.Size(68, 17)
        Me.chkTopMost.TabIndex = 35
        Me.chkTopMost.Text = "TopMost"
        Me.chkTopMost.UseVisualStyleBackColor = True
        '
        'cboWindowsState
        '
        Me.cboWindowsState.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboWindowsState.Location = New System.Drawing.Point(15, 346)
        Me.cboWindowsState.Name = "cboWindowsState"
        Me.cboWindowsState.Size = New System.Drawing.Size(162, 20)
        Me.cboWindowsState.TabIndex = 36
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(103, 330)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Window State"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(104, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Border Style"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(15, 388)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(162, 23)
        Me.Button3.TabIndex = 39
        Me.Button3.Text = "reload"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'wzdAdjustForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(185, 430)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.cboWindowsState)
        Me.Controls.Add(Me.chkTopMost)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.SizeHeight)
        Me.Controls.Add(Me.SizeWidth)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkMinimize)
        Me.Controls.Add(Me.chkMaximiz)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LocationY)
        Me.Controls.Add(Me.locationX)
        Me.Controls.Add(Me.cboBorderStyle)
        Me.Controls.Add(Me.chkControlBox)
        Me.Controls.Add(Me.chkAutoScroll)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "wzdAdjustForm"
        Me.Text = "Form"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkAutoScroll As System.Windows.Forms.CheckBox
    Friend WithEvents chkControlBox As System.Windows.Forms.CheckBox
    Friend WithEvents cboBorderStyle As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents locationX As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents LocationY As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chkMaximiz As System.Windows.Forms.CheckBox
    Friend WithEvents chkMinimize As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SizeHeight As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents SizeWidth As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents chkTopMost As System.Windows.Forms.CheckBox
    Friend WithEvents cboWindowsState As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
