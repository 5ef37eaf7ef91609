<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpactMore
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpactMore))
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnFixActivity = New System.Windows.Forms.Button()
        Me.ImageDiagnostics = New System.Windows.Forms.ImageList(Me.components)
        Me.btnDLLLog = New System.Windows.Forms.Button()
        Me.btnSpeedTest = New System.Windows.Forms.Button()
        Me.uiBtnActError = New System.Windows.Forms.Button()
        Me.chkShowAllDlls = New System.Windows.Forms.CheckBox()
        Me.btnSupportFiles = New System.Windows.Forms.Button()
        Me.uibtnDiagnosticsRun = New System.Windows.Forms.Button()
        Me.uibtnDiagnosticsRebuild = New System.Windows.Forms.Button()
        Me.uiBtnWordAddon = New System.Windows.Forms.Button()
        Me.uiBtnDataLink = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        resources.ApplyResources(Me.pnlBottonMaster, "pnlBottonMaster")
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = False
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
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnFixActivity)
        Me.Panel1.Controls.Add(Me.btnDLLLog)
        Me.Panel1.Controls.Add(Me.btnSpeedTest)
        Me.Panel1.Controls.Add(Me.uiBtnActError)
        Me.Panel1.Controls.Add(Me.chkShowAllDlls)
        Me.Panel1.Controls.Add(Me.btnSupportFiles)
        Me.Panel1.Controls.Add(Me.uibtnDiagnosticsRun)
        Me.Panel1.Controls.Add(Me.uibtnDiagnosticsRebuild)
        Me.Panel1.Controls.Add(Me.uiBtnWordAddon)
        Me.Panel1.Controls.Add(Me.uiBtnDataLink)
        Me.Panel1.Controls.Add(Me.btnOK)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "InterfaceToolKit.bmp")
        Me.ImageList1.Images.SetKeyName(1, "database_refresh.png")
        Me.ImageList1.Images.SetKeyName(2, "group_key.png")
        Me.ImageList1.Images.SetKeyName(3, "database_gear.png")
        Me.ImageList1.Images.SetKeyName(4, "key_add.png")
        Me.ImageList1.Images.SetKeyName(5, "key_delete.png")
        Me.ImageList1.Images.SetKeyName(6, "network_folder.png")
        Me.ImageList1.Images.SetKeyName(7, "document_info.png")
        Me.ImageList1.Images.SetKeyName(8, "Metro_help24.png")
        '
        'uiBtnFixActivity
        '
        Me.uiBtnFixActivity.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.uiBtnFixActivity, "uiBtnFixActivity")
        Me.uiBtnFixActivity.ImageList = Me.ImageDiagnostics
        Me.uiBtnFixActivity.Name = "uiBtnFixActivity"
        Me.uiBtnFixActivity.UseVisualStyleBackColor = False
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
        'btnDLLLog
        '
        Me.btnDLLLog.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.btnDLLLog, "btnDLLLog")
        Me.btnDLLLog.ImageList = Me.ImageList1
        Me.btnDLLLog.Name = "btnDLLLog"
        Me.btnDLLLog.UseVisualStyleBackColor = False
        '
        'btnSpeedTest
        '
        Me.btnSpeedTest.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.btnSpeedTest, "btnSpeedTest")
        Me.btnSpeedTest.ImageList = Me.ImageList1
        Me.btnSpeedTest.Name = "btnSpeedTest"
        Me.btnSpeedTest.UseVisualStyleBackColor = False
        '
        'uiBtnActError
        '
        Me.uiBtnActError.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.uiBtnActError, "uiBtnActError")
        Me.uiBtnActError.ImageList = Me.ImageDiagnostics
        Me.uiBtnActError.Name = "uiBtnActError"
        Me.uiBtnActError.UseVisualStyleBackColor = False
        '
        'chkShowAllDlls
        '
        resources.ApplyResources(Me.chkShowAllDlls, "chkShowAllDlls")
        Me.chkShowAllDlls.Name = "chkShowAllDlls"
        Me.chkShowAllDlls.UseVisualStyleBackColor = True
        '
        'btnSupportFiles
        '
        Me.btnSupportFiles.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.btnSupportFiles, "btnSupportFiles")
        Me.btnSupportFiles.ImageList = Me.ImageList1
        Me.btnSupportFiles.Name = "btnSupportFiles"
        Me.btnSupportFiles.UseVisualStyleBackColor = False
        '
        'uibtnDiagnosticsRun
        '
        Me.uibtnDiagnosticsRun.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.uibtnDiagnosticsRun, "uibtnDiagnosticsRun")
        Me.uibtnDiagnosticsRun.ImageList = Me.ImageList1
        Me.uibtnDiagnosticsRun.Name = "uibtnDiagnosticsRun"
        Me.uibtnDiagnosticsRun.UseVisualStyleBackColor = False
        '
        'uibtnDiagnosticsRebuild
        '
        Me.uibtnDiagnosticsRebuild.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.uibtnDiagnosticsRebuild, "uibtnDiagnosticsRebuild")
        Me.uibtnDiagnosticsRebuild.ImageList = Me.ImageList1
        Me.uibtnDiagnosticsRebuild.Name = "uibtnDiagnosticsRebuild"
        Me.uibtnDiagnosticsRebuild.UseVisualStyleBackColor = False
        '
        'uiBtnWordAddon
        '
        Me.uiBtnWordAddon.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.uiBtnWordAddon, "uiBtnWordAddon")
        Me.uiBtnWordAddon.ImageList = Me.ImageDiagnostics
        Me.uiBtnWordAddon.Name = "uiBtnWordAddon"
        Me.uiBtnWordAddon.UseVisualStyleBackColor = False
        '
        'uiBtnDataLink
        '
        Me.uiBtnDataLink.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.uiBtnDataLink, "uiBtnDataLink")
        Me.uiBtnDataLink.ImageList = Me.ImageDiagnostics
        Me.uiBtnDataLink.Name = "uiBtnDataLink"
        Me.uiBtnDataLink.UseVisualStyleBackColor = False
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
        Me.Name = "frmAboutImpactMore"
        Me.ShowInTaskbar = False
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnDataLink As System.Windows.Forms.Button
    Friend WithEvents ImageDiagnostics As System.Windows.Forms.ImageList
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnWordAddon As System.Windows.Forms.Button
    Friend WithEvents btnSupportFiles As System.Windows.Forms.Button
    Friend WithEvents uibtnDiagnosticsRun As System.Windows.Forms.Button
    Friend WithEvents uibtnDiagnosticsRebuild As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkShowAllDlls As System.Windows.Forms.CheckBox
    Friend WithEvents uiBtnActError As System.Windows.Forms.Button
    Friend WithEvents btnSpeedTest As System.Windows.Forms.Button
    Friend WithEvents btnDLLLog As System.Windows.Forms.Button
    Friend WithEvents uiBtnFixActivity As Button
End Class
