<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddTable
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
       Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddTable))
       Me.uiBtnOK = New System.Windows.Forms.Button
       Me.uiBtnCancel = New System.Windows.Forms.Button
       Me.listBoxFields = New System.Windows.Forms.ListBox
       Me.listBoxFieldsSelected = New System.Windows.Forms.ListBox
       Me.uiBtnAdd = New System.Windows.Forms.Button
       Me.uiBtnremove = New System.Windows.Forms.Button
       Me.uiBtnUp = New System.Windows.Forms.Button
       Me.uiBtnDown = New System.Windows.Forms.Button
       Me.SuspendLayout()
       '
       'uiBtnOK
       '
       Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
       Me.uiBtnOK.Location = New System.Drawing.Point(223, 218)
       Me.uiBtnOK.Name = "uiBtnOK"
       Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
       Me.uiBtnOK.TabIndex = 0
       Me.uiBtnOK.Text = "OK"
       Me.uiBtnOK.UseVisualStyleBackColor = True
       '
       'uiBtnCancel
       '
       Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
       Me.uiBtnCancel.Location = New System.Drawing.Point(329, 218)
       Me.uiBtnCancel.Name = "uiBtnCancel"
       Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
       Me.uiBtnCancel.TabIndex = 1
       Me.uiBtnCancel.Text = "Cancel"
       Me.uiBtnCancel.UseVisualStyleBackColor = True
       '
       'listBoxFields
       '
       Me.listBoxFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                   Or System.Windows.Forms.AnchorStyles.Left) _
                   Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
       Me.listBoxFields.FormattingEnabled = True
       Me.listBoxFields.IntegralHeight = False
       Me.listBoxFields.Location = New System.Drawing.Point(12, 24)
       Me.listBoxFields.Name = "listBoxFields"
       Me.listBoxFields.Size = New System.Drawing.Size(183, 157)
       Me.listBoxFields.Sorted = True
       Me.listBoxFields.TabIndex = 169
       '
       'listBoxFieldsSelected
       '
       Me.listBoxFieldsSelected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                   Or System.Windows.Forms.AnchorStyles.Left) _
                   Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
       Me.listBoxFieldsSelected.FormattingEnabled = True
       Me.listBoxFieldsSelected.IntegralHeight = False
       Me.listBoxFieldsSelected.Location = New System.Drawing.Point(246, 24)
       Me.listBoxFieldsSelected.Name = "listBoxFieldsSelected"
       Me.listBoxFieldsSelected.Size = New System.Drawing.Size(183, 157)
       Me.listBoxFieldsSelected.TabIndex = 170
       '
       'uiBtnAdd
       '
       Me.uiBtnAdd.Location = New System.Drawing.Point(202, 24)
       Me.uiBtnAdd.Name = "uiBtnAdd"
       Me.uiBtnAdd.Size = New System.Drawing.Size(38, 23)
       Me.uiBtnAdd.TabIndex = 171
       Me.uiBtnAdd.Text = "->"
       Me.uiBtnAdd.UseVisualStyleBackColor = True
       '
       'uiBtnremove
       '
       Me.uiBtnremove.Location = New System.Drawing.Point(201, 53)
       Me.uiBtnremove.Name = "uiBtnremove"
       Me.uiBtnremove.Size = New System.Drawing.Size(38, 23)
       Me.uiBtnremove.TabIndex = 172
       Me.uiBtnremove.Text = "<-"
       Me.uiBtnremove.UseVisualStyleBackColor = True
       '
       'uiBtnUp
       '
       Me.uiBtnUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.uiBtnUp.Location = New System.Drawing.Point(201, 120)
       Me.uiBtnUp.Name = "uiBtnUp"
       Me.uiBtnUp.Size = New System.Drawing.Size(38, 23)
       Me.uiBtnUp.TabIndex = 173
       Me.uiBtnUp.Text = "Up"
       Me.uiBtnUp.UseVisualStyleBackColor = True
       '
       'uiBtnDown
       '
       Me.uiBtnDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.uiBtnDown.Location = New System.Drawing.Point(202, 149)
       Me.uiBtnDown.Name = "uiBtnDown"
       Me.uiBtnDown.Size = New System.Drawing.Size(38, 23)
       Me.uiBtnDown.TabIndex = 174
       Me.uiBtnDown.Text = "Down"
       Me.uiBtnDown.UseVisualStyleBackColor = True
       '
       'frmAddTable
       '
       Me.AcceptButton = Me.uiBtnOK
       Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
       Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
       Me.CancelButton = Me.uiBtnCancel
       Me.ClientSize = New System.Drawing.Size(441, 262)
       Me.Controls.Add(Me.uiBtnDown)
       Me.Controls.Add(Me.uiBtnUp)
       Me.Controls.Add(Me.uiBtnremove)
       Me.Controls.Add(Me.uiBtnAdd)
       Me.Controls.Add(Me.listBoxFieldsSelected)
       Me.Controls.Add(Me.listBoxFields)
       Me.Controls.Add(Me.uiBtnCancel)
       Me.Controls.Add(Me.uiBtnOK)
       Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
       Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
       Me.MaximizeBox = False
       Me.MinimizeBox = False
       Me.Name = "frmAddTable"
       Me.ShowInTaskbar = False
       Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
       Me.Text = "Add Table"
       Me.ResumeLayout(False)

   End Sub
   Friend WithEvents uiBtnOK As System.Windows.Forms.Button
   Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
   Friend WithEvents listBoxFields As System.Windows.Forms.ListBox
   Friend WithEvents listBoxFieldsSelected As System.Windows.Forms.ListBox
   Friend WithEvents uiBtnAdd As System.Windows.Forms.Button
   Friend WithEvents uiBtnremove As System.Windows.Forms.Button
   Friend WithEvents uiBtnUp As System.Windows.Forms.Button
   Friend WithEvents uiBtnDown As System.Windows.Forms.Button


End Class
