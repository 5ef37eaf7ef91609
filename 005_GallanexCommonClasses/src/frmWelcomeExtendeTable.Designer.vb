<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWelcomeExtendeTable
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWelcomeExtendeTable))
    Me.UiChkMaster = New DevExpress.XtraEditors.CheckEdit()
    Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
    Me.btnAddTable = New Janus.Windows.EditControls.UIButton()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.label3 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.pnlBottonMaster.SuspendLayout()
    CType(Me.UiChkMaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlCustomTable.SuspendLayout()
    Me.SuspendLayout()
    '
    'pnlBottonMaster
    '
    Me.pnlBottonMaster.Controls.Add(Me.btnAddTable)
    Me.pnlBottonMaster.Controls.Add(Me.UiChkMaster)
    Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
    Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 156)
    Me.pnlBottonMaster.Size = New System.Drawing.Size(548, 65)
    '
    'UiChkMaster
    '
    Me.UiChkMaster.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.UiChkMaster.Location = New System.Drawing.Point(5, 18)
    Me.UiChkMaster.Name = "UiChkMaster"
    Me.UiChkMaster.Properties.Caption = "Don't show this wizard again."
    Me.UiChkMaster.Size = New System.Drawing.Size(189, 19)
    Me.UiChkMaster.TabIndex = 145
    Me.UiChkMaster.Visible = False
    '
    'uiBtnCancel
    '
    Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnCancel.Location = New System.Drawing.Point(421, 14)
    Me.uiBtnCancel.Name = "uiBtnCancel"
    Me.uiBtnCancel.Size = New System.Drawing.Size(115, 39)
    Me.uiBtnCancel.TabIndex = 146
    Me.uiBtnCancel.Text = "Cancel"
    '
    'btnAddTable
    '
    Me.btnAddTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAddTable.BackColor = System.Drawing.SystemColors.Control
    Me.btnAddTable.Location = New System.Drawing.Point(219, 14)
    Me.btnAddTable.Name = "btnAddTable"
    Me.btnAddTable.Size = New System.Drawing.Size(187, 39)
    Me.btnAddTable.TabIndex = 157
    Me.btnAddTable.Text = "Enable project tracking now."
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label5.Location = New System.Drawing.Point(64, 108)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(413, 14)
    Me.Label5.TabIndex = 161
    Me.Label5.Text = "3.) Three demo projects entries attached to your contact record."
    '
    'label3
    '
    Me.label3.AutoSize = True
    Me.label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.label3.Location = New System.Drawing.Point(65, 58)
    Me.label3.Name = "label3"
    Me.label3.Size = New System.Drawing.Size(331, 14)
    Me.label3.TabIndex = 160
    Me.label3.Text = "1.) A 'Project' table will be added to your database."
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label1.Location = New System.Drawing.Point(65, 83)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(317, 14)
    Me.Label1.TabIndex = 165
    Me.Label1.Text = "2.) A customizable data-entry form will be added."
    '
    'pnlCustomTable
    '
    Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
    Me.pnlCustomTable.CanvasColor = System.Drawing.SystemColors.Control
    Me.pnlCustomTable.Controls.Add(Me.Panel1)
    Me.pnlCustomTable.Controls.Add(Me.Label4)
    Me.pnlCustomTable.Controls.Add(Me.Label2)
    Me.pnlCustomTable.Controls.Add(Me.Label5)
    Me.pnlCustomTable.Controls.Add(Me.Label1)
    Me.pnlCustomTable.Controls.Add(Me.label3)
    Me.pnlCustomTable.IsShadowEnabled = True
    Me.pnlCustomTable.Location = New System.Drawing.Point(10, 14)
    Me.pnlCustomTable.Name = "pnlCustomTable"
    Me.pnlCustomTable.Size = New System.Drawing.Size(524, 139)
    '
    '
    '
    Me.pnlCustomTable.Style.BackColorGradientAngle = 90
    Me.pnlCustomTable.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.pnlCustomTable.Style.BorderBottomWidth = 1
    Me.pnlCustomTable.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.pnlCustomTable.Style.BorderLeftWidth = 1
    Me.pnlCustomTable.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.pnlCustomTable.Style.BorderRightWidth = 1
    Me.pnlCustomTable.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.pnlCustomTable.Style.BorderTopWidth = 1
    Me.pnlCustomTable.Style.CornerDiameter = 4
    Me.pnlCustomTable.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
    Me.pnlCustomTable.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
    Me.pnlCustomTable.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
    Me.pnlCustomTable.TabIndex = 166
    '
    'Panel1
    '
    Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
    Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.Panel1.Location = New System.Drawing.Point(2, 0)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(49, 52)
    Me.Panel1.TabIndex = 168
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label4.Location = New System.Drawing.Point(65, 32)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(116, 14)
    Me.Label4.TabIndex = 167
    Me.Label4.Text = "Changes include:"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label2.Location = New System.Drawing.Point(65, 2)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(408, 14)
    Me.Label2.TabIndex = 166
    Me.Label2.Text = "This wizard will enable project tracking in the current database."
    '
    'frmWelcomeExtendeTable
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(548, 221)
    Me.Controls.Add(Me.pnlCustomTable)
    Me.Name = "frmWelcomeExtendeTable"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Enable Project Tracking"
    Me.Controls.SetChildIndex(Me.pnlCustomTable, 0)
    Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
    Me.pnlBottonMaster.ResumeLayout(false)
    CType(Me.UiChkMaster.Properties,System.ComponentModel.ISupportInitialize).EndInit
    Me.pnlCustomTable.ResumeLayout(false)
    Me.pnlCustomTable.PerformLayout
    Me.ResumeLayout(false)

End Sub
  Friend WithEvents UiChkMaster As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
  Friend WithEvents btnAddTable As Janus.Windows.EditControls.UIButton
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents label3 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
