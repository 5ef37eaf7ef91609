Partial Class RichEditControlBaseGallanex
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents usrRTFEditor As Gallanex.Common.Classes.usrRTFEditor

    Private Sub InitializeComponent()
        Me.usrRTFEditor = New Gallanex.Common.Classes.usrRTFEditor()
        Me.SuspendLayout()
        '
        'usrRTFEditor
        '
        Me.usrRTFEditor.BackColor = System.Drawing.Color.White
        Me.usrRTFEditor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrRTFEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrRTFEditor.FontDefault = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrRTFEditor.FieldName = Nothing
        Me.usrRTFEditor.Tablename = Gallanex.Common.Classes.ACTData.ACTTableName.Contacts
        Me.usrRTFEditor.InsertDocumentPath = CType("", Object)
        Me.usrRTFEditor.Location = New System.Drawing.Point(0, 0)
        Me.usrRTFEditor.Name = "usrRTFEditor"
        Me.usrRTFEditor.Size = New System.Drawing.Size(765, 150)
        Me.usrRTFEditor.TabIndex = 1
        Me.usrRTFEditor.ValueRTF = ""
        Me.usrRTFEditor.ValueTXT = ""
        '
        'RichEditControlBaseGallanex
        '
        Me.Controls.Add(Me.usrRTFEditor)
        Me.Name = "RichEditControlBaseGallanex"
        Me.Size = New System.Drawing.Size(765, 150)
        Me.ResumeLayout(False)

    End Sub
End Class
