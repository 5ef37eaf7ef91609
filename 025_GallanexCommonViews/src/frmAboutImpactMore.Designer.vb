<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpactMore
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Me.components = New System.ComponentModel.Container()
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpactMore))
        GridEX1_DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.lblOSVerions = New System.Windows.Forms.Label()
        Me.uiBtnWordAddon = New System.Windows.Forms.Button()
        Me.ImageDiagnostics = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnCulture = New System.Windows.Forms.Button()
        Me.uiBtnSysInfo = New System.Windows.Forms.Button()
        Me.uiBtnMemory = New System.Windows.Forms.Button()
        Me.uiBtnDataLink = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Name = "btnOK"
        '
        'GridEX1
        '
        Me.GridEX1.AllowCardSizing = False
        Me.GridEX1.AllowColumnDrag = False
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.ColumnAutoResize = True
        resources.ApplyResources(GridEX1_DesignTimeLayout, "GridEX1_DesignTimeLayout")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        resources.ApplyResources(Me.GridEX1, "GridEX1")
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblServer)
        Me.Panel1.Controls.Add(Me.lblOSVerions)
        Me.Panel1.Controls.Add(Me.uiBtnWordAddon)
        Me.Panel1.Controls.Add(Me.uiBtnCulture)
        Me.Panel1.Controls.Add(Me.uiBtnSysInfo)
        Me.Panel1.Controls.Add(Me.uiBtnMemory)
        Me.Panel1.Controls.Add(Me.uiBtnDataLink)
        Me.Panel1.Controls.Add(Me.btnOK)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lblServer
        '
        resources.ApplyResources(Me.lblServer, "lblServer")
        Me.lblServer.Name = "lblServer"
        '
        'lblOSVerions
        '
        resources.ApplyResources(Me.lblOSVerions, "lblOSVerions")
        Me.lblOSVerions.Name = "lblOSVerions"
        '
        'uiBtnWordAddon
        '
        resources.ApplyResources(Me.uiBtnWordAddon, "uiBtnWordAddon")
        Me.uiBtnWordAddon.ImageList = Me.ImageDiagnostics
        Me.uiBtnWordAddon.Name = "uiBtnWordAddon"
        Me.uiBtnWordAddon.UseVisualStyleBackColor = True
        '
        'ImageDiagnostics
        '
        Me.ImageDiagnostics.ImageStream = CType(resources.GetObject("ImageDiagnostics.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageDiagnostics.TransparentColor = System.Drawing.Color.White
        Me.ImageDiagnostics.Images.SetKeyName(0, "Diag_Failed.png")
        Me.ImageDiagnostics.Images.SetKeyName(1, "Diag_FlagGreen.bmp")
        Me.ImageDiagnostics.Images.SetKeyName(2, "Diag_SQL.bmp")
        Me.ImageDiagnostics.Images.SetKeyName(3, "Diag_SQLStatment.bmp")
        Me.ImageDiagnostics.Images.SetKeyName(4, "InterfaceToolKit.bmp")
        Me.ImageDiagnostics.Images.SetKeyName(5, "MemoryGrid32Plus.bmp")
        Me.ImageDiagnostics.Images.SetKeyName(6, "Mouse.bmp")
        Me.ImageDiagnostics.Images.SetKeyName(7, "Flags.bmp")
        Me.ImageDiagnostics.Images.SetKeyName(8, "word.bmp")
        Me.ImageDiagnostics.Images.SetKeyName(9, "database_refresh.png")
        '
        'uiBtnCulture
        '
        resources.ApplyResources(Me.uiBtnCulture, "uiBtnCulture")
        Me.uiBtnCulture.ImageList = Me.ImageDiagnostics
        Me.uiBtnCulture.Name = "uiBtnCulture"
        Me.uiBtnCulture.UseVisualStyleBackColor = True
        '
        'uiBtnSysInfo
        '
        resources.ApplyResources(Me.uiBtnSysInfo, "uiBtnSysInfo")
        Me.uiBtnSysInfo.ImageList = Me.ImageDiagnostics
        Me.uiBtnSysInfo.Name = "uiBtnSysInfo"
        Me.uiBtnSysInfo.UseVisualStyleBackColor = True
        '
        'uiBtnMemory
        '
        resources.ApplyResources(Me.uiBtnMemory, "uiBtnMemory")
        Me.uiBtnMemory.ImageList = Me.ImageDiagnostics
        Me.uiBtnMemory.Name = "uiBtnMemory"
        Me.uiBtnMemory.UseVisualStyleBackColor = True
        '
        'uiBtnDataLink
        '
        resources.ApplyResources(Me.uiBtnDataLink, "uiBtnDataLink")
        Me.uiBtnDataLink.ImageList = Me.ImageDiagnostics
        Me.uiBtnDataLink.Name = "uiBtnDataLink"
        Me.uiBtnDataLink.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GridEX1)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'frmAboutImpactMore
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnOK
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.MinimizeBox = False
        Me.Name = "frmAboutImpactMore"
        Me.ShowInTaskbar = False
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnDataLink As System.Windows.Forms.Button
    Friend WithEvents ImageDiagnostics As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnMemory As System.Windows.Forms.Button
    Friend WithEvents uiBtnSysInfo As System.Windows.Forms.Button
    Friend WithEvents uiBtnCulture As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnWordAddon As System.Windows.Forms.Button
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents lblOSVerions As System.Windows.Forms.Label
End Class
