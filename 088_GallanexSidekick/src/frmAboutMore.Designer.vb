Partial Class frmAboutMore
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutMore))
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.butInfo = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.listComponents = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.linkVB = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'butInfo
        '
        resources.ApplyResources(Me.butInfo, "butInfo")
        Me.butInfo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butInfo.Name = "butInfo"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Name = "btnOK"
        '
        'listComponents
        '
        resources.ApplyResources(Me.listComponents, "listComponents")
        Me.listComponents.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.listComponents.FullRowSelect = True
        Me.listComponents.GridLines = True
        Me.listComponents.Name = "listComponents"
        Me.listComponents.UseCompatibleStateImageBehavior = False
        Me.listComponents.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblCopyright
        '
        resources.ApplyResources(Me.lblCopyright, "lblCopyright")
        Me.lblCopyright.Name = "lblCopyright"
        '
        'linkVB
        '
        resources.ApplyResources(Me.linkVB, "linkVB")
        Me.linkVB.Name = "linkVB"
        Me.linkVB.TabStop = True
        Me.linkVB.UseCompatibleTextRendering = True
        '
        'frmAboutMore
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnOK
        Me.Controls.Add(Me.linkVB)
        Me.Controls.Add(Me.butInfo)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.listComponents)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCopyright)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutMore"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents butInfo As System.Windows.Forms.Button
    Friend WithEvents listComponents As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents linkVB As System.Windows.Forms.LinkLabel
    Friend WithEvents btnOK As System.Windows.Forms.Button

End Class
