<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogPrintEntityDocName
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
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.btnOK = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnCancel = New DevExpress.XtraEditors.DropDownButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lstTables = New System.Windows.Forms.ListBox()
        Me.lstFields = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DropDownButton1 = New DevExpress.XtraEditors.DropDownButton()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.DropDownButton1)
        Me.pnlBottonMaster.Controls.Add(Me.btnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 306)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(496, 65)
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(176, 289)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(183, 13)
        Me.LinkLabel1.TabIndex = 182
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Help Topic: Document Name Optiions"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.DropDownArrowStyle = CType(2, DevExpress.XtraEditors.DropDownArrowStyle)
        Me.btnOK.ImageOptions.ImageIndex = 0
        Me.btnOK.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnOK.Location = New System.Drawing.Point(12, 17)
        Me.btnOK.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnOK.LookAndFeel.UseWindowsXPTheme = True
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnOK.Size = New System.Drawing.Size(130, 36)
        Me.btnOK.TabIndex = 180
        Me.btnOK.Text = "Save"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.DropDownArrowStyle = CType(2, DevExpress.XtraEditors.DropDownArrowStyle)
        Me.uiBtnCancel.ImageOptions.ImageIndex = 1
        Me.uiBtnCancel.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnCancel.Location = New System.Drawing.Point(354, 17)
        Me.uiBtnCancel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnCancel.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 181
        Me.uiBtnCancel.Text = "Cancel"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 289)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(158, 13)
        Me.Label11.TabIndex = 183
        Me.Label11.Text = "Click here for more information:"
        '
        'lstTables
        '
        Me.lstTables.Location = New System.Drawing.Point(15, 80)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.Size = New System.Drawing.Size(182, 199)
        Me.lstTables.Sorted = True
        Me.lstTables.TabIndex = 187
        '
        'lstFields
        '
        Me.lstFields.Location = New System.Drawing.Point(212, 80)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(272, 199)
        Me.lstFields.Sorted = True
        Me.lstFields.TabIndex = 186
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(342, 13)
        Me.Label4.TabIndex = 185
        Me.Label4.Text = "This value will also be used in the 'Subject line' when sending an email."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(400, 13)
        Me.Label3.TabIndex = 184
        Me.Label3.Text = "When creating a new document use values from this field for the document name."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 180
        Me.Label2.Text = "Table : "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(212, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Field :"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DropDownButton1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.DropDownButton1.DropDownArrowStyle = CType(2, DevExpress.XtraEditors.DropDownArrowStyle)
        Me.DropDownButton1.ImageOptions.ImageIndex = 0
        Me.DropDownButton1.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.DropDownButton1.Location = New System.Drawing.Point(212, 17)
        Me.DropDownButton1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.DropDownButton1.LookAndFeel.UseWindowsXPTheme = True
        Me.DropDownButton1.Name = "DropDownButton1"
        Me.DropDownButton1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.DropDownButton1.Size = New System.Drawing.Size(130, 36)
        Me.DropDownButton1.TabIndex = 184
        Me.DropDownButton1.Text = "Clear"
        '
        'frmDialogPrintEntityDocName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 371)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lstFields)
        Me.Controls.Add(Me.lstTables)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Name = "frmDialogPrintEntityDocName"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Document Name Options"
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.lstTables, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.lstFields, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnOK As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnCancel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Friend WithEvents lstTables As System.Windows.Forms.ListBox
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents DropDownButton1 As DevExpress.XtraEditors.DropDownButton
End Class
