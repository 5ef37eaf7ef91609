<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttachToOpportunity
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
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.uiBtnAttach = New System.Windows.Forms.Button
        Me.uibtnCancel = New System.Windows.Forms.Button
        Me.pnlViewOpportunityList = New System.Windows.Forms.Panel
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.chkMarkAsCompleted = New System.Windows.Forms.CheckBox
        Me.radShowAll = New System.Windows.Forms.RadioButton
        Me.radShowContact = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtEmail
        '
        Me.txtEmail.BackColor = System.Drawing.Color.White
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(174, 19)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ReadOnly = True
        Me.txtEmail.Size = New System.Drawing.Size(371, 26)
        Me.txtEmail.TabIndex = 1
        '
        'uiBtnAttach
        '
        Me.uiBtnAttach.Location = New System.Drawing.Point(1060, 24)
        Me.uiBtnAttach.Name = "uiBtnAttach"
        Me.uiBtnAttach.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnAttach.TabIndex = 7
        Me.uiBtnAttach.TabStop = False
        Me.uiBtnAttach.Text = "Attach"
        Me.uiBtnAttach.UseVisualStyleBackColor = True
        '
        'uibtnCancel
        '
        Me.uibtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uibtnCancel.Location = New System.Drawing.Point(1177, 24)
        Me.uibtnCancel.Name = "uibtnCancel"
        Me.uibtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uibtnCancel.TabIndex = 8
        Me.uibtnCancel.TabStop = False
        Me.uibtnCancel.Text = "Cancel"
        Me.uibtnCancel.UseVisualStyleBackColor = True
        '
        'pnlViewOpportunityList
        '
        Me.pnlViewOpportunityList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlViewOpportunityList.Location = New System.Drawing.Point(0, 95)
        Me.pnlViewOpportunityList.Name = "pnlViewOpportunityList"
        Me.pnlViewOpportunityList.Size = New System.Drawing.Size(1289, 622)
        Me.pnlViewOpportunityList.TabIndex = 9
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.chkMarkAsCompleted)
        Me.pnlHeader.Controls.Add(Me.radShowAll)
        Me.pnlHeader.Controls.Add(Me.radShowContact)
        Me.pnlHeader.Controls.Add(Me.Label2)
        Me.pnlHeader.Controls.Add(Me.TextBox1)
        Me.pnlHeader.Controls.Add(Me.Label1)
        Me.pnlHeader.Controls.Add(Me.txtEmail)
        Me.pnlHeader.Controls.Add(Me.uibtnCancel)
        Me.pnlHeader.Controls.Add(Me.uiBtnAttach)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(1289, 95)
        Me.pnlHeader.TabIndex = 10
        '
        'chkMarkAsCompleted
        '
        Me.chkMarkAsCompleted.AutoSize = True
        Me.chkMarkAsCompleted.Location = New System.Drawing.Point(1060, 65)
        Me.chkMarkAsCompleted.Name = "chkMarkAsCompleted"
        Me.chkMarkAsCompleted.Size = New System.Drawing.Size(143, 17)
        Me.chkMarkAsCompleted.TabIndex = 14
        Me.chkMarkAsCompleted.Text = "Mark email as completed"
        Me.chkMarkAsCompleted.UseVisualStyleBackColor = True
        '
        'radShowAll
        '
        Me.radShowAll.AutoSize = True
        Me.radShowAll.Location = New System.Drawing.Point(555, 57)
        Me.radShowAll.Name = "radShowAll"
        Me.radShowAll.Size = New System.Drawing.Size(128, 17)
        Me.radShowAll.TabIndex = 13
        Me.radShowAll.Text = "Show all opportunities"
        Me.radShowAll.UseVisualStyleBackColor = True
        '
        'radShowContact
        '
        Me.radShowContact.AutoSize = True
        Me.radShowContact.Checked = True
        Me.radShowContact.Location = New System.Drawing.Point(555, 24)
        Me.radShowContact.Name = "radShowContact"
        Me.radShowContact.Size = New System.Drawing.Size(161, 17)
        Me.radShowContact.TabIndex = 12
        Me.radShowContact.TabStop = True
        Me.radShowContact.Text = "Show contact's opportunities"
        Me.radShowContact.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 20)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Name and Company:"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(174, 51)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(371, 26)
        Me.TextBox1.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(57, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 20)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Contact Email:"
        '
        'frmAttachToOpportunity
        '
        Me.AcceptButton = Me.uiBtnAttach
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uibtnCancel
        Me.ClientSize = New System.Drawing.Size(1289, 717)
        Me.Controls.Add(Me.pnlViewOpportunityList)
        Me.Controls.Add(Me.pnlHeader)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAttachToOpportunity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attach To Opportunity"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnAttach As System.Windows.Forms.Button
    Friend WithEvents uibtnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlViewOpportunityList As System.Windows.Forms.Panel
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radShowAll As System.Windows.Forms.RadioButton
    Friend WithEvents radShowContact As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkMarkAsCompleted As System.Windows.Forms.CheckBox
End Class
