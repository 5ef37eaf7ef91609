Partial Class ContactByType

    Private WithEvents DataGridView1 As New DataGridView
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CascadingPanel))
        Me.SuspendLayout()
        '
        ' DataGridView1
        '

        DataGridView1.AutoGenerateColumns = False
        DataGridView1.Columns.Clear()

        Dim Column1 As New DataGridViewLinkColumn
        Column1.HeaderText = "Contact"
        Column1.Name = "Contact"
        Column1.DataPropertyName = "fullname"
        DataGridView1.Columns.Add(Column1)

        Dim Column2 As New DataGridViewLinkColumn
        Column2.HeaderText = "Company"
        Column2.Name = "Company"
        Column2.DataPropertyName = "company"
        DataGridView1.Columns.Add(Column2)

        Dim Column0 As New DataGridViewColumn
        Column0.CellTemplate = New DataGridViewTextBoxCell
        Column0.HeaderText = "email"
        Column0.Name = "email"
        Column0.DataPropertyName = "email"
        DataGridView1.Columns.Add(Column0)

        Dim Column5 As New DataGridViewColumn
        Column5.CellTemplate = New DataGridViewTextBoxCell
        Column5.HeaderText = "CompanyID"
        Column5.Name = "CompanyID"
        Column5.DataPropertyName = "CompanyID"
        DataGridView1.Columns.Add(Column5)

        Dim Column6 As New DataGridViewColumn
        Column6.CellTemplate = New DataGridViewTextBoxCell
        Column6.HeaderText = "ContactID"
        Column6.Name = "ContactID"
        Column6.DataPropertyName = "ContactID"
        DataGridView1.Columns.Add(Column6)

        Dim Column3 As New DataGridViewColumn
        Column3.CellTemplate = New DataGridViewTextBoxCell
        Column3.HeaderText = "field 1"
        Column3.Name = "field1"
        Column3.DataPropertyName = "field1"
        DataGridView1.Columns.Add(Column3)

        Dim Column4 As New DataGridViewColumn
        Column4.CellTemplate = New DataGridViewTextBoxCell
        Column4.HeaderText = "field 2"
        Column4.Name = "field2"
        Column4.DataPropertyName = "field2"
        DataGridView1.Columns.Add(Column4)

        Dim Column7 As New DataGridViewColumn
        Column7.CellTemplate = New DataGridViewTextBoxCell
        Column7.HeaderText = "field 3"
        Column7.Name = "field3"
        Column7.DataPropertyName = "field3"
        DataGridView1.Columns.Add(Column7)

        DataGridView1.Columns(0).Width = 100
        DataGridView1.Columns(1).Width = 100
        DataGridView1.Columns(2).Width = 100

        DataGridView1.Dock = DockStyle.Fill
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DataGridView1.AutoSize = True
        DataGridView1.RowHeadersVisible = False
        DataGridView1.BorderStyle = BorderStyle.None
        DataGridView1.BackgroundColor = Color.White
        BorderStyle = BorderStyle.None
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.ClearSelection()
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "ContactByType"
        Me.Size = New System.Drawing.Size(550, 150)
        Me.ResumeLayout(False)

    End Sub

End Class
