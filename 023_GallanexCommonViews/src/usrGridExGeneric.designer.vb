<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrGridExGeneric
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim GridEX_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrGridExGeneric))
        Me.pnlGridEx = New System.Windows.Forms.Panel
        Me.pnlAZ = New System.Windows.Forms.Panel
        Me.Z = New System.Windows.Forms.Label
        Me.J = New System.Windows.Forms.Label
        Me.Y = New System.Windows.Forms.Label
        Me.A = New System.Windows.Forms.Label
        Me.X = New System.Windows.Forms.Label
        Me.B = New System.Windows.Forms.Label
        Me.W = New System.Windows.Forms.Label
        Me.C = New System.Windows.Forms.Label
        Me.V = New System.Windows.Forms.Label
        Me.D = New System.Windows.Forms.Label
        Me.U = New System.Windows.Forms.Label
        Me.E = New System.Windows.Forms.Label
        Me.T = New System.Windows.Forms.Label
        Me.F = New System.Windows.Forms.Label
        Me.S = New System.Windows.Forms.Label
        Me.G = New System.Windows.Forms.Label
        Me.R = New System.Windows.Forms.Label
        Me.H = New System.Windows.Forms.Label
        Me.Q = New System.Windows.Forms.Label
        Me.I = New System.Windows.Forms.Label
        Me.P = New System.Windows.Forms.Label
        Me.K = New System.Windows.Forms.Label
        Me.O = New System.Windows.Forms.Label
        Me.L = New System.Windows.Forms.Label
        Me.N = New System.Windows.Forms.Label
        Me.M = New System.Windows.Forms.Label
        Me.GridEX = New Janus.Windows.GridEX.GridEX
        Me.pnlFind = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.lblEntityDisplayName = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.lblFilterCount = New System.Windows.Forms.Label
        Me.pnlCloseFilter = New System.Windows.Forms.Panel
        Me.btnCloseFilter = New DevExpress.XtraEditors.DropDownButton
        Me.pnlLeftLookup = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.uiBtnLookupAll = New Janus.Windows.EditControls.UIButton
        Me.uiBtnClear = New Janus.Windows.EditControls.UIButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.uibtnFind = New Janus.Windows.EditControls.UIButton
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlGridEx.SuspendLayout()
        Me.pnlAZ.SuspendLayout()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFind.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.pnlCloseFilter.SuspendLayout()
        Me.pnlLeftLookup.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlGridEx
        '
        Me.pnlGridEx.Controls.Add(Me.pnlAZ)
        Me.pnlGridEx.Controls.Add(Me.GridEX)
        Me.pnlGridEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGridEx.Location = New System.Drawing.Point(0, 34)
        Me.pnlGridEx.Name = "pnlGridEx"
        Me.pnlGridEx.Size = New System.Drawing.Size(1112, 522)
        Me.pnlGridEx.TabIndex = 4
        '
        'pnlAZ
        '
        Me.pnlAZ.BackColor = System.Drawing.Color.White
        Me.pnlAZ.Controls.Add(Me.Z)
        Me.pnlAZ.Controls.Add(Me.J)
        Me.pnlAZ.Controls.Add(Me.Y)
        Me.pnlAZ.Controls.Add(Me.A)
        Me.pnlAZ.Controls.Add(Me.X)
        Me.pnlAZ.Controls.Add(Me.B)
        Me.pnlAZ.Controls.Add(Me.W)
        Me.pnlAZ.Controls.Add(Me.C)
        Me.pnlAZ.Controls.Add(Me.V)
        Me.pnlAZ.Controls.Add(Me.D)
        Me.pnlAZ.Controls.Add(Me.U)
        Me.pnlAZ.Controls.Add(Me.E)
        Me.pnlAZ.Controls.Add(Me.T)
        Me.pnlAZ.Controls.Add(Me.F)
        Me.pnlAZ.Controls.Add(Me.S)
        Me.pnlAZ.Controls.Add(Me.G)
        Me.pnlAZ.Controls.Add(Me.R)
        Me.pnlAZ.Controls.Add(Me.H)
        Me.pnlAZ.Controls.Add(Me.Q)
        Me.pnlAZ.Controls.Add(Me.I)
        Me.pnlAZ.Controls.Add(Me.P)
        Me.pnlAZ.Controls.Add(Me.K)
        Me.pnlAZ.Controls.Add(Me.O)
        Me.pnlAZ.Controls.Add(Me.L)
        Me.pnlAZ.Controls.Add(Me.N)
        Me.pnlAZ.Controls.Add(Me.M)
        Me.pnlAZ.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlAZ.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAZ.Location = New System.Drawing.Point(1079, 0)
        Me.pnlAZ.Name = "pnlAZ"
        Me.pnlAZ.Size = New System.Drawing.Size(33, 522)
        Me.pnlAZ.TabIndex = 2
        Me.pnlAZ.Visible = False
        '
        'Z
        '
        Me.Z.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Z.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Z.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Z.Location = New System.Drawing.Point(2, 465)
        Me.Z.Name = "Z"
        Me.Z.Size = New System.Drawing.Size(26, 26)
        Me.Z.TabIndex = 26
        Me.Z.Text = "Z"
        Me.Z.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'J
        '
        Me.J.Cursor = System.Windows.Forms.Cursors.Hand
        Me.J.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.J.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.J.Location = New System.Drawing.Point(2, 177)
        Me.J.Name = "J"
        Me.J.Size = New System.Drawing.Size(26, 26)
        Me.J.TabIndex = 10
        Me.J.Text = "J"
        Me.J.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Y
        '
        Me.Y.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Y.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Y.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Y.Location = New System.Drawing.Point(2, 447)
        Me.Y.Name = "Y"
        Me.Y.Size = New System.Drawing.Size(26, 26)
        Me.Y.TabIndex = 25
        Me.Y.Text = "Y"
        Me.Y.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'A
        '
        Me.A.Cursor = System.Windows.Forms.Cursors.Hand
        Me.A.Font = New System.Drawing.Font("Arial", 18.0!)
        Me.A.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.A.Location = New System.Drawing.Point(2, 10)
        Me.A.Name = "A"
        Me.A.Size = New System.Drawing.Size(26, 16)
        Me.A.TabIndex = 1
        Me.A.Text = "A"
        Me.A.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'X
        '
        Me.X.Cursor = System.Windows.Forms.Cursors.Hand
        Me.X.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.X.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.X.Location = New System.Drawing.Point(2, 429)
        Me.X.Name = "X"
        Me.X.Size = New System.Drawing.Size(26, 26)
        Me.X.TabIndex = 24
        Me.X.Text = "X"
        Me.X.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'B
        '
        Me.B.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.B.Location = New System.Drawing.Point(2, 31)
        Me.B.Name = "B"
        Me.B.Size = New System.Drawing.Size(26, 26)
        Me.B.TabIndex = 2
        Me.B.Text = "B"
        Me.B.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'W
        '
        Me.W.Cursor = System.Windows.Forms.Cursors.Hand
        Me.W.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.W.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.W.Location = New System.Drawing.Point(2, 411)
        Me.W.Name = "W"
        Me.W.Size = New System.Drawing.Size(26, 26)
        Me.W.TabIndex = 23
        Me.W.Text = "W"
        Me.W.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'C
        '
        Me.C.Cursor = System.Windows.Forms.Cursors.Hand
        Me.C.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.C.Location = New System.Drawing.Point(2, 49)
        Me.C.Name = "C"
        Me.C.Size = New System.Drawing.Size(26, 26)
        Me.C.TabIndex = 3
        Me.C.Text = "C"
        Me.C.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'V
        '
        Me.V.Cursor = System.Windows.Forms.Cursors.Hand
        Me.V.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.V.Location = New System.Drawing.Point(2, 393)
        Me.V.Name = "V"
        Me.V.Size = New System.Drawing.Size(26, 26)
        Me.V.TabIndex = 22
        Me.V.Text = "V"
        Me.V.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'D
        '
        Me.D.Cursor = System.Windows.Forms.Cursors.Hand
        Me.D.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.D.Location = New System.Drawing.Point(2, 69)
        Me.D.Name = "D"
        Me.D.Size = New System.Drawing.Size(26, 26)
        Me.D.TabIndex = 4
        Me.D.Text = "D"
        Me.D.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'U
        '
        Me.U.Cursor = System.Windows.Forms.Cursors.Hand
        Me.U.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.U.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.U.Location = New System.Drawing.Point(2, 375)
        Me.U.Name = "U"
        Me.U.Size = New System.Drawing.Size(26, 26)
        Me.U.TabIndex = 21
        Me.U.Text = "U"
        Me.U.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'E
        '
        Me.E.Cursor = System.Windows.Forms.Cursors.Hand
        Me.E.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.E.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.E.Location = New System.Drawing.Point(2, 87)
        Me.E.Name = "E"
        Me.E.Size = New System.Drawing.Size(26, 26)
        Me.E.TabIndex = 5
        Me.E.Text = "E"
        Me.E.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'T
        '
        Me.T.Cursor = System.Windows.Forms.Cursors.Hand
        Me.T.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.T.Location = New System.Drawing.Point(2, 357)
        Me.T.Name = "T"
        Me.T.Size = New System.Drawing.Size(26, 26)
        Me.T.TabIndex = 20
        Me.T.Text = "T"
        Me.T.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'F
        '
        Me.F.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.F.Location = New System.Drawing.Point(2, 105)
        Me.F.Name = "F"
        Me.F.Size = New System.Drawing.Size(26, 26)
        Me.F.TabIndex = 6
        Me.F.Text = "F"
        Me.F.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'S
        '
        Me.S.Cursor = System.Windows.Forms.Cursors.Hand
        Me.S.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.S.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.S.Location = New System.Drawing.Point(2, 339)
        Me.S.Name = "S"
        Me.S.Size = New System.Drawing.Size(26, 26)
        Me.S.TabIndex = 19
        Me.S.Text = "S"
        Me.S.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'G
        '
        Me.G.Cursor = System.Windows.Forms.Cursors.Hand
        Me.G.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.G.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.G.Location = New System.Drawing.Point(2, 123)
        Me.G.Name = "G"
        Me.G.Size = New System.Drawing.Size(26, 26)
        Me.G.TabIndex = 7
        Me.G.Text = "G"
        Me.G.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'R
        '
        Me.R.Cursor = System.Windows.Forms.Cursors.Hand
        Me.R.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.R.Location = New System.Drawing.Point(2, 321)
        Me.R.Name = "R"
        Me.R.Size = New System.Drawing.Size(26, 26)
        Me.R.TabIndex = 18
        Me.R.Text = "R"
        Me.R.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'H
        '
        Me.H.Cursor = System.Windows.Forms.Cursors.Hand
        Me.H.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.H.Location = New System.Drawing.Point(2, 141)
        Me.H.Name = "H"
        Me.H.Size = New System.Drawing.Size(26, 26)
        Me.H.TabIndex = 8
        Me.H.Text = "H"
        Me.H.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Q
        '
        Me.Q.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Q.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Q.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Q.Location = New System.Drawing.Point(2, 303)
        Me.Q.Name = "Q"
        Me.Q.Size = New System.Drawing.Size(26, 26)
        Me.Q.TabIndex = 17
        Me.Q.Text = "Q"
        Me.Q.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'I
        '
        Me.I.Cursor = System.Windows.Forms.Cursors.Hand
        Me.I.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.I.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.I.Location = New System.Drawing.Point(2, 159)
        Me.I.Name = "I"
        Me.I.Size = New System.Drawing.Size(26, 26)
        Me.I.TabIndex = 9
        Me.I.Text = "I"
        Me.I.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'P
        '
        Me.P.Cursor = System.Windows.Forms.Cursors.Hand
        Me.P.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.P.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.P.Location = New System.Drawing.Point(2, 285)
        Me.P.Name = "P"
        Me.P.Size = New System.Drawing.Size(26, 26)
        Me.P.TabIndex = 16
        Me.P.Text = "P"
        Me.P.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'K
        '
        Me.K.Cursor = System.Windows.Forms.Cursors.Hand
        Me.K.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.K.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.K.Location = New System.Drawing.Point(2, 195)
        Me.K.Name = "K"
        Me.K.Size = New System.Drawing.Size(26, 26)
        Me.K.TabIndex = 11
        Me.K.Text = "K"
        Me.K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'O
        '
        Me.O.Cursor = System.Windows.Forms.Cursors.Hand
        Me.O.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.O.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.O.Location = New System.Drawing.Point(2, 267)
        Me.O.Name = "O"
        Me.O.Size = New System.Drawing.Size(26, 26)
        Me.O.TabIndex = 15
        Me.O.Text = "O"
        Me.O.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'L
        '
        Me.L.Cursor = System.Windows.Forms.Cursors.Hand
        Me.L.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.L.Location = New System.Drawing.Point(2, 213)
        Me.L.Name = "L"
        Me.L.Size = New System.Drawing.Size(26, 26)
        Me.L.TabIndex = 12
        Me.L.Text = "L"
        Me.L.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'N
        '
        Me.N.Cursor = System.Windows.Forms.Cursors.Hand
        Me.N.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.N.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.N.Location = New System.Drawing.Point(2, 249)
        Me.N.Name = "N"
        Me.N.Size = New System.Drawing.Size(26, 26)
        Me.N.TabIndex = 14
        Me.N.Text = "N"
        Me.N.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'M
        '
        Me.M.Cursor = System.Windows.Forms.Cursors.Hand
        Me.M.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.M.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.M.Location = New System.Drawing.Point(2, 231)
        Me.M.Name = "M"
        Me.M.Size = New System.Drawing.Size(26, 26)
        Me.M.TabIndex = 13
        Me.M.Text = "M"
        Me.M.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GridEX
        '
        Me.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX.AutomaticSort = False
        Me.GridEX.BackColor = System.Drawing.Color.White
        Me.GridEX.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Click" & _
            " here to add grouping</GroupByBoxInfo></LocalizableData>"
        Me.GridEX.ColumnAutoResize = True
        GridEX_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.GridEX.DesignTimeLayout = GridEX_DesignTimeLayout
        Me.GridEX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.AddNewRecord
        Me.GridEX.FilterRowFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.GridEX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.GridEX.GroupByBoxVisible = False
        Me.GridEX.GroupRowFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.GridEX.GroupRowFormatStyle.BackColorGradient = System.Drawing.SystemColors.Info
        Me.GridEX.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.Contains
        Me.GridEX.Location = New System.Drawing.Point(0, 0)
        Me.GridEX.Name = "GridEX"
        Me.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX.Size = New System.Drawing.Size(1112, 522)
        Me.GridEX.TabIndex = 1
        Me.GridEX.ThemedAreas = CType(1015, Janus.Windows.GridEX.ThemedArea)
        Me.GridEX.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        '
        'pnlFind
        '
        Me.pnlFind.Controls.Add(Me.Panel2)
        Me.pnlFind.Controls.Add(Me.pnlCloseFilter)
        Me.pnlFind.Controls.Add(Me.pnlLeftLookup)
        Me.pnlFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFind.Location = New System.Drawing.Point(0, 0)
        Me.pnlFind.Name = "pnlFind"
        Me.pnlFind.Size = New System.Drawing.Size(1112, 34)
        Me.pnlFind.TabIndex = 3
        Me.pnlFind.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Info
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(451, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(628, 34)
        Me.Panel2.TabIndex = 15
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Controls.Add(Me.lblEntityDisplayName)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(347, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(281, 34)
        Me.Panel5.TabIndex = 15
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 33)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(281, 1)
        Me.Panel6.TabIndex = 14
        '
        'lblEntityDisplayName
        '
        Me.lblEntityDisplayName.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblEntityDisplayName.BackColor = System.Drawing.Color.Transparent
        Me.lblEntityDisplayName.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntityDisplayName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEntityDisplayName.Location = New System.Drawing.Point(-48, 7)
        Me.lblEntityDisplayName.Name = "lblEntityDisplayName"
        Me.lblEntityDisplayName.Size = New System.Drawing.Size(316, 26)
        Me.lblEntityDisplayName.TabIndex = 8
        Me.lblEntityDisplayName.Text = "lblEntity"
        Me.lblEntityDisplayName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Transparent
        Me.Panel10.Controls.Add(Me.Panel15)
        Me.Panel10.Controls.Add(Me.lblFilterCount)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(347, 34)
        Me.Panel10.TabIndex = 14
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel15.Location = New System.Drawing.Point(0, 33)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(347, 1)
        Me.Panel15.TabIndex = 14
        '
        'lblFilterCount
        '
        Me.lblFilterCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFilterCount.BackColor = System.Drawing.Color.Transparent
        Me.lblFilterCount.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilterCount.Location = New System.Drawing.Point(114, 8)
        Me.lblFilterCount.Name = "lblFilterCount"
        Me.lblFilterCount.Size = New System.Drawing.Size(230, 22)
        Me.lblFilterCount.TabIndex = 13
        Me.lblFilterCount.Tag = ""
        Me.lblFilterCount.Text = "lblFilterCount      "
        Me.lblFilterCount.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblFilterCount.Visible = False
        '
        'pnlCloseFilter
        '
        Me.pnlCloseFilter.BackColor = System.Drawing.SystemColors.Info
        Me.pnlCloseFilter.Controls.Add(Me.btnCloseFilter)
        Me.pnlCloseFilter.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlCloseFilter.Location = New System.Drawing.Point(1079, 0)
        Me.pnlCloseFilter.Name = "pnlCloseFilter"
        Me.pnlCloseFilter.Size = New System.Drawing.Size(33, 34)
        Me.pnlCloseFilter.TabIndex = 14
        '
        'btnCloseFilter
        '
        Me.btnCloseFilter.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCloseFilter.Appearance.Options.UseFont = True
        Me.btnCloseFilter.DropDownArrowStyle = CType(2, DevExpress.XtraEditors.DropDownArrowStyle)
        Me.btnCloseFilter.ImageOptions.ImageIndex = 1
        Me.btnCloseFilter.Location = New System.Drawing.Point(4, 5)
        Me.btnCloseFilter.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnCloseFilter.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCloseFilter.Name = "btnCloseFilter"
        Me.btnCloseFilter.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnCloseFilter.Size = New System.Drawing.Size(24, 24)
        Me.btnCloseFilter.TabIndex = 5
        Me.btnCloseFilter.Text = "X"
        '
        'pnlLeftLookup
        '
        Me.pnlLeftLookup.BackColor = System.Drawing.SystemColors.Info
        Me.pnlLeftLookup.Controls.Add(Me.Panel3)
        Me.pnlLeftLookup.Controls.Add(Me.Panel9)
        Me.pnlLeftLookup.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeftLookup.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeftLookup.Name = "pnlLeftLookup"
        Me.pnlLeftLookup.Size = New System.Drawing.Size(451, 34)
        Me.pnlLeftLookup.TabIndex = 10
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.uiBtnLookupAll)
        Me.Panel3.Controls.Add(Me.uiBtnClear)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.uibtnFind)
        Me.Panel3.Controls.Add(Me.TextBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(35, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(416, 34)
        Me.Panel3.TabIndex = 15
        '
        'uiBtnLookupAll
        '
        Me.uiBtnLookupAll.Location = New System.Drawing.Point(339, 9)
        Me.uiBtnLookupAll.Name = "uiBtnLookupAll"
        Me.uiBtnLookupAll.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnLookupAll.Size = New System.Drawing.Size(68, 20)
        Me.uiBtnLookupAll.TabIndex = 15
        Me.uiBtnLookupAll.Text = "Lookup All"
        '
        'uiBtnClear
        '
        Me.uiBtnClear.Location = New System.Drawing.Point(242, 8)
        Me.uiBtnClear.Name = "uiBtnClear"
        Me.uiBtnClear.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnClear.Size = New System.Drawing.Size(91, 20)
        Me.uiBtnClear.TabIndex = 5
        Me.uiBtnClear.Text = "Clear Highlights"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 33)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(416, 1)
        Me.Panel4.TabIndex = 14
        '
        'uibtnFind
        '
        Me.uibtnFind.Location = New System.Drawing.Point(134, 8)
        Me.uibtnFind.Name = "uibtnFind"
        Me.uibtnFind.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uibtnFind.Size = New System.Drawing.Size(102, 20)
        Me.uibtnFind.TabIndex = 4
        Me.uibtnFind.Text = "Find and Highlight"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Transparent
        Me.Panel9.Controls.Add(Me.Panel1)
        Me.Panel9.Controls.Add(Me.Label2)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(35, 34)
        Me.Panel9.TabIndex = 11
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(35, 1)
        Me.Panel1.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.ImageKey = "tb_Find.png"
        Me.Label2.ImageList = Me.ImageList1
        Me.Label2.Location = New System.Drawing.Point(10, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "         "
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "tb_Find.png")
        '
        'usrGridExGeneric
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlGridEx)
        Me.Controls.Add(Me.pnlFind)
        Me.Name = "usrGridExGeneric"
        Me.Size = New System.Drawing.Size(1112, 556)
        Me.pnlGridEx.ResumeLayout(False)
        Me.pnlAZ.ResumeLayout(False)
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFind.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.pnlCloseFilter.ResumeLayout(False)
        Me.pnlLeftLookup.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GridEX As Janus.Windows.GridEX.GridEX
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlAZ As System.Windows.Forms.Panel
    Friend WithEvents Z As System.Windows.Forms.Label
    Friend WithEvents J As System.Windows.Forms.Label
    Friend WithEvents Y As System.Windows.Forms.Label
    Friend WithEvents A As System.Windows.Forms.Label
    Friend WithEvents X As System.Windows.Forms.Label
    Friend WithEvents B As System.Windows.Forms.Label
    Friend WithEvents W As System.Windows.Forms.Label
    Friend WithEvents C As System.Windows.Forms.Label
    Friend WithEvents V As System.Windows.Forms.Label
    Friend WithEvents D As System.Windows.Forms.Label
    Friend WithEvents U As System.Windows.Forms.Label
    Friend WithEvents E As System.Windows.Forms.Label
    Friend WithEvents T As System.Windows.Forms.Label
    Friend WithEvents F As System.Windows.Forms.Label
    Friend WithEvents S As System.Windows.Forms.Label
    Friend WithEvents G As System.Windows.Forms.Label
    Friend WithEvents R As System.Windows.Forms.Label
    Friend WithEvents H As System.Windows.Forms.Label
    Friend WithEvents Q As System.Windows.Forms.Label
    Friend WithEvents I As System.Windows.Forms.Label
    Friend WithEvents P As System.Windows.Forms.Label
    Friend WithEvents K As System.Windows.Forms.Label
    Friend WithEvents O As System.Windows.Forms.Label
    Friend WithEvents L As System.Windows.Forms.Label
    Friend WithEvents N As System.Windows.Forms.Label
    Friend WithEvents M As System.Windows.Forms.Label
    Friend WithEvents pnlGridEx As System.Windows.Forms.Panel
    Friend WithEvents pnlFind As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblEntityDisplayName As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents lblFilterCount As System.Windows.Forms.Label
    Friend WithEvents pnlCloseFilter As System.Windows.Forms.Panel
    Friend WithEvents btnCloseFilter As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents pnlLeftLookup As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnClear As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents uibtnFind As Janus.Windows.EditControls.UIButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uiBtnLookupAll As Janus.Windows.EditControls.UIButton

End Class
