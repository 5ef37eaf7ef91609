<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateOpportunities
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblText = New System.Windows.Forms.Label
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.cboOppStatus = New System.Windows.Forms.ComboBox
        Me.numProbability = New System.Windows.Forms.NumericUpDown
        Me.cboProcess = New System.Windows.Forms.ComboBox
        Me.cboStage = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkProcessStage = New DevExpress.XtraEditors.CheckEdit
        Me.chkProbability = New DevExpress.XtraEditors.CheckEdit
        Me.chkStatus = New DevExpress.XtraEditors.CheckEdit
        Me.dtActualCloseDate = New System.Windows.Forms.DateTimePicker
        Me.dtEstCloseDate = New System.Windows.Forms.DateTimePicker
        Me.dtOpenDate = New System.Windows.Forms.DateTimePicker
        Me.chkActualDate = New DevExpress.XtraEditors.CheckEdit
        Me.chkOpenDate = New DevExpress.XtraEditors.CheckEdit
        Me.chkEstCloseDate = New DevExpress.XtraEditors.CheckEdit
        Me.chkRecordManager = New DevExpress.XtraEditors.CheckEdit
        Me.cborecordmanager = New System.Windows.Forms.ComboBox
        Me.UsrPanelUrlGallanex4 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex5 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.uiBtnSelectRemove = New System.Windows.Forms.Button
        Me.txtContactToRemove = New System.Windows.Forms.TextBox
        Me.chkRemove = New DevExpress.XtraEditors.CheckEdit
        Me.UsrPanelUrlGallanex6 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.uiBtnSelectAttach = New System.Windows.Forms.Button
        Me.txtContactToAttach = New System.Windows.Forms.TextBox
        Me.chkAttach = New DevExpress.XtraEditors.CheckEdit
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.numProbability, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProcessStage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProbability.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActualDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpenDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEstCloseDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecordManager.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.UsrPanelUrlGallanex5.SuspendLayout()
        CType(Me.chkRemove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex6.SuspendLayout()
        CType(Me.chkAttach.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.lblText)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 488)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(586, 65)
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(25, 33)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(200, 16)
        Me.lblText.TabIndex = 43
        Me.lblText.Text = "Label1"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(305, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 40
        Me.uiBtnOK.Text = "Update Now"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(444, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 39
        Me.uiBtnCancel.Text = "Cancel"
        '
        'cboOppStatus
        '
        Me.cboOppStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOppStatus.FormattingEnabled = True
        Me.cboOppStatus.Items.AddRange(New Object() {"Closed - Won", "Closed - Lost", "Inactive"})
        Me.cboOppStatus.Location = New System.Drawing.Point(107, 51)
        Me.cboOppStatus.Name = "cboOppStatus"
        Me.cboOppStatus.Size = New System.Drawing.Size(134, 23)
        Me.cboOppStatus.TabIndex = 47
        '
        'numProbability
        '
        Me.numProbability.Location = New System.Drawing.Point(107, 80)
        Me.numProbability.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numProbability.Name = "numProbability"
        Me.numProbability.Size = New System.Drawing.Size(58, 21)
        Me.numProbability.TabIndex = 50
        Me.numProbability.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cboProcess
        '
        Me.cboProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProcess.FormattingEnabled = True
        Me.cboProcess.Items.AddRange(New Object() {"Closed - Won", "Closed - Lost", "Inactive"})
        Me.cboProcess.Location = New System.Drawing.Point(116, 49)
        Me.cboProcess.Name = "cboProcess"
        Me.cboProcess.Size = New System.Drawing.Size(134, 23)
        Me.cboProcess.TabIndex = 51
        '
        'cboStage
        '
        Me.cboStage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStage.FormattingEnabled = True
        Me.cboStage.Items.AddRange(New Object() {"Closed - Won", "Closed - Lost", "Inactive"})
        Me.cboStage.Location = New System.Drawing.Point(116, 79)
        Me.cboStage.Name = "cboStage"
        Me.cboStage.Size = New System.Drawing.Size(134, 23)
        Me.cboStage.TabIndex = 53
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(54, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 15)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Stage:"
        '
        'chkProcessStage
        '
        Me.chkProcessStage.Location = New System.Drawing.Point(25, 51)
        Me.chkProcessStage.Name = "chkProcessStage"
        Me.chkProcessStage.Properties.Caption = "Process"
        Me.chkProcessStage.Size = New System.Drawing.Size(76, 19)
        Me.chkProcessStage.TabIndex = 161
        '
        'chkProbability
        '
        Me.chkProbability.Location = New System.Drawing.Point(16, 83)
        Me.chkProbability.Name = "chkProbability"
        Me.chkProbability.Properties.Caption = "Probability"
        Me.chkProbability.Size = New System.Drawing.Size(83, 19)
        Me.chkProbability.TabIndex = 160
        '
        'chkStatus
        '
        Me.chkStatus.Location = New System.Drawing.Point(16, 53)
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Properties.Caption = "Status"
        Me.chkStatus.Size = New System.Drawing.Size(60, 19)
        Me.chkStatus.TabIndex = 159
        '
        'dtActualCloseDate
        '
        Me.dtActualCloseDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtActualCloseDate.Location = New System.Drawing.Point(136, 93)
        Me.dtActualCloseDate.Name = "dtActualCloseDate"
        Me.dtActualCloseDate.Size = New System.Drawing.Size(105, 21)
        Me.dtActualCloseDate.TabIndex = 168
        '
        'dtEstCloseDate
        '
        Me.dtEstCloseDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEstCloseDate.Location = New System.Drawing.Point(136, 68)
        Me.dtEstCloseDate.Name = "dtEstCloseDate"
        Me.dtEstCloseDate.Size = New System.Drawing.Size(105, 21)
        Me.dtEstCloseDate.TabIndex = 167
        '
        'dtOpenDate
        '
        Me.dtOpenDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtOpenDate.Location = New System.Drawing.Point(136, 43)
        Me.dtOpenDate.Name = "dtOpenDate"
        Me.dtOpenDate.Size = New System.Drawing.Size(105, 21)
        Me.dtOpenDate.TabIndex = 166
        '
        'chkActualDate
        '
        Me.chkActualDate.Location = New System.Drawing.Point(16, 96)
        Me.chkActualDate.Name = "chkActualDate"
        Me.chkActualDate.Properties.Caption = "Actual Close Date"
        Me.chkActualDate.Size = New System.Drawing.Size(119, 19)
        Me.chkActualDate.TabIndex = 165
        '
        'chkOpenDate
        '
        Me.chkOpenDate.Location = New System.Drawing.Point(16, 46)
        Me.chkOpenDate.Name = "chkOpenDate"
        Me.chkOpenDate.Properties.Caption = "Open Date"
        Me.chkOpenDate.Size = New System.Drawing.Size(85, 19)
        Me.chkOpenDate.TabIndex = 163
        '
        'chkEstCloseDate
        '
        Me.chkEstCloseDate.Location = New System.Drawing.Point(16, 71)
        Me.chkEstCloseDate.Name = "chkEstCloseDate"
        Me.chkEstCloseDate.Properties.Caption = "Est. Close Date"
        Me.chkEstCloseDate.Size = New System.Drawing.Size(109, 19)
        Me.chkEstCloseDate.TabIndex = 164
        '
        'chkRecordManager
        '
        Me.chkRecordManager.Location = New System.Drawing.Point(25, 47)
        Me.chkRecordManager.Name = "chkRecordManager"
        Me.chkRecordManager.Properties.Caption = "Record Manager"
        Me.chkRecordManager.Size = New System.Drawing.Size(119, 19)
        Me.chkRecordManager.TabIndex = 161
        '
        'cborecordmanager
        '
        Me.cborecordmanager.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cborecordmanager.FormattingEnabled = True
        Me.cborecordmanager.Location = New System.Drawing.Point(57, 82)
        Me.cborecordmanager.Name = "cborecordmanager"
        Me.cborecordmanager.Size = New System.Drawing.Size(193, 23)
        Me.cborecordmanager.TabIndex = 51
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex4.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex4.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.chkRecordManager)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.cborecordmanager)
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(300, 152)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.PanelHelpURL = "https://help.example/help.aspx"
        Me.UsrPanelUrlGallanex4.PanelHotTrack = False
        Me.UsrPanelUrlGallanex4.PanelShowHelp = False
        Me.UsrPanelUrlGallanex4.PanelShowVideo = False
        Me.UsrPanelUrlGallanex4.PanelTitle = "Record Manager"
        Me.UsrPanelUrlGallanex4.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(277, 128)
        Me.UsrPanelUrlGallanex4.TabIndex = 183
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex3.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.dtActualCloseDate)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.dtEstCloseDate)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.dtOpenDate)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.chkEstCloseDate)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.chkActualDate)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.chkOpenDate)
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(9, 152)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpURL = "https://help.example/help.aspx"
        Me.UsrPanelUrlGallanex3.PanelHotTrack = False
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "Opportunity Dates"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(277, 128)
        Me.UsrPanelUrlGallanex3.TabIndex = 182
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.numProbability)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cboOppStatus)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkProbability)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkStatus)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(9, 11)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "https://help.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelHotTrack = False
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Status / Probability"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(277, 128)
        Me.UsrPanelUrlGallanex2.TabIndex = 181
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.chkProcessStage)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboStage)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboProcess)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label7)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(300, 11)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "https://help.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelHotTrack = False
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Process / Stage"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(277, 128)
        Me.UsrPanelUrlGallanex1.TabIndex = 180
        '
        'UsrPanelUrlGallanex5
        '
        Me.UsrPanelUrlGallanex5.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex5.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex5.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.uiBtnSelectRemove)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.txtContactToRemove)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.chkRemove)
        Me.UsrPanelUrlGallanex5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex5.Location = New System.Drawing.Point(9, 295)
        Me.UsrPanelUrlGallanex5.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex5.Name = "UsrPanelUrlGallanex5"
        Me.UsrPanelUrlGallanex5.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex5.PanelHelpURL = "https://help.example/help.aspx"
        Me.UsrPanelUrlGallanex5.PanelHotTrack = False
        Me.UsrPanelUrlGallanex5.PanelShowHelp = False
        Me.UsrPanelUrlGallanex5.PanelShowVideo = False
        Me.UsrPanelUrlGallanex5.PanelTitle = "Remove Existing Contact"
        Me.UsrPanelUrlGallanex5.PanelTooltip = "Remove attached contacts"
        Me.UsrPanelUrlGallanex5.Size = New System.Drawing.Size(565, 82)
        Me.UsrPanelUrlGallanex5.TabIndex = 184
        '
        'uiBtnSelectRemove
        '
        Me.uiBtnSelectRemove.Enabled = False
        Me.uiBtnSelectRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSelectRemove.Location = New System.Drawing.Point(450, 44)
        Me.uiBtnSelectRemove.Name = "uiBtnSelectRemove"
        Me.uiBtnSelectRemove.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnSelectRemove.TabIndex = 164
        Me.uiBtnSelectRemove.Text = "Select"
        Me.uiBtnSelectRemove.UseVisualStyleBackColor = True
        '
        'txtContactToRemove
        '
        Me.txtContactToRemove.Location = New System.Drawing.Point(127, 44)
        Me.txtContactToRemove.Name = "txtContactToRemove"
        Me.txtContactToRemove.ReadOnly = True
        Me.txtContactToRemove.Size = New System.Drawing.Size(317, 21)
        Me.txtContactToRemove.TabIndex = 163
        '
        'chkRemove
        '
        Me.chkRemove.Location = New System.Drawing.Point(18, 42)
        Me.chkRemove.Name = "chkRemove"
        Me.chkRemove.Properties.Caption = "Remove Contact"
        Me.chkRemove.Size = New System.Drawing.Size(103, 19)
        Me.chkRemove.TabIndex = 160
        '
        'UsrPanelUrlGallanex6
        '
        Me.UsrPanelUrlGallanex6.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex6.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex6.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.uiBtnSelectAttach)
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.txtContactToAttach)
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.chkAttach)
        Me.UsrPanelUrlGallanex6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex6.Location = New System.Drawing.Point(9, 387)
        Me.UsrPanelUrlGallanex6.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex6.Name = "UsrPanelUrlGallanex6"
        Me.UsrPanelUrlGallanex6.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex6.PanelHelpURL = "https://help.example/help.aspx"
        Me.UsrPanelUrlGallanex6.PanelHotTrack = False
        Me.UsrPanelUrlGallanex6.PanelShowHelp = False
        Me.UsrPanelUrlGallanex6.PanelShowVideo = False
        Me.UsrPanelUrlGallanex6.PanelTitle = "Attach New Contact"
        Me.UsrPanelUrlGallanex6.PanelTooltip = "Attach additional contacts"
        Me.UsrPanelUrlGallanex6.Size = New System.Drawing.Size(565, 82)
        Me.UsrPanelUrlGallanex6.TabIndex = 185
        '
        'uiBtnSelectAttach
        '
        Me.uiBtnSelectAttach.Enabled = False
        Me.uiBtnSelectAttach.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSelectAttach.Location = New System.Drawing.Point(450, 42)
        Me.uiBtnSelectAttach.Name = "uiBtnSelectAttach"
        Me.uiBtnSelectAttach.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnSelectAttach.TabIndex = 165
        Me.uiBtnSelectAttach.Text = "Select"
        Me.uiBtnSelectAttach.UseVisualStyleBackColor = True
        '
        'txtContactToAttach
        '
        Me.txtContactToAttach.Location = New System.Drawing.Point(127, 43)
        Me.txtContactToAttach.Name = "txtContactToAttach"
        Me.txtContactToAttach.ReadOnly = True
        Me.txtContactToAttach.Size = New System.Drawing.Size(317, 21)
        Me.txtContactToAttach.TabIndex = 162
        '
        'chkAttach
        '
        Me.chkAttach.Location = New System.Drawing.Point(18, 44)
        Me.chkAttach.Name = "chkAttach"
        Me.chkAttach.Properties.Caption = "Attach Contact"
        Me.chkAttach.Size = New System.Drawing.Size(103, 19)
        Me.chkAttach.TabIndex = 161
        '
        'UpdateOpportunities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(586, 553)
        Me.Controls.Add(Me.UsrPanelUrlGallanex6)
        Me.Controls.Add(Me.UsrPanelUrlGallanex5)
        Me.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "UpdateOpportunities"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Update Opportunities"
        Me.Controls.SetChildIndex(Me.UsrPanelUrlGallanex1, 0)
        Me.Controls.SetChildIndex(Me.UsrPanelUrlGallanex2, 0)
        Me.Controls.SetChildIndex(Me.UsrPanelUrlGallanex3, 0)
        Me.Controls.SetChildIndex(Me.UsrPanelUrlGallanex4, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.UsrPanelUrlGallanex5, 0)
        Me.Controls.SetChildIndex(Me.UsrPanelUrlGallanex6, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.numProbability, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProcessStage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProbability.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActualDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpenDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEstCloseDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecordManager.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.UsrPanelUrlGallanex5.ResumeLayout(False)
        Me.UsrPanelUrlGallanex5.PerformLayout()
        CType(Me.chkRemove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex6.ResumeLayout(False)
        Me.UsrPanelUrlGallanex6.PerformLayout()
        CType(Me.chkAttach.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents cboOppStatus As System.Windows.Forms.ComboBox
    Friend WithEvents numProbability As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboStage As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboProcess As System.Windows.Forms.ComboBox
    Friend WithEvents chkProcessStage As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProbability As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkStatus As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkActualDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOpenDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEstCloseDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents dtActualCloseDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtEstCloseDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtOpenDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkRecordManager As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cborecordmanager As System.Windows.Forms.ComboBox
    Friend WithEvents UsrPanelUrlGallanex4 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex5 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents txtContactToRemove As System.Windows.Forms.TextBox
    Friend WithEvents chkRemove As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UsrPanelUrlGallanex6 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents txtContactToAttach As System.Windows.Forms.TextBox
    Friend WithEvents chkAttach As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnSelectRemove As System.Windows.Forms.Button
    Friend WithEvents uiBtnSelectAttach As System.Windows.Forms.Button
End Class
