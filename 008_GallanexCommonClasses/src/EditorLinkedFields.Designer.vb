<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditorLinkedFields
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
        Dim gridexLinkedFields_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditorLinkedFields))
        Me.gridexLinkedFields = New Janus.Windows.GridEX.GridEX
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.dsFields = New System.Data.DataSet
        Me.dtFields = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.usrPnlFill = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.gridexLinkedFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.usrPnlFill.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gridexLinkedFields
        '
        Me.gridexLinkedFields.AllowCardSizing = False
        Me.gridexLinkedFields.AllowColumnDrag = False
        Me.gridexLinkedFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gridexLinkedFields.ColumnAutoResize = True
        gridexLinkedFields_DesignTimeLayout.LayoutString = resources.GetString("gridexLinkedFields_DesignTimeLayout.LayoutString")
        Me.gridexLinkedFields.DesignTimeLayout = gridexLinkedFields_DesignTimeLayout
        Me.gridexLinkedFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gridexLinkedFields.GroupByBoxVisible = False
        Me.gridexLinkedFields.Location = New System.Drawing.Point(0, 31)
        Me.gridexLinkedFields.Name = "gridexLinkedFields"
        Me.gridexLinkedFields.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Gray
        Me.gridexLinkedFields.Size = New System.Drawing.Size(671, 336)
        Me.gridexLinkedFields.TabIndex = 156
        Me.gridexLinkedFields.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.Location = New System.Drawing.Point(558, 9)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(100, 30)
        Me.ButtonCancel.TabIndex = 14
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOK.Location = New System.Drawing.Point(447, 9)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(100, 30)
        Me.ButtonOK.TabIndex = 15
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'dsFields
        '
        Me.dsFields.DataSetName = "dsFields"
        Me.dsFields.Tables.AddRange(New System.Data.DataTable() {Me.dtFields})
        '
        'dtFields
        '
        Me.dtFields.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.dtFields.TableName = "dtFields"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "CustomField"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "LookupField"
        '
        'usrPnlFill
        '
        Me.usrPnlFill.BackColor = System.Drawing.Color.White
        Me.usrPnlFill.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlFill.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlFill.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlFill.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlFill.Controls.Add(Me.gridexLinkedFields)
        Me.usrPnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlFill.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.usrPnlFill.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlFill.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlFill.Name = "usrPnlFill"
        Me.usrPnlFill.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlFill.PanelHelpURL = "http://help.example/help.aspx"
        Me.usrPnlFill.PanelHotTrack = False
        Me.usrPnlFill.PanelShowHelp = False
        Me.usrPnlFill.PanelShowVideo = False
        Me.usrPnlFill.PanelTitle = "Select the feilds you want linked"
        Me.usrPnlFill.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlFill.Size = New System.Drawing.Size(672, 371)
        Me.usrPnlFill.TabIndex = 179
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Controls.Add(Me.ButtonOK)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 371)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(672, 49)
        Me.Panel1.TabIndex = 180
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(408, 30)
        Me.Label1.TabIndex = 157
        Me.Label1.Text = "When the user clicks on the button data from the lookup table is copied into the " & _
            "custom table using the map above."
        '
        'EditorLinkedFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(672, 420)
        Me.Controls.Add(Me.usrPnlFill)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditorLinkedFields"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Linked Fields"
        CType(Me.gridexLinkedFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.usrPnlFill.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents gridexLinkedFields As Janus.Windows.GridEX.GridEX
    Friend WithEvents dsFields As System.Data.DataSet
    Friend WithEvents dtFields As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents usrPnlFill As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
