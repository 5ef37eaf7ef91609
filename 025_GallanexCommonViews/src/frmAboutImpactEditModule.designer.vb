<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpactEditModule
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.chkContact = New DevExpress.XtraEditors.CheckEdit
        Me.chkCompany = New DevExpress.XtraEditors.CheckEdit
        Me.chkGroup = New DevExpress.XtraEditors.CheckEdit
        Me.chkOpportunity = New DevExpress.XtraEditors.CheckEdit
        Me.btnImage = New System.Windows.Forms.Button
        Me.chkListView = New DevExpress.XtraEditors.CheckEdit
        Me.chkMultiMonitor = New DevExpress.XtraEditors.CheckEdit
        Me.ColorEdit1 = New DevExpress.XtraEditors.ColorEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDisplayName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        CType(Me.chkContact.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpportunity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkListView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMultiMonitor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColorEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 255)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(469, 61)
        Me.Panel1.TabIndex = 10
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(345, 19)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(239, 19)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'chkContact
        '
        Me.chkContact.Location = New System.Drawing.Point(263, 23)
        Me.chkContact.Name = "chkContact"
        Me.chkContact.Properties.Caption = "Enhance the contact tabs"
        Me.chkContact.Size = New System.Drawing.Size(181, 19)
        Me.chkContact.TabIndex = 4
        '
        'chkCompany
        '
        Me.chkCompany.Location = New System.Drawing.Point(263, 49)
        Me.chkCompany.Name = "chkCompany"
        Me.chkCompany.Properties.Caption = "Enhance the company tabs"
        Me.chkCompany.Size = New System.Drawing.Size(181, 19)
        Me.chkCompany.TabIndex = 5
        '
        'chkGroup
        '
        Me.chkGroup.Location = New System.Drawing.Point(263, 75)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.Properties.Caption = "Enhance the group tabs"
        Me.chkGroup.Size = New System.Drawing.Size(181, 19)
        Me.chkGroup.TabIndex = 6
        '
        'chkOpportunity
        '
        Me.chkOpportunity.Location = New System.Drawing.Point(262, 101)
        Me.chkOpportunity.Name = "chkOpportunity"
        Me.chkOpportunity.Properties.Caption = "Enhance the opportunity tabs"
        Me.chkOpportunity.Size = New System.Drawing.Size(181, 19)
        Me.chkOpportunity.TabIndex = 7
        '
        'btnImage
        '
        Me.btnImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImage.Location = New System.Drawing.Point(265, 147)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Size = New System.Drawing.Size(161, 79)
        Me.btnImage.TabIndex = 8
        Me.btnImage.Text = "Change Image"
        Me.btnImage.UseVisualStyleBackColor = True
        '
        'chkListView
        '
        Me.chkListView.Location = New System.Drawing.Point(30, 181)
        Me.chkListView.Name = "chkListView"
        Me.chkListView.Properties.Caption = "Enhance the view ( Master Switch)"
        Me.chkListView.Size = New System.Drawing.Size(199, 19)
        Me.chkListView.TabIndex = 2
        '
        'chkMultiMonitor
        '
        Me.chkMultiMonitor.Location = New System.Drawing.Point(30, 207)
        Me.chkMultiMonitor.Name = "chkMultiMonitor"
        Me.chkMultiMonitor.Properties.Caption = "Open in second monitor"
        Me.chkMultiMonitor.Size = New System.Drawing.Size(181, 19)
        Me.chkMultiMonitor.TabIndex = 3
        '
        'ColorEdit1
        '
        Me.ColorEdit1.EditValue = System.Drawing.Color.Empty
        Me.ColorEdit1.Location = New System.Drawing.Point(30, 147)
        Me.ColorEdit1.Name = "ColorEdit1"
        Me.ColorEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ColorEdit1.Size = New System.Drawing.Size(179, 20)
        Me.ColorEdit1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 194
        Me.Label1.Text = "List Header Color"
        '
        'txtDisplayName
        '
        Me.txtDisplayName.Location = New System.Drawing.Point(30, 101)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.Size = New System.Drawing.Size(176, 21)
        Me.txtDisplayName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 197
        Me.Label2.Text = "Display Name:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 199
        Me.Label3.Text = "Table Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(30, 47)
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(176, 21)
        Me.txtName.TabIndex = 0
        '
        'frmAboutImpactEditModule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(469, 316)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.chkMultiMonitor)
        Me.Controls.Add(Me.chkListView)
        Me.Controls.Add(Me.txtDisplayName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ColorEdit1)
        Me.Controls.Add(Me.btnImage)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkContact)
        Me.Controls.Add(Me.chkOpportunity)
        Me.Controls.Add(Me.chkCompany)
        Me.Controls.Add(Me.chkGroup)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutImpactEditModule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.Panel1.ResumeLayout(False)
        CType(Me.chkContact.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpportunity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkListView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMultiMonitor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColorEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents chkContact As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCompany As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkGroup As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOpportunity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnImage As System.Windows.Forms.Button
    Friend WithEvents chkMultiMonitor As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkListView As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ColorEdit1 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
End Class
