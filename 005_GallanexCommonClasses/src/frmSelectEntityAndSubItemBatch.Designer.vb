<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectEntityAndSubItemBatch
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
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.uiBtnAddSelected = New System.Windows.Forms.Button()
        Me.chkShowCompleted = New System.Windows.Forms.CheckBox()
        Me.pnlRows = New System.Windows.Forms.Panel()
        Me.pnlView = New System.Windows.Forms.Panel()
        Me.pnlBuilder = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpBundleBuilder = New System.Windows.Forms.GroupBox()
        Me.uiRadSet16 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet17 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet18 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet19 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet20 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet11 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet12 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet13 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet14 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet15 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadShowAll = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet10 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet1 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet9 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet2 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet8 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet3 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet7 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet4 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet6 = New Janus.Windows.EditControls.UIRadioButton()
        Me.uiRadSet5 = New Janus.Windows.EditControls.UIRadioButton()
        Me.cboEntityNames = New System.Windows.Forms.ComboBox()
        Me.cboEntityFields = New System.Windows.Forms.ComboBox()
        Me.uibtnBuildSet = New System.Windows.Forms.Button()
        Me.pnlBottonMaster.SuspendLayout()
        Me.pnlRows.SuspendLayout()
        Me.pnlBuilder.SuspendLayout()
        Me.grpBundleBuilder.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.chkShowCompleted)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnAddSelected)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 497)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(1010, 65)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(868, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 8
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnAddSelected
        '
        Me.uiBtnAddSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddSelected.Enabled = False
        Me.uiBtnAddSelected.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnAddSelected.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAddSelected.Location = New System.Drawing.Point(731, 17)
        Me.uiBtnAddSelected.Name = "uiBtnAddSelected"
        Me.uiBtnAddSelected.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnAddSelected.TabIndex = 7
        Me.uiBtnAddSelected.Text = "Add Selected"
        '
        'chkShowCompleted
        '
        Me.chkShowCompleted.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowCompleted.Location = New System.Drawing.Point(34, 27)
        Me.chkShowCompleted.Name = "chkShowCompleted"
        Me.chkShowCompleted.Size = New System.Drawing.Size(123, 19)
        Me.chkShowCompleted.TabIndex = 12
        Me.chkShowCompleted.Text = "Show Completed"
        Me.chkShowCompleted.Visible = False
        '
        'pnlRows
        '
        Me.pnlRows.Controls.Add(Me.pnlView)
        Me.pnlRows.Controls.Add(Me.pnlBuilder)
        Me.pnlRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRows.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlRows.Location = New System.Drawing.Point(0, 0)
        Me.pnlRows.Name = "pnlRows"
        Me.pnlRows.Size = New System.Drawing.Size(1010, 497)
        Me.pnlRows.TabIndex = 17
        '
        'pnlView
        '
        Me.pnlView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlView.Location = New System.Drawing.Point(221, 0)
        Me.pnlView.Name = "pnlView"
        Me.pnlView.Size = New System.Drawing.Size(789, 497)
        Me.pnlView.TabIndex = 16
        '
        'pnlBuilder
        '
        Me.pnlBuilder.Controls.Add(Me.Label1)
        Me.pnlBuilder.Controls.Add(Me.grpBundleBuilder)
        Me.pnlBuilder.Controls.Add(Me.cboEntityNames)
        Me.pnlBuilder.Controls.Add(Me.cboEntityFields)
        Me.pnlBuilder.Controls.Add(Me.uibtnBuildSet)
        Me.pnlBuilder.Controls.Add(Me.Label2)
        Me.pnlBuilder.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBuilder.Location = New System.Drawing.Point(0, 0)
        Me.pnlBuilder.Name = "pnlBuilder"
        Me.pnlBuilder.Size = New System.Drawing.Size(221, 497)
        Me.pnlBuilder.TabIndex = 201
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(164, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Table to use as the master:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(198, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Field to use in the bundle builder:"
        '
        'grpBundleBuilder
        '
        Me.grpBundleBuilder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet16)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet17)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet18)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet19)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet20)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet11)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet12)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet13)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet14)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet15)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadShowAll)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet10)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet1)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet9)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet2)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet8)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet3)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet7)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet4)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet6)
        Me.grpBundleBuilder.Controls.Add(Me.uiRadSet5)
        Me.grpBundleBuilder.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBundleBuilder.Location = New System.Drawing.Point(17, 145)
        Me.grpBundleBuilder.Name = "grpBundleBuilder"
        Me.grpBundleBuilder.Size = New System.Drawing.Size(197, 342)
        Me.grpBundleBuilder.TabIndex = 14
        Me.grpBundleBuilder.TabStop = False
        Me.grpBundleBuilder.Text = "Bundle Selector:"
        '
        'uiRadSet16
        '
        Me.uiRadSet16.Location = New System.Drawing.Point(17, 339)
        Me.uiRadSet16.Name = "uiRadSet16"
        Me.uiRadSet16.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet16.TabIndex = 20
        Me.uiRadSet16.Text = "Bundle 16"
        '
        'uiRadSet17
        '
        Me.uiRadSet17.Location = New System.Drawing.Point(17, 359)
        Me.uiRadSet17.Name = "uiRadSet17"
        Me.uiRadSet17.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet17.TabIndex = 21
        Me.uiRadSet17.Text = "Bundle 17"
        '
        'uiRadSet18
        '
        Me.uiRadSet18.Location = New System.Drawing.Point(17, 379)
        Me.uiRadSet18.Name = "uiRadSet18"
        Me.uiRadSet18.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet18.TabIndex = 22
        Me.uiRadSet18.Text = "Bundle 18"
        '
        'uiRadSet19
        '
        Me.uiRadSet19.Location = New System.Drawing.Point(17, 399)
        Me.uiRadSet19.Name = "uiRadSet19"
        Me.uiRadSet19.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet19.TabIndex = 23
        Me.uiRadSet19.Text = "Bundle 19"
        '
        'uiRadSet20
        '
        Me.uiRadSet20.Location = New System.Drawing.Point(17, 419)
        Me.uiRadSet20.Name = "uiRadSet20"
        Me.uiRadSet20.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet20.TabIndex = 24
        Me.uiRadSet20.Text = "Bundle 20"
        '
        'uiRadSet11
        '
        Me.uiRadSet11.Location = New System.Drawing.Point(17, 239)
        Me.uiRadSet11.Name = "uiRadSet11"
        Me.uiRadSet11.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet11.TabIndex = 15
        Me.uiRadSet11.Text = "Bundle 11"
        '
        'uiRadSet12
        '
        Me.uiRadSet12.Location = New System.Drawing.Point(17, 259)
        Me.uiRadSet12.Name = "uiRadSet12"
        Me.uiRadSet12.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet12.TabIndex = 16
        Me.uiRadSet12.Text = "Bundle 12"
        '
        'uiRadSet13
        '
        Me.uiRadSet13.Location = New System.Drawing.Point(17, 279)
        Me.uiRadSet13.Name = "uiRadSet13"
        Me.uiRadSet13.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet13.TabIndex = 17
        Me.uiRadSet13.Text = "Bundle 13"
        '
        'uiRadSet14
        '
        Me.uiRadSet14.Location = New System.Drawing.Point(17, 299)
        Me.uiRadSet14.Name = "uiRadSet14"
        Me.uiRadSet14.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet14.TabIndex = 18
        Me.uiRadSet14.Text = "Bundle 14"
        '
        'uiRadSet15
        '
        Me.uiRadSet15.Location = New System.Drawing.Point(17, 319)
        Me.uiRadSet15.Name = "uiRadSet15"
        Me.uiRadSet15.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet15.TabIndex = 19
        Me.uiRadSet15.Text = "Bundle 15"
        '
        'uiRadShowAll
        '
        Me.uiRadShowAll.Checked = True
        Me.uiRadShowAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiRadShowAll.Location = New System.Drawing.Point(17, 19)
        Me.uiRadShowAll.Name = "uiRadShowAll"
        Me.uiRadShowAll.Size = New System.Drawing.Size(174, 20)
        Me.uiRadShowAll.TabIndex = 14
        Me.uiRadShowAll.TabStop = True
        Me.uiRadShowAll.Text = "Show all"
        '
        'uiRadSet10
        '
        Me.uiRadSet10.Location = New System.Drawing.Point(17, 219)
        Me.uiRadSet10.Name = "uiRadSet10"
        Me.uiRadSet10.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet10.TabIndex = 13
        Me.uiRadSet10.Text = "Bundle 10"
        '
        'uiRadSet1
        '
        Me.uiRadSet1.Location = New System.Drawing.Point(17, 39)
        Me.uiRadSet1.Name = "uiRadSet1"
        Me.uiRadSet1.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet1.TabIndex = 0
        Me.uiRadSet1.Text = "Bundle 1"
        '
        'uiRadSet9
        '
        Me.uiRadSet9.Location = New System.Drawing.Point(17, 199)
        Me.uiRadSet9.Name = "uiRadSet9"
        Me.uiRadSet9.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet9.TabIndex = 12
        Me.uiRadSet9.Text = "Bundle 9"
        '
        'uiRadSet2
        '
        Me.uiRadSet2.Location = New System.Drawing.Point(17, 59)
        Me.uiRadSet2.Name = "uiRadSet2"
        Me.uiRadSet2.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet2.TabIndex = 1
        Me.uiRadSet2.Text = "Bundle 2"
        '
        'uiRadSet8
        '
        Me.uiRadSet8.Location = New System.Drawing.Point(17, 179)
        Me.uiRadSet8.Name = "uiRadSet8"
        Me.uiRadSet8.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet8.TabIndex = 11
        Me.uiRadSet8.Text = "Bundle 8"
        '
        'uiRadSet3
        '
        Me.uiRadSet3.Location = New System.Drawing.Point(17, 79)
        Me.uiRadSet3.Name = "uiRadSet3"
        Me.uiRadSet3.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet3.TabIndex = 2
        Me.uiRadSet3.Text = "Bundle 3"
        '
        'uiRadSet7
        '
        Me.uiRadSet7.Location = New System.Drawing.Point(17, 159)
        Me.uiRadSet7.Name = "uiRadSet7"
        Me.uiRadSet7.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet7.TabIndex = 10
        Me.uiRadSet7.Text = "Bundle 7"
        '
        'uiRadSet4
        '
        Me.uiRadSet4.Location = New System.Drawing.Point(17, 99)
        Me.uiRadSet4.Name = "uiRadSet4"
        Me.uiRadSet4.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet4.TabIndex = 7
        Me.uiRadSet4.Text = "Bundle 4"
        '
        'uiRadSet6
        '
        Me.uiRadSet6.Location = New System.Drawing.Point(17, 139)
        Me.uiRadSet6.Name = "uiRadSet6"
        Me.uiRadSet6.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet6.TabIndex = 9
        Me.uiRadSet6.Text = "Bundle 6"
        '
        'uiRadSet5
        '
        Me.uiRadSet5.Location = New System.Drawing.Point(17, 119)
        Me.uiRadSet5.Name = "uiRadSet5"
        Me.uiRadSet5.Size = New System.Drawing.Size(174, 20)
        Me.uiRadSet5.TabIndex = 8
        Me.uiRadSet5.Text = "Bundle 5"
        '
        'cboEntityNames
        '
        Me.cboEntityNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEntityNames.FormattingEnabled = True
        Me.cboEntityNames.Location = New System.Drawing.Point(17, 29)
        Me.cboEntityNames.Name = "cboEntityNames"
        Me.cboEntityNames.Size = New System.Drawing.Size(192, 21)
        Me.cboEntityNames.TabIndex = 0
        '
        'cboEntityFields
        '
        Me.cboEntityFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEntityFields.FormattingEnabled = True
        Me.cboEntityFields.Location = New System.Drawing.Point(17, 76)
        Me.cboEntityFields.Name = "cboEntityFields"
        Me.cboEntityFields.Size = New System.Drawing.Size(192, 21)
        Me.cboEntityFields.TabIndex = 19
        '
        'uibtnBuildSet
        '
        Me.uibtnBuildSet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnBuildSet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnBuildSet.Location = New System.Drawing.Point(17, 113)
        Me.uibtnBuildSet.Name = "uibtnBuildSet"
        Me.uibtnBuildSet.Size = New System.Drawing.Size(192, 23)
        Me.uibtnBuildSet.TabIndex = 22
        Me.uibtnBuildSet.Text = "Design Selected Bundle"
        '
        'frmSelectEntityAndSubItemBatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(1010, 562)
        Me.Controls.Add(Me.pnlRows)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "frmSelectEntityAndSubItemBatch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attach To"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.pnlRows, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlRows.ResumeLayout(False)
        Me.pnlBuilder.ResumeLayout(False)
        Me.pnlBuilder.PerformLayout()
        Me.grpBundleBuilder.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnAddSelected As System.Windows.Forms.Button
    Friend WithEvents chkShowCompleted As System.Windows.Forms.CheckBox
    Friend WithEvents pnlRows As System.Windows.Forms.Panel
    Friend WithEvents pnlView As System.Windows.Forms.Panel
    Friend WithEvents cboEntityNames As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents pnlBuilder As Panel
    Friend WithEvents grpBundleBuilder As GroupBox
    Friend WithEvents uiRadSet16 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet17 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet18 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet19 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet20 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet11 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet12 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet13 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet14 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet15 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadShowAll As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet10 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet1 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet9 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet2 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet8 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet3 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet7 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet4 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet6 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiRadSet5 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uibtnBuildSet As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents cboEntityFields As ComboBox
End Class
