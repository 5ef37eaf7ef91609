<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdTabControlActImages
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wzdTabControlActImages))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDisplayName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.chkIndicatorTotals = New DevExpress.XtraEditors.CheckEdit()
        Me.imageListBox = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.chkIndicatorTotalsOptions = New DevExpress.XtraEditors.CheckEdit()
        Me.btnImage = New Gallanex.Common.UI.ImpactControls.iButton()
        CType(Me.chkIndicatorTotals.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageListBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIndicatorTotalsOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(32, 273)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 290
        Me.Label2.Text = "Count:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 289
        Me.Label1.Text = "Image:"
        '
        'txtDisplayName
        '
        Me.txtDisplayName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDisplayName.Location = New System.Drawing.Point(83, 27)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.Size = New System.Drawing.Size(238, 20)
        Me.txtDisplayName.TabIndex = 285
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 283
        Me.Label3.Text = "Text:"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(243, 337)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(110, 36)
        Me.uiBtnCancel.TabIndex = 291
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(127, 337)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(110, 36)
        Me.uiBtnOK.TabIndex = 292
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'chkIndicatorTotals
        '
        Me.chkIndicatorTotals.Location = New System.Drawing.Point(83, 270)
        Me.chkIndicatorTotals.Name = "chkIndicatorTotals"
        Me.chkIndicatorTotals.Properties.Caption = "Display count on tab"
        Me.chkIndicatorTotals.Size = New System.Drawing.Size(130, 20)
        Me.chkIndicatorTotals.TabIndex = 288
        '
        'imageListBox
        '
        Me.imageListBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageListBox.HotTrackSelectMode = DevExpress.XtraEditors.HotTrackSelectMode.SelectItemOnHotTrackEx
        Me.imageListBox.Location = New System.Drawing.Point(83, 63)
        Me.imageListBox.Name = "imageListBox"
        Me.imageListBox.Size = New System.Drawing.Size(238, 201)
        Me.imageListBox.TabIndex = 293
        '
        'chkIndicatorTotalsOptions
        '
        Me.chkIndicatorTotalsOptions.Location = New System.Drawing.Point(83, 292)
        Me.chkIndicatorTotalsOptions.Name = "chkIndicatorTotalsOptions"
        Me.chkIndicatorTotalsOptions.Properties.Caption = "Count only open/uncleared records"
        Me.chkIndicatorTotalsOptions.Size = New System.Drawing.Size(238, 20)
        Me.chkIndicatorTotalsOptions.TabIndex = 294
        '
        'btnImage
        '
        Me.btnImage.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.btnImage.Image = CType(resources.GetObject("btnImage.Image"), System.Drawing.Image)
        Me.btnImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImage.Location = New System.Drawing.Point(83, 63)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.btnImage.Size = New System.Drawing.Size(238, 42)
        Me.btnImage.TabIndex = 295
        Me.btnImage.Text = "Change Image"
        Me.btnImage.UseVisualStyleBackColor = True
        '
        'wzdTabControlActImages
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(365, 385)
        Me.Controls.Add(Me.btnImage)
        Me.Controls.Add(Me.chkIndicatorTotalsOptions)
        Me.Controls.Add(Me.imageListBox)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDisplayName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkIndicatorTotals)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "wzdTabControlActImages"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tab Options"
        CType(Me.chkIndicatorTotals.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageListBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIndicatorTotalsOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkIndicatorTotals As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnCancel As UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As UI.ImpactControls.iButton
    Private WithEvents imageListBox As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents chkIndicatorTotalsOptions As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnImage As UI.ImpactControls.iButton
End Class
