Partial Class RichEditControlBaseGallanex

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RichEditControlBaseGallanex))
        Me.usrRTFEditor = New Gallanex.Common.Classes.usrRTFEditor
        Me.SuspendLayout()
        '
        'usrRTFEditor
        '
        Me.usrRTFEditor.BackColor = System.Drawing.Color.White
        Me.usrRTFEditor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrRTFEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrRTFEditor.HostFieldname = Nothing
        Me.usrRTFEditor.HostTablename = Gallanex.Common.Classes.ACTData.ACTTableName.Contacts
        Me.usrRTFEditor.InsertDocumentPath = ""
        Me.usrRTFEditor.Location = New System.Drawing.Point(0, 0)
        Me.usrRTFEditor.Name = "usrRTFEditor"
        Me.usrRTFEditor.Size = New System.Drawing.Size(765, 150)
        Me.usrRTFEditor.TabIndex = 1
        Me.usrRTFEditor.ValueRTF = resources.GetString("usrRTFEditor.ValueRTF")
        Me.usrRTFEditor.ValueTXT = ""
        Me.usrRTFEditor.CustomizedInitializeComponent(True)
        '
        'RichEditControlBaseGallanex
        '
        Me.Controls.Add(Me.usrRTFEditor)
        Me.Name = "RichEditControlBaseGallanex"
        Me.Size = New System.Drawing.Size(765, 150)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents usrRTFEditor As Gallanex.Common.Classes.usrRTFEditor
End Class
