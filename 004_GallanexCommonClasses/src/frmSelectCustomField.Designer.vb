Imports System.Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectCustomField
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectCustomField))
        Me.uiBtnNew = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lstFields = New System.Windows.Forms.ListBox
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnNew)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 391)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(470, 65)
        '
        'uiBtnNew
        '
        Me.uiBtnNew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNew.Location = New System.Drawing.Point(12, 21)
        Me.uiBtnNew.Name = "uiBtnNew"
        Me.uiBtnNew.Size = New System.Drawing.Size(136, 30)
        Me.uiBtnNew.TabIndex = 2
        Me.uiBtnNew.Text = "New Field"
        Me.uiBtnNew.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(375, 21)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnCancel.TabIndex = 0
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(284, 21)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnOK.TabIndex = 1
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(66, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(315, 24)
        Me.Label1.TabIndex = 216
        Me.Label1.Text = "Select the field to display the values in a drop down."
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "richtext_editor.png")
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.FormattingEnabled = True
        Me.lstFields.Location = New System.Drawing.Point(12, 49)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(448, 329)
        Me.lstFields.TabIndex = 178
        '
        'frmSelectCustomField
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(470, 456)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstFields)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSelectCustomField"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Destination Field"
        Me.Controls.SetChildIndex(Me.lstFields, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiBtnNew As Gallanex.Common.UI.ImpactControls.iButton
End Class
