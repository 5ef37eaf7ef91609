Partial Class ButtonAttachFileGallanex
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.HyperLinkEdit1 = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.PanelIndicator = New System.Windows.Forms.Panel()
        Me.PanelRightControls = New System.Windows.Forms.Panel()
        CType(Me.HyperLinkEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'HyperLinkEdit1
        '
        Me.HyperLinkEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HyperLinkEdit1.EditValue = ""
        Me.HyperLinkEdit1.Location = New System.Drawing.Point(0, 2)
        Me.HyperLinkEdit1.Name = "HyperLinkEdit1"
        Me.HyperLinkEdit1.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!)
        Me.HyperLinkEdit1.Properties.Appearance.Options.UseFont = True
        Me.HyperLinkEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HyperLinkEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.HyperLinkEdit1.Size = New System.Drawing.Size(106, 20)
        Me.HyperLinkEdit1.TabIndex = 42
        Me.HyperLinkEdit1.Visible = False
        '
        'PanelIndicator
        '
        Me.PanelIndicator.BackColor = System.Drawing.Color.SeaShell
        Me.PanelIndicator.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelIndicator.Location = New System.Drawing.Point(68, 2)
        Me.PanelIndicator.Name = "PanelIndicator"
        Me.PanelIndicator.Size = New System.Drawing.Size(18, 20)
        Me.PanelIndicator.TabIndex = 43
        Me.PanelIndicator.Visible = False
        '
        'PanelRightControls
        '
        Me.PanelRightControls.Controls.Add(Me.PanelIndicator)
        Me.PanelRightControls.Controls.Add(Me.HyperLinkEdit1)
        Me.PanelRightControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRightControls.Location = New System.Drawing.Point(102, 2)
        Me.PanelRightControls.Name = "PanelRightControls"
        Me.PanelRightControls.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.PanelRightControls.Size = New System.Drawing.Size(106, 22)
        Me.PanelRightControls.TabIndex = 45
        Me.PanelRightControls.Controls.Add(Me.PanelIndicator)
        Me.PanelRightControls.Controls.Add(Me.HyperLinkEdit1)
        '
        'ButtonAttachFileGallanex
        '
        Me.Controls.Add(Me.PanelRightControls)
        CType(Me.HyperLinkEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents HyperLinkEdit1 As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents PanelIndicator As Panel
    Friend WithEvents PanelRightControls As Panel
End Class
