<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPanelManager
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPanelManager))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnTop = New System.Windows.Forms.Button()
        Me.BtnBottom = New System.Windows.Forms.Button()
        Me.BtnLeft = New System.Windows.Forms.Button()
        Me.BtnRight = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnAll = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBoxGallanex5 = New Gallanex.Common.Classes.CustomControls.PictureBoxGallanex()
        Me.PictureBoxGallanex6 = New Gallanex.Common.Classes.CustomControls.PictureBoxGallanex()
        Me.PictureBoxGallanex7 = New Gallanex.Common.Classes.CustomControls.PictureBoxGallanex()
        Me.PictureBoxGallanex8 = New Gallanex.Common.Classes.CustomControls.PictureBoxGallanex()
        Me.PictureBoxGallanex3 = New Gallanex.Common.Classes.CustomControls.PictureBoxGallanex()
        Me.PictureBoxGallanex4 = New Gallanex.Common.Classes.CustomControls.PictureBoxGallanex()
        Me.PictureBoxGallanex2 = New Gallanex.Common.Classes.CustomControls.PictureBoxGallanex()
        Me.PictureBoxGallanex1 = New Gallanex.Common.Classes.CustomControls.PictureBoxGallanex()
        Me.chkuiPanelColorRules = New Gallanex.Common.Classes.CustomControls.CheckBoxGallanex()
        Me.chkuiPanelUsers = New Gallanex.Common.Classes.CustomControls.CheckBoxGallanex()
        Me.chkuiPanelTotal = New Gallanex.Common.Classes.CustomControls.CheckBoxGallanex()
        Me.chkuiPanelProbability = New Gallanex.Common.Classes.CustomControls.CheckBoxGallanex()
        Me.chkuiPanelProcess = New Gallanex.Common.Classes.CustomControls.CheckBoxGallanex()
        Me.chkuiPanelProductList = New Gallanex.Common.Classes.CustomControls.CheckBoxGallanex()
        Me.chkuiPanelStatus = New Gallanex.Common.Classes.CustomControls.CheckBoxGallanex()
        Me.chkuiPanelDates = New Gallanex.Common.Classes.CustomControls.CheckBoxGallanex()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBoxGallanex5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxGallanex6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxGallanex7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxGallanex8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxGallanex3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxGallanex4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxGallanex2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxGallanex1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Docked_Top.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Docked_Center.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Docked_Footer.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Docked_Left.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Docked_Right.bmp")
        '
        'btnTop
        '
        Me.btnTop.Image = CType(resources.GetObject("btnTop.Image"), System.Drawing.Image)
        Me.btnTop.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTop.Location = New System.Drawing.Point(70, 30)
        Me.btnTop.Name = "btnTop"
        Me.btnTop.Size = New System.Drawing.Size(36, 42)
        Me.btnTop.TabIndex = 13
        Me.btnTop.Text = "Top"
        Me.btnTop.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTop.UseVisualStyleBackColor = True
        '
        'BtnBottom
        '
        Me.BtnBottom.Image = CType(resources.GetObject("BtnBottom.Image"), System.Drawing.Image)
        Me.BtnBottom.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnBottom.Location = New System.Drawing.Point(70, 132)
        Me.BtnBottom.Name = "BtnBottom"
        Me.BtnBottom.Size = New System.Drawing.Size(36, 42)
        Me.BtnBottom.TabIndex = 14
        Me.BtnBottom.Text = "Foot"
        Me.BtnBottom.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnBottom.UseVisualStyleBackColor = True
        '
        'BtnLeft
        '
        Me.BtnLeft.Image = CType(resources.GetObject("BtnLeft.Image"), System.Drawing.Image)
        Me.BtnLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnLeft.Location = New System.Drawing.Point(112, 86)
        Me.BtnLeft.Name = "BtnLeft"
        Me.BtnLeft.Size = New System.Drawing.Size(54, 32)
        Me.BtnLeft.TabIndex = 15
        Me.BtnLeft.Text = "Left"
        Me.BtnLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLeft.UseVisualStyleBackColor = True
        '
        'BtnRight
        '
        Me.BtnRight.Image = CType(resources.GetObject("BtnRight.Image"), System.Drawing.Image)
        Me.BtnRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRight.Location = New System.Drawing.Point(10, 86)
        Me.BtnRight.Name = "BtnRight"
        Me.BtnRight.Size = New System.Drawing.Size(54, 32)
        Me.BtnRight.TabIndex = 16
        Me.BtnRight.Text = "Right"
        Me.BtnRight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnRight.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(198, 242)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 30)
        Me.btnOK.TabIndex = 17
        Me.btnOK.Text = "&Close"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnBottom)
        Me.GroupBox1.Controls.Add(Me.btnTop)
        Me.GroupBox1.Controls.Add(Me.BtnRight)
        Me.GroupBox1.Controls.Add(Me.BtnLeft)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(178, 195)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Docked Panels"
        '
        'btnAll
        '
        Me.btnAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAll.Location = New System.Drawing.Point(74, 242)
        Me.btnAll.Name = "btnAll"
        Me.btnAll.Size = New System.Drawing.Size(100, 30)
        Me.btnAll.TabIndex = 20
        Me.btnAll.Text = "Toggle All"
        Me.btnAll.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBoxGallanex5)
        Me.GroupBox2.Controls.Add(Me.PictureBoxGallanex6)
        Me.GroupBox2.Controls.Add(Me.PictureBoxGallanex7)
        Me.GroupBox2.Controls.Add(Me.PictureBoxGallanex8)
        Me.GroupBox2.Controls.Add(Me.PictureBoxGallanex3)
        Me.GroupBox2.Controls.Add(Me.PictureBoxGallanex4)
        Me.GroupBox2.Controls.Add(Me.PictureBoxGallanex2)
        Me.GroupBox2.Controls.Add(Me.PictureBoxGallanex1)
        Me.GroupBox2.Controls.Add(Me.chkuiPanelColorRules)
        Me.GroupBox2.Controls.Add(Me.chkuiPanelUsers)
        Me.GroupBox2.Controls.Add(Me.chkuiPanelTotal)
        Me.GroupBox2.Controls.Add(Me.chkuiPanelProbability)
        Me.GroupBox2.Controls.Add(Me.chkuiPanelProcess)
        Me.GroupBox2.Controls.Add(Me.chkuiPanelProductList)
        Me.GroupBox2.Controls.Add(Me.chkuiPanelStatus)
        Me.GroupBox2.Controls.Add(Me.chkuiPanelDates)
        Me.GroupBox2.Location = New System.Drawing.Point(198, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(152, 195)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Visible Panels"
        '
        'PictureBoxGallanex5
        '
        Me.PictureBoxGallanex5.ACTBindable = True
        Me.PictureBoxGallanex5.ACTField = Nothing
        Me.PictureBoxGallanex5.ACTFieldDescriptor = Nothing
        Me.PictureBoxGallanex5.ACTFieldType = Act.Framework.Database.FieldDataType.Bit
        Me.PictureBoxGallanex5.ACTImage = CType(resources.GetObject("PictureBoxGallanex5.ACTImage"), Object)
        Me.PictureBoxGallanex5.ACTisRemovable = "True"
        Me.PictureBoxGallanex5.ACTSecurity = ""
        Me.PictureBoxGallanex5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxGallanex5.EntityBindingSource = Nothing
        Me.PictureBoxGallanex5.EntityBitMap = Nothing
        Me.PictureBoxGallanex5.EntityDescriptor = Nothing
        Me.PictureBoxGallanex5.EntityIcon = Nothing
        Me.PictureBoxGallanex5.EntityList = Nothing
        Me.PictureBoxGallanex5.EntityManager = Nothing
        Me.PictureBoxGallanex5.EntityName = ""
        Me.PictureBoxGallanex5.FieldDescriptor = Nothing
        Me.PictureBoxGallanex5.HostFramework = Nothing
        Me.PictureBoxGallanex5.Image = CType(resources.GetObject("PictureBoxGallanex5.Image"), System.Drawing.Image)
        Me.PictureBoxGallanex5.isEnabled = True
        Me.PictureBoxGallanex5.isVisible = True
        Me.PictureBoxGallanex5.Location = New System.Drawing.Point(15, 169)
        Me.PictureBoxGallanex5.Name = "PictureBoxGallanex5"
        Me.PictureBoxGallanex5.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxGallanex5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxGallanex5.TabIndex = 35
        Me.PictureBoxGallanex5.TabStop = False
        Me.PictureBoxGallanex5.Tooltip = ""
        '
        'PictureBoxGallanex6
        '
        Me.PictureBoxGallanex6.ACTBindable = True
        Me.PictureBoxGallanex6.ACTField = Nothing
        Me.PictureBoxGallanex6.ACTFieldDescriptor = Nothing
        Me.PictureBoxGallanex6.ACTFieldType = Act.Framework.Database.FieldDataType.Bit
        Me.PictureBoxGallanex6.ACTImage = CType(resources.GetObject("PictureBoxGallanex6.ACTImage"), Object)
        Me.PictureBoxGallanex6.ACTisRemovable = "True"
        Me.PictureBoxGallanex6.ACTSecurity = ""
        Me.PictureBoxGallanex6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxGallanex6.EntityBindingSource = Nothing
        Me.PictureBoxGallanex6.EntityBitMap = Nothing
        Me.PictureBoxGallanex6.EntityDescriptor = Nothing
        Me.PictureBoxGallanex6.EntityIcon = Nothing
        Me.PictureBoxGallanex6.EntityList = Nothing
        Me.PictureBoxGallanex6.EntityManager = Nothing
        Me.PictureBoxGallanex6.EntityName = ""
        Me.PictureBoxGallanex6.FieldDescriptor = Nothing
        Me.PictureBoxGallanex6.HostFramework = Nothing
        Me.PictureBoxGallanex6.Image = CType(resources.GetObject("PictureBoxGallanex6.Image"), System.Drawing.Image)
        Me.PictureBoxGallanex6.isEnabled = True
        Me.PictureBoxGallanex6.isVisible = True
        Me.PictureBoxGallanex6.Location = New System.Drawing.Point(15, 148)
        Me.PictureBoxGallanex6.Name = "PictureBoxGallanex6"
        Me.PictureBoxGallanex6.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxGallanex6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxGallanex6.TabIndex = 34
        Me.PictureBoxGallanex6.TabStop = False
        Me.PictureBoxGallanex6.Tooltip = ""
        '
        'PictureBoxGallanex7
        '
        Me.PictureBoxGallanex7.ACTBindable = True
        Me.PictureBoxGallanex7.ACTField = Nothing
        Me.PictureBoxGallanex7.ACTFieldDescriptor = Nothing
        Me.PictureBoxGallanex7.ACTFieldType = Act.Framework.Database.FieldDataType.Bit
        Me.PictureBoxGallanex7.ACTImage = CType(resources.GetObject("PictureBoxGallanex7.ACTImage"), Object)
        Me.PictureBoxGallanex7.ACTisRemovable = "True"
        Me.PictureBoxGallanex7.ACTSecurity = ""
        Me.PictureBoxGallanex7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxGallanex7.EntityBindingSource = Nothing
        Me.PictureBoxGallanex7.EntityBitMap = Nothing
        Me.PictureBoxGallanex7.EntityDescriptor = Nothing
        Me.PictureBoxGallanex7.EntityIcon = Nothing
        Me.PictureBoxGallanex7.EntityList = Nothing
        Me.PictureBoxGallanex7.EntityManager = Nothing
        Me.PictureBoxGallanex7.EntityName = ""
        Me.PictureBoxGallanex7.FieldDescriptor = Nothing
        Me.PictureBoxGallanex7.HostFramework = Nothing
        Me.PictureBoxGallanex7.Image = CType(resources.GetObject("PictureBoxGallanex7.Image"), System.Drawing.Image)
        Me.PictureBoxGallanex7.isEnabled = True
        Me.PictureBoxGallanex7.isVisible = True
        Me.PictureBoxGallanex7.Location = New System.Drawing.Point(15, 127)
        Me.PictureBoxGallanex7.Name = "PictureBoxGallanex7"
        Me.PictureBoxGallanex7.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxGallanex7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxGallanex7.TabIndex = 33
        Me.PictureBoxGallanex7.TabStop = False
        Me.PictureBoxGallanex7.Tooltip = ""
        '
        'PictureBoxGallanex8
        '
        Me.PictureBoxGallanex8.ACTBindable = True
        Me.PictureBoxGallanex8.ACTField = Nothing
        Me.PictureBoxGallanex8.ACTFieldDescriptor = Nothing
        Me.PictureBoxGallanex8.ACTFieldType = Act.Framework.Database.FieldDataType.Bit
        Me.PictureBoxGallanex8.ACTImage = CType(resources.GetObject("PictureBoxGallanex8.ACTImage"), Object)
        Me.PictureBoxGallanex8.ACTisRemovable = "True"
        Me.PictureBoxGallanex8.ACTSecurity = ""
        Me.PictureBoxGallanex8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxGallanex8.EntityBindingSource = Nothing
        Me.PictureBoxGallanex8.EntityBitMap = Nothing
        Me.PictureBoxGallanex8.EntityDescriptor = Nothing
        Me.PictureBoxGallanex8.EntityIcon = Nothing
        Me.PictureBoxGallanex8.EntityList = Nothing
        Me.PictureBoxGallanex8.EntityManager = Nothing
        Me.PictureBoxGallanex8.EntityName = ""
        Me.PictureBoxGallanex8.FieldDescriptor = Nothing
        Me.PictureBoxGallanex8.HostFramework = Nothing
        Me.PictureBoxGallanex8.Image = CType(resources.GetObject("PictureBoxGallanex8.Image"), System.Drawing.Image)
        Me.PictureBoxGallanex8.isEnabled = True
        Me.PictureBoxGallanex8.isVisible = True
        Me.PictureBoxGallanex8.Location = New System.Drawing.Point(15, 106)
        Me.PictureBoxGallanex8.Name = "PictureBoxGallanex8"
        Me.PictureBoxGallanex8.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxGallanex8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxGallanex8.TabIndex = 32
        Me.PictureBoxGallanex8.TabStop = False
        Me.PictureBoxGallanex8.Tooltip = ""
        '
        'PictureBoxGallanex3
        '
        Me.PictureBoxGallanex3.ACTBindable = True
        Me.PictureBoxGallanex3.ACTField = Nothing
        Me.PictureBoxGallanex3.ACTFieldDescriptor = Nothing
        Me.PictureBoxGallanex3.ACTFieldType = Act.Framework.Database.FieldDataType.Bit
        Me.PictureBoxGallanex3.ACTImage = CType(resources.GetObject("PictureBoxGallanex3.ACTImage"), Object)
        Me.PictureBoxGallanex3.ACTisRemovable = "True"
        Me.PictureBoxGallanex3.ACTSecurity = ""
        Me.PictureBoxGallanex3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxGallanex3.EntityBindingSource = Nothing
        Me.PictureBoxGallanex3.EntityBitMap = Nothing
        Me.PictureBoxGallanex3.EntityDescriptor = Nothing
        Me.PictureBoxGallanex3.EntityIcon = Nothing
        Me.PictureBoxGallanex3.EntityList = Nothing
        Me.PictureBoxGallanex3.EntityManager = Nothing
        Me.PictureBoxGallanex3.EntityName = ""
        Me.PictureBoxGallanex3.FieldDescriptor = Nothing
        Me.PictureBoxGallanex3.HostFramework = Nothing
        Me.PictureBoxGallanex3.Image = CType(resources.GetObject("PictureBoxGallanex3.Image"), System.Drawing.Image)
        Me.PictureBoxGallanex3.isEnabled = True
        Me.PictureBoxGallanex3.isVisible = True
        Me.PictureBoxGallanex3.Location = New System.Drawing.Point(15, 85)
        Me.PictureBoxGallanex3.Name = "PictureBoxGallanex3"
        Me.PictureBoxGallanex3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxGallanex3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxGallanex3.TabIndex = 31
        Me.PictureBoxGallanex3.TabStop = False
        Me.PictureBoxGallanex3.Tooltip = ""
        '
        'PictureBoxGallanex4
        '
        Me.PictureBoxGallanex4.ACTBindable = True
        Me.PictureBoxGallanex4.ACTField = Nothing
        Me.PictureBoxGallanex4.ACTFieldDescriptor = Nothing
        Me.PictureBoxGallanex4.ACTFieldType = Act.Framework.Database.FieldDataType.Bit
        Me.PictureBoxGallanex4.ACTImage = CType(resources.GetObject("PictureBoxGallanex4.ACTImage"), Object)
        Me.PictureBoxGallanex4.ACTisRemovable = "True"
        Me.PictureBoxGallanex4.ACTSecurity = ""
        Me.PictureBoxGallanex4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxGallanex4.EntityBindingSource = Nothing
        Me.PictureBoxGallanex4.EntityBitMap = Nothing
        Me.PictureBoxGallanex4.EntityDescriptor = Nothing
        Me.PictureBoxGallanex4.EntityIcon = Nothing
        Me.PictureBoxGallanex4.EntityList = Nothing
        Me.PictureBoxGallanex4.EntityManager = Nothing
        Me.PictureBoxGallanex4.EntityName = ""
        Me.PictureBoxGallanex4.FieldDescriptor = Nothing
        Me.PictureBoxGallanex4.HostFramework = Nothing
        Me.PictureBoxGallanex4.Image = CType(resources.GetObject("PictureBoxGallanex4.Image"), System.Drawing.Image)
        Me.PictureBoxGallanex4.isEnabled = True
        Me.PictureBoxGallanex4.isVisible = True
        Me.PictureBoxGallanex4.Location = New System.Drawing.Point(15, 64)
        Me.PictureBoxGallanex4.Name = "PictureBoxGallanex4"
        Me.PictureBoxGallanex4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxGallanex4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxGallanex4.TabIndex = 30
        Me.PictureBoxGallanex4.TabStop = False
        Me.PictureBoxGallanex4.Tooltip = ""
        '
        'PictureBoxGallanex2
        '
        Me.PictureBoxGallanex2.ACTBindable = True
        Me.PictureBoxGallanex2.ACTField = Nothing
        Me.PictureBoxGallanex2.ACTFieldDescriptor = Nothing
        Me.PictureBoxGallanex2.ACTFieldType = Act.Framework.Database.FieldDataType.Bit
        Me.PictureBoxGallanex2.ACTImage = CType(resources.GetObject("PictureBoxGallanex2.ACTImage"), Object)
        Me.PictureBoxGallanex2.ACTisRemovable = "True"
        Me.PictureBoxGallanex2.ACTSecurity = ""
        Me.PictureBoxGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxGallanex2.EntityBindingSource = Nothing
        Me.PictureBoxGallanex2.EntityBitMap = Nothing
        Me.PictureBoxGallanex2.EntityDescriptor = Nothing
        Me.PictureBoxGallanex2.EntityIcon = Nothing
        Me.PictureBoxGallanex2.EntityList = Nothing
        Me.PictureBoxGallanex2.EntityManager = Nothing
        Me.PictureBoxGallanex2.EntityName = ""
        Me.PictureBoxGallanex2.FieldDescriptor = Nothing
        Me.PictureBoxGallanex2.HostFramework = Nothing
        Me.PictureBoxGallanex2.Image = CType(resources.GetObject("PictureBoxGallanex2.Image"), System.Drawing.Image)
        Me.PictureBoxGallanex2.isEnabled = True
        Me.PictureBoxGallanex2.isVisible = True
        Me.PictureBoxGallanex2.Location = New System.Drawing.Point(15, 43)
        Me.PictureBoxGallanex2.Name = "PictureBoxGallanex2"
        Me.PictureBoxGallanex2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxGallanex2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxGallanex2.TabIndex = 29
        Me.PictureBoxGallanex2.TabStop = False
        Me.PictureBoxGallanex2.Tooltip = ""
        '
        'PictureBoxGallanex1
        '
        Me.PictureBoxGallanex1.ACTBindable = True
        Me.PictureBoxGallanex1.ACTField = Nothing
        Me.PictureBoxGallanex1.ACTFieldDescriptor = Nothing
        Me.PictureBoxGallanex1.ACTFieldType = Act.Framework.Database.FieldDataType.Bit
        Me.PictureBoxGallanex1.ACTImage = CType(resources.GetObject("PictureBoxGallanex1.ACTImage"), Object)
        Me.PictureBoxGallanex1.ACTisRemovable = "True"
        Me.PictureBoxGallanex1.ACTSecurity = ""
        Me.PictureBoxGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxGallanex1.EntityBindingSource = Nothing
        Me.PictureBoxGallanex1.EntityBitMap = Nothing
        Me.PictureBoxGallanex1.EntityDescriptor = Nothing
        Me.PictureBoxGallanex1.EntityIcon = Nothing
        Me.PictureBoxGallanex1.EntityList = Nothing
        Me.PictureBoxGallanex1.EntityManager = Nothing
        Me.PictureBoxGallanex1.EntityName = ""
        Me.PictureBoxGallanex1.FieldDescriptor = Nothing
        Me.PictureBoxGallanex1.HostFramework = Nothing
        Me.PictureBoxGallanex1.Image = CType(resources.GetObject("PictureBoxGallanex1.Image"), System.Drawing.Image)
        Me.PictureBoxGallanex1.isEnabled = True
        Me.PictureBoxGallanex1.isVisible = True
        Me.PictureBoxGallanex1.Location = New System.Drawing.Point(15, 22)
        Me.PictureBoxGallanex1.Name = "PictureBoxGallanex1"
        Me.PictureBoxGallanex1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxGallanex1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxGallanex1.TabIndex = 21
        Me.PictureBoxGallanex1.TabStop = False
        Me.PictureBoxGallanex1.Tooltip = ""
        '
        'chkuiPanelColorRules
        '
        Me.chkuiPanelColorRules.ACTBindable = True
        Me.chkuiPanelColorRules.ACTField = Nothing
        Me.chkuiPanelColorRules.ACTFieldDescriptor = Nothing
        Me.chkuiPanelColorRules.ACTFieldType = Act.Framework.Database.FieldDataType.Characters
        Me.chkuiPanelColorRules.ACTisRemovable = "True"
        Me.chkuiPanelColorRules.ACTSecurity = ""
        Me.chkuiPanelColorRules.BackColor = System.Drawing.Color.Transparent
        Me.chkuiPanelColorRules.EntityBindingSource = Nothing
        Me.chkuiPanelColorRules.EntityBitMap = Nothing
        Me.chkuiPanelColorRules.EntityDescriptor = Nothing
        Me.chkuiPanelColorRules.EntityIcon = Nothing
        Me.chkuiPanelColorRules.EntityList = Nothing
        Me.chkuiPanelColorRules.EntityManager = Nothing
        Me.chkuiPanelColorRules.EntityName = ""
        Me.chkuiPanelColorRules.FieldDescriptor = Nothing
        Me.chkuiPanelColorRules.HostFramework = Nothing
        Me.chkuiPanelColorRules.isEnabled = True
        Me.chkuiPanelColorRules.IsReadOnly = False
        Me.chkuiPanelColorRules.isVisible = True
        Me.chkuiPanelColorRules.Location = New System.Drawing.Point(37, 171)
        Me.chkuiPanelColorRules.Name = "chkuiPanelColorRules"
        Me.chkuiPanelColorRules.Size = New System.Drawing.Size(105, 15)
        Me.chkuiPanelColorRules.TabIndex = 28
        Me.chkuiPanelColorRules.Text = "Color Rules"
        Me.chkuiPanelColorRules.Tooltip = ""
        Me.chkuiPanelColorRules.UseVisualStyleBackColor = True
        '
        'chkuiPanelUsers
        '
        Me.chkuiPanelUsers.ACTBindable = True
        Me.chkuiPanelUsers.ACTField = Nothing
        Me.chkuiPanelUsers.ACTFieldDescriptor = Nothing
        Me.chkuiPanelUsers.ACTFieldType = Act.Framework.Database.FieldDataType.Characters
        Me.chkuiPanelUsers.ACTisRemovable = "True"
        Me.chkuiPanelUsers.ACTSecurity = ""
        Me.chkuiPanelUsers.BackColor = System.Drawing.Color.Transparent
        Me.chkuiPanelUsers.EntityBindingSource = Nothing
        Me.chkuiPanelUsers.EntityBitMap = Nothing
        Me.chkuiPanelUsers.EntityDescriptor = Nothing
        Me.chkuiPanelUsers.EntityIcon = Nothing
        Me.chkuiPanelUsers.EntityList = Nothing
        Me.chkuiPanelUsers.EntityManager = Nothing
        Me.chkuiPanelUsers.EntityName = ""
        Me.chkuiPanelUsers.FieldDescriptor = Nothing
        Me.chkuiPanelUsers.HostFramework = Nothing
        Me.chkuiPanelUsers.isEnabled = True
        Me.chkuiPanelUsers.IsReadOnly = False
        Me.chkuiPanelUsers.isVisible = True
        Me.chkuiPanelUsers.Location = New System.Drawing.Point(37, 150)
        Me.chkuiPanelUsers.Name = "chkuiPanelUsers"
        Me.chkuiPanelUsers.Size = New System.Drawing.Size(78, 15)
        Me.chkuiPanelUsers.TabIndex = 27
        Me.chkuiPanelUsers.Text = "Users"
        Me.chkuiPanelUsers.Tooltip = ""
        Me.chkuiPanelUsers.UseVisualStyleBackColor = True
        '
        'chkuiPanelTotal
        '
        Me.chkuiPanelTotal.ACTBindable = True
        Me.chkuiPanelTotal.ACTField = Nothing
        Me.chkuiPanelTotal.ACTFieldDescriptor = Nothing
        Me.chkuiPanelTotal.ACTFieldType = Act.Framework.Database.FieldDataType.Characters
        Me.chkuiPanelTotal.ACTisRemovable = "True"
        Me.chkuiPanelTotal.ACTSecurity = ""
        Me.chkuiPanelTotal.BackColor = System.Drawing.Color.Transparent
        Me.chkuiPanelTotal.EntityBindingSource = Nothing
        Me.chkuiPanelTotal.EntityBitMap = Nothing
        Me.chkuiPanelTotal.EntityDescriptor = Nothing
        Me.chkuiPanelTotal.EntityIcon = Nothing
        Me.chkuiPanelTotal.EntityList = Nothing
        Me.chkuiPanelTotal.EntityManager = Nothing
        Me.chkuiPanelTotal.EntityName = ""
        Me.chkuiPanelTotal.FieldDescriptor = Nothing
        Me.chkuiPanelTotal.HostFramework = Nothing
        Me.chkuiPanelTotal.isEnabled = True
        Me.chkuiPanelTotal.IsReadOnly = False
        Me.chkuiPanelTotal.isVisible = True
        Me.chkuiPanelTotal.Location = New System.Drawing.Point(37, 129)
        Me.chkuiPanelTotal.Name = "chkuiPanelTotal"
        Me.chkuiPanelTotal.Size = New System.Drawing.Size(75, 15)
        Me.chkuiPanelTotal.TabIndex = 26
        Me.chkuiPanelTotal.Text = "Total"
        Me.chkuiPanelTotal.Tooltip = ""
        Me.chkuiPanelTotal.UseVisualStyleBackColor = True
        '
        'chkuiPanelProbability
        '
        Me.chkuiPanelProbability.ACTBindable = True
        Me.chkuiPanelProbability.ACTField = Nothing
        Me.chkuiPanelProbability.ACTFieldDescriptor = Nothing
        Me.chkuiPanelProbability.ACTFieldType = Act.Framework.Database.FieldDataType.Characters
        Me.chkuiPanelProbability.ACTisRemovable = "True"
        Me.chkuiPanelProbability.ACTSecurity = ""
        Me.chkuiPanelProbability.BackColor = System.Drawing.Color.Transparent
        Me.chkuiPanelProbability.EntityBindingSource = Nothing
        Me.chkuiPanelProbability.EntityBitMap = Nothing
        Me.chkuiPanelProbability.EntityDescriptor = Nothing
        Me.chkuiPanelProbability.EntityIcon = Nothing
        Me.chkuiPanelProbability.EntityList = Nothing
        Me.chkuiPanelProbability.EntityManager = Nothing
        Me.chkuiPanelProbability.EntityName = ""
        Me.chkuiPanelProbability.FieldDescriptor = Nothing
        Me.chkuiPanelProbability.HostFramework = Nothing
        Me.chkuiPanelProbability.isEnabled = True
        Me.chkuiPanelProbability.IsReadOnly = False
        Me.chkuiPanelProbability.isVisible = True
        Me.chkuiPanelProbability.Location = New System.Drawing.Point(37, 108)
        Me.chkuiPanelProbability.Name = "chkuiPanelProbability"
        Me.chkuiPanelProbability.Size = New System.Drawing.Size(99, 17)
        Me.chkuiPanelProbability.TabIndex = 25
        Me.chkuiPanelProbability.Text = "Probability"
        Me.chkuiPanelProbability.Tooltip = ""
        Me.chkuiPanelProbability.UseVisualStyleBackColor = True
        '
        'chkuiPanelProcess
        '
        Me.chkuiPanelProcess.ACTBindable = True
        Me.chkuiPanelProcess.ACTField = Nothing
        Me.chkuiPanelProcess.ACTFieldDescriptor = Nothing
        Me.chkuiPanelProcess.ACTFieldType = Act.Framework.Database.FieldDataType.Characters
        Me.chkuiPanelProcess.ACTisRemovable = "True"
        Me.chkuiPanelProcess.ACTSecurity = ""
        Me.chkuiPanelProcess.BackColor = System.Drawing.Color.Transparent
        Me.chkuiPanelProcess.EntityBindingSource = Nothing
        Me.chkuiPanelProcess.EntityBitMap = Nothing
        Me.chkuiPanelProcess.EntityDescriptor = Nothing
        Me.chkuiPanelProcess.EntityIcon = Nothing
        Me.chkuiPanelProcess.EntityList = Nothing
        Me.chkuiPanelProcess.EntityManager = Nothing
        Me.chkuiPanelProcess.EntityName = ""
        Me.chkuiPanelProcess.FieldDescriptor = Nothing
        Me.chkuiPanelProcess.HostFramework = Nothing
        Me.chkuiPanelProcess.isEnabled = True
        Me.chkuiPanelProcess.IsReadOnly = False
        Me.chkuiPanelProcess.isVisible = True
        Me.chkuiPanelProcess.Location = New System.Drawing.Point(37, 87)
        Me.chkuiPanelProcess.Name = "chkuiPanelProcess"
        Me.chkuiPanelProcess.Size = New System.Drawing.Size(107, 17)
        Me.chkuiPanelProcess.TabIndex = 24
        Me.chkuiPanelProcess.Text = "Process / Stage"
        Me.chkuiPanelProcess.Tooltip = ""
        Me.chkuiPanelProcess.UseVisualStyleBackColor = True
        '
        'chkuiPanelProductList
        '
        Me.chkuiPanelProductList.ACTBindable = True
        Me.chkuiPanelProductList.ACTField = Nothing
        Me.chkuiPanelProductList.ACTFieldDescriptor = Nothing
        Me.chkuiPanelProductList.ACTFieldType = Act.Framework.Database.FieldDataType.Characters
        Me.chkuiPanelProductList.ACTisRemovable = "True"
        Me.chkuiPanelProductList.ACTSecurity = ""
        Me.chkuiPanelProductList.BackColor = System.Drawing.Color.Transparent
        Me.chkuiPanelProductList.EntityBindingSource = Nothing
        Me.chkuiPanelProductList.EntityBitMap = Nothing
        Me.chkuiPanelProductList.EntityDescriptor = Nothing
        Me.chkuiPanelProductList.EntityIcon = Nothing
        Me.chkuiPanelProductList.EntityList = Nothing
        Me.chkuiPanelProductList.EntityManager = Nothing
        Me.chkuiPanelProductList.EntityName = ""
        Me.chkuiPanelProductList.FieldDescriptor = Nothing
        Me.chkuiPanelProductList.HostFramework = Nothing
        Me.chkuiPanelProductList.isEnabled = True
        Me.chkuiPanelProductList.IsReadOnly = False
        Me.chkuiPanelProductList.isVisible = True
        Me.chkuiPanelProductList.Location = New System.Drawing.Point(37, 66)
        Me.chkuiPanelProductList.Name = "chkuiPanelProductList"
        Me.chkuiPanelProductList.Size = New System.Drawing.Size(107, 15)
        Me.chkuiPanelProductList.TabIndex = 23
        Me.chkuiPanelProductList.Text = "Product List"
        Me.chkuiPanelProductList.Tooltip = ""
        Me.chkuiPanelProductList.UseVisualStyleBackColor = True
        '
        'chkuiPanelStatus
        '
        Me.chkuiPanelStatus.ACTBindable = True
        Me.chkuiPanelStatus.ACTField = Nothing
        Me.chkuiPanelStatus.ACTFieldDescriptor = Nothing
        Me.chkuiPanelStatus.ACTFieldType = Act.Framework.Database.FieldDataType.Characters
        Me.chkuiPanelStatus.ACTisRemovable = "True"
        Me.chkuiPanelStatus.ACTSecurity = ""
        Me.chkuiPanelStatus.BackColor = System.Drawing.Color.Transparent
        Me.chkuiPanelStatus.EntityBindingSource = Nothing
        Me.chkuiPanelStatus.EntityBitMap = Nothing
        Me.chkuiPanelStatus.EntityDescriptor = Nothing
        Me.chkuiPanelStatus.EntityIcon = Nothing
        Me.chkuiPanelStatus.EntityList = Nothing
        Me.chkuiPanelStatus.EntityManager = Nothing
        Me.chkuiPanelStatus.EntityName = ""
        Me.chkuiPanelStatus.FieldDescriptor = Nothing
        Me.chkuiPanelStatus.HostFramework = Nothing
        Me.chkuiPanelStatus.isEnabled = True
        Me.chkuiPanelStatus.IsReadOnly = False
        Me.chkuiPanelStatus.isVisible = True
        Me.chkuiPanelStatus.Location = New System.Drawing.Point(37, 45)
        Me.chkuiPanelStatus.Name = "chkuiPanelStatus"
        Me.chkuiPanelStatus.Size = New System.Drawing.Size(81, 15)
        Me.chkuiPanelStatus.TabIndex = 22
        Me.chkuiPanelStatus.Text = "Status"
        Me.chkuiPanelStatus.Tooltip = ""
        Me.chkuiPanelStatus.UseVisualStyleBackColor = True
        '
        'chkuiPanelDates
        '
        Me.chkuiPanelDates.ACTBindable = True
        Me.chkuiPanelDates.ACTField = Nothing
        Me.chkuiPanelDates.ACTFieldDescriptor = Nothing
        Me.chkuiPanelDates.ACTFieldType = Act.Framework.Database.FieldDataType.Characters
        Me.chkuiPanelDates.ACTisRemovable = "True"
        Me.chkuiPanelDates.ACTSecurity = ""
        Me.chkuiPanelDates.BackColor = System.Drawing.Color.Transparent
        Me.chkuiPanelDates.EntityBindingSource = Nothing
        Me.chkuiPanelDates.EntityBitMap = Nothing
        Me.chkuiPanelDates.EntityDescriptor = Nothing
        Me.chkuiPanelDates.EntityIcon = Nothing
        Me.chkuiPanelDates.EntityList = Nothing
        Me.chkuiPanelDates.EntityManager = Nothing
        Me.chkuiPanelDates.EntityName = ""
        Me.chkuiPanelDates.FieldDescriptor = Nothing
        Me.chkuiPanelDates.HostFramework = Nothing
        Me.chkuiPanelDates.isEnabled = True
        Me.chkuiPanelDates.IsReadOnly = False
        Me.chkuiPanelDates.isVisible = True
        Me.chkuiPanelDates.Location = New System.Drawing.Point(37, 24)
        Me.chkuiPanelDates.Name = "chkuiPanelDates"
        Me.chkuiPanelDates.Size = New System.Drawing.Size(109, 15)
        Me.chkuiPanelDates.TabIndex = 21
        Me.chkuiPanelDates.Text = "Date Range"
        Me.chkuiPanelDates.Tooltip = ""
        Me.chkuiPanelDates.UseVisualStyleBackColor = True
        '
        'frmPanelManager
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(358, 284)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnAll)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPanelManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Panel Manager"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PictureBoxGallanex5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxGallanex6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxGallanex7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxGallanex8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxGallanex3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxGallanex4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxGallanex2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxGallanex1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnTop As System.Windows.Forms.Button
    Friend WithEvents BtnBottom As System.Windows.Forms.Button
    Friend WithEvents BtnLeft As System.Windows.Forms.Button
    Friend WithEvents BtnRight As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAll As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkuiPanelColorRules As Gallanex.Common.Classes.CustomControls.CheckBoxGallanex
    Friend WithEvents chkuiPanelUsers As Gallanex.Common.Classes.CustomControls.CheckBoxGallanex
    Friend WithEvents chkuiPanelTotal As Gallanex.Common.Classes.CustomControls.CheckBoxGallanex
    Friend WithEvents chkuiPanelProbability As Gallanex.Common.Classes.CustomControls.CheckBoxGallanex
    Friend WithEvents chkuiPanelProcess As Gallanex.Common.Classes.CustomControls.CheckBoxGallanex
    Friend WithEvents chkuiPanelProductList As Gallanex.Common.Classes.CustomControls.CheckBoxGallanex
    Friend WithEvents chkuiPanelStatus As Gallanex.Common.Classes.CustomControls.CheckBoxGallanex
    Friend WithEvents chkuiPanelDates As Gallanex.Common.Classes.CustomControls.CheckBoxGallanex
    Friend WithEvents PictureBoxGallanex3 As Gallanex.Common.Classes.CustomControls.PictureBoxGallanex
    Friend WithEvents PictureBoxGallanex4 As Gallanex.Common.Classes.CustomControls.PictureBoxGallanex
    Friend WithEvents PictureBoxGallanex2 As Gallanex.Common.Classes.CustomControls.PictureBoxGallanex
    Friend WithEvents PictureBoxGallanex1 As Gallanex.Common.Classes.CustomControls.PictureBoxGallanex
    Friend WithEvents PictureBoxGallanex5 As Gallanex.Common.Classes.CustomControls.PictureBoxGallanex
    Friend WithEvents PictureBoxGallanex6 As Gallanex.Common.Classes.CustomControls.PictureBoxGallanex
    Friend WithEvents PictureBoxGallanex7 As Gallanex.Common.Classes.CustomControls.PictureBoxGallanex
    Friend WithEvents PictureBoxGallanex8 As Gallanex.Common.Classes.CustomControls.PictureBoxGallanex
End Class
