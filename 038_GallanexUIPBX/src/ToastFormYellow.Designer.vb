<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToastFormYellow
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ToastFormYellow))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblBody = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnHideAll = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblContact = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.lnkEmail = New System.Windows.Forms.LinkLabel()
        Me.lstOpps = New System.Windows.Forms.ListBox()
        Me.lnkOpps = New System.Windows.Forms.LinkLabel()
        Me.lnkAct = New System.Windows.Forms.LinkLabel()
        Me.lnkNotes = New System.Windows.Forms.LinkLabel()
        Me.lnkHist = New System.Windows.Forms.LinkLabel()
        Me.btnGoTo = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.lstAct = New System.Windows.Forms.ListBox()
        Me.lstNotes = New System.Windows.Forms.ListBox()
        Me.lstHist = New System.Windows.Forms.ListBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.picCloudLeft = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.pnlTop.SuspendLayout()
        CType(Me.picCloudLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(57, 4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(291, 15)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "lblTitle"
        '
        'lblBody
        '
        Me.lblBody.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBody.Location = New System.Drawing.Point(57, 26)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(335, 21)
        Me.lblBody.TabIndex = 1
        Me.lblBody.Text = "lblBody"
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.Button1)
        Me.pnlTop.Controls.Add(Me.btnHideAll)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(400, 22)
        Me.pnlTop.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(352, 0)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 22)
        Me.Button1.TabIndex = 2123
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnHideAll
        '
        Me.btnHideAll.BackColor = System.Drawing.Color.Transparent
        Me.btnHideAll.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnHideAll.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnHideAll.FlatAppearance.BorderSize = 0
        Me.btnHideAll.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.btnHideAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.btnHideAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHideAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHideAll.Location = New System.Drawing.Point(376, 0)
        Me.btnHideAll.Margin = New System.Windows.Forms.Padding(0)
        Me.btnHideAll.Name = "btnHideAll"
        Me.btnHideAll.Size = New System.Drawing.Size(24, 22)
        Me.btnHideAll.TabIndex = 6
        Me.btnHideAll.Text = "X"
        Me.btnHideAll.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "PhoneGreen.png")
        Me.ImageList1.Images.SetKeyName(1, "PhoneGrey.png")
        Me.ImageList1.Images.SetKeyName(2, "Arrow_Back.png")
        Me.ImageList1.Images.SetKeyName(3, "Arrow_Back_Grey.png")
        Me.ImageList1.Images.SetKeyName(4, "Arrow_Goto.png")
        Me.ImageList1.Images.SetKeyName(5, "Arrow_Goto_Grey.png")
        '
        'lblContact
        '
        Me.lblContact.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContact.Location = New System.Drawing.Point(67, 67)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(244, 21)
        Me.lblContact.TabIndex = 2125
        Me.lblContact.Text = "contact"
        '
        'lblCompany
        '
        Me.lblCompany.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.Location = New System.Drawing.Point(67, 87)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(244, 21)
        Me.lblCompany.TabIndex = 2126
        Me.lblCompany.Text = "company"
        '
        'lnkEmail
        '
        Me.lnkEmail.AutoSize = True
        Me.lnkEmail.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lnkEmail.Location = New System.Drawing.Point(67, 109)
        Me.lnkEmail.Name = "lnkEmail"
        Me.lnkEmail.Size = New System.Drawing.Size(66, 16)
        Me.lnkEmail.TabIndex = 2128
        Me.lnkEmail.TabStop = True
        Me.lnkEmail.Text = "LinkLabel1"
        '
        'lstOpps
        '
        Me.lstOpps.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lstOpps.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstOpps.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstOpps.FormattingEnabled = True
        Me.lstOpps.Location = New System.Drawing.Point(103, 181)
        Me.lstOpps.Name = "lstOpps"
        Me.lstOpps.Size = New System.Drawing.Size(280, 67)
        Me.lstOpps.TabIndex = 2129
        '
        'lnkOpps
        '
        Me.lnkOpps.AutoSize = True
        Me.lnkOpps.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lnkOpps.LinkColor = System.Drawing.Color.Gray
        Me.lnkOpps.Location = New System.Drawing.Point(100, 161)
        Me.lnkOpps.Name = "lnkOpps"
        Me.lnkOpps.Size = New System.Drawing.Size(32, 13)
        Me.lnkOpps.TabIndex = 2130
        Me.lnkOpps.TabStop = True
        Me.lnkOpps.Text = "Opps"
        '
        'lnkAct
        '
        Me.lnkAct.AutoSize = True
        Me.lnkAct.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lnkAct.LinkColor = System.Drawing.Color.Gray
        Me.lnkAct.Location = New System.Drawing.Point(143, 161)
        Me.lnkAct.Name = "lnkAct"
        Me.lnkAct.Size = New System.Drawing.Size(50, 13)
        Me.lnkAct.TabIndex = 2131
        Me.lnkAct.TabStop = True
        Me.lnkAct.Text = "Activities"
        '
        'lnkNotes
        '
        Me.lnkNotes.AutoSize = True
        Me.lnkNotes.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lnkNotes.LinkColor = System.Drawing.Color.Gray
        Me.lnkNotes.Location = New System.Drawing.Point(206, 161)
        Me.lnkNotes.Name = "lnkNotes"
        Me.lnkNotes.Size = New System.Drawing.Size(35, 13)
        Me.lnkNotes.TabIndex = 2132
        Me.lnkNotes.TabStop = True
        Me.lnkNotes.Text = "Notes"
        '
        'lnkHist
        '
        Me.lnkHist.AutoSize = True
        Me.lnkHist.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lnkHist.LinkColor = System.Drawing.Color.Gray
        Me.lnkHist.Location = New System.Drawing.Point(251, 162)
        Me.lnkHist.Name = "lnkHist"
        Me.lnkHist.Size = New System.Drawing.Size(48, 13)
        Me.lnkHist.TabIndex = 2133
        Me.lnkHist.TabStop = True
        Me.lnkHist.Text = "Histories"
        '
        'btnGoTo
        '
        Me.btnGoTo.BackColor = System.Drawing.Color.Transparent
        Me.btnGoTo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnGoTo.FlatAppearance.BorderSize = 0
        Me.btnGoTo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.btnGoTo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.btnGoTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGoTo.Image = CType(resources.GetObject("btnGoTo.Image"), System.Drawing.Image)
        Me.btnGoTo.Location = New System.Drawing.Point(11, 61)
        Me.btnGoTo.Margin = New System.Windows.Forms.Padding(0)
        Me.btnGoTo.Name = "btnGoTo"
        Me.btnGoTo.Size = New System.Drawing.Size(32, 32)
        Me.btnGoTo.TabIndex = 2124
        Me.btnGoTo.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.Transparent
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnBack.FlatAppearance.BorderSize = 0
        Me.btnBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Image = CType(resources.GetObject("btnBack.Image"), System.Drawing.Image)
        Me.btnBack.Location = New System.Drawing.Point(365, 61)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(32, 32)
        Me.btnBack.TabIndex = 2134
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'lstAct
        '
        Me.lstAct.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lstAct.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstAct.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAct.FormattingEnabled = True
        Me.lstAct.Location = New System.Drawing.Point(103, 181)
        Me.lstAct.Name = "lstAct"
        Me.lstAct.Size = New System.Drawing.Size(280, 67)
        Me.lstAct.TabIndex = 2135
        '
        'lstNotes
        '
        Me.lstNotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lstNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstNotes.FormattingEnabled = True
        Me.lstNotes.Location = New System.Drawing.Point(103, 181)
        Me.lstNotes.Name = "lstNotes"
        Me.lstNotes.Size = New System.Drawing.Size(280, 67)
        Me.lstNotes.TabIndex = 2136
        '
        'lstHist
        '
        Me.lstHist.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.lstHist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstHist.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstHist.FormattingEnabled = True
        Me.lstHist.Location = New System.Drawing.Point(103, 181)
        Me.lstHist.Name = "lstHist"
        Me.lstHist.Size = New System.Drawing.Size(285, 93)
        Me.lstHist.TabIndex = 2137
        '
        'lblStatus
        '
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.lblStatus.Location = New System.Drawing.Point(67, 136)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(293, 14)
        Me.lblStatus.TabIndex = 2138
        Me.lblStatus.Text = "Status"
        '
        'picCloudLeft
        '
        Me.picCloudLeft.Image = CType(resources.GetObject("picCloudLeft.Image"), System.Drawing.Image)
        Me.picCloudLeft.Location = New System.Drawing.Point(11, 12)
        Me.picCloudLeft.Name = "picCloudLeft"
        Me.picCloudLeft.Size = New System.Drawing.Size(32, 32)
        Me.picCloudLeft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCloudLeft.TabIndex = 2139
        Me.picCloudLeft.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Location = New System.Drawing.Point(61, 57)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(330, 1)
        Me.Panel2.TabIndex = 2140
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.Color.Transparent
        Me.btnAdd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnAdd.FlatAppearance.BorderSize = 0
        Me.btnAdd.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.btnAdd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.Location = New System.Drawing.Point(9, 61)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(32, 32)
        Me.btnAdd.TabIndex = 2141
        Me.btnAdd.UseVisualStyleBackColor = False
        Me.btnAdd.Visible = False
        '
        'ToastFormYellow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(400, 156)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.picCloudLeft)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lstHist)
        Me.Controls.Add(Me.lstNotes)
        Me.Controls.Add(Me.lstAct)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnGoTo)
        Me.Controls.Add(Me.lnkHist)
        Me.Controls.Add(Me.lnkNotes)
        Me.Controls.Add(Me.lnkAct)
        Me.Controls.Add(Me.lnkOpps)
        Me.Controls.Add(Me.lstOpps)
        Me.Controls.Add(Me.lnkEmail)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.lblContact)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.lblBody)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ToastFormYellow"
        Me.Opacity = 0R
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ToastFormYellow"
        Me.TopMost = True
        Me.pnlTop.ResumeLayout(False)
        CType(Me.picCloudLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitle As Label
    Friend WithEvents lblBody As Label
    Friend WithEvents pnlTop As Panel
    Friend WithEvents btnHideAll As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents lblContact As Label
    Friend WithEvents lblCompany As Label
    Friend WithEvents lnkEmail As LinkLabel
    Friend WithEvents Button1 As Button
    Friend WithEvents lstOpps As ListBox
    Friend WithEvents lnkOpps As LinkLabel
    Friend WithEvents lnkAct As LinkLabel
    Friend WithEvents lnkNotes As LinkLabel
    Friend WithEvents lnkHist As LinkLabel
    Friend WithEvents btnGoTo As Button
    Friend WithEvents btnBack As Button
    Friend WithEvents lstAct As ListBox
    Friend WithEvents lstNotes As ListBox
    Friend WithEvents lstHist As ListBox
    Friend WithEvents lblStatus As Label
    Friend WithEvents picCloudLeft As PictureBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnAdd As Button
End Class
