' A dialog that collects a dashboard name, a database connection string and a SQL query, lets the
' user run the query, and hands the values back through read-only properties. The longer
' constructor pre-fills the text boxes and locks the name. The shorter one leaves the form empty.
' The connection string can be typed or taken from a separate connection dialog. OK copies the box
' into the stored field before closing. Running the query fills the two axis lists with the column
' names of the result.
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.UI
Imports Act.Framework

Public Class frmSelectExternalSQL


    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private CurrentEntitytName As String
    Private DisplayOnlyCustomTables As Boolean = True
    Private Imagename As String
    Private isCustomTable As Boolean
    Private EntityDashboardMode As ComponentStyle
    ''' <summary>
    ''' Stays empty until the connection dialog returns OK or the OK button copies the text box, so
    ''' GetConnectionString can differ from the visible text before OK.
    ''' </summary>
    Private ConnectionString As String = String.Empty

    Public ReadOnly Property GetConnectionString() As String

        Get
            Return ConnectionString
        End Get
    End Property

    Public ReadOnly Property GetSQLString() As String
        Get
            Return txtSQLString.Text
        End Get
    End Property

    Public ReadOnly Property GetTableName() As String
        Get
            ' The entity name from the constructor, used by the OK handler to build the layout
            ' folder path.
            Return CurrentEntitytName
        End Get
    End Property

    Public ReadOnly Property GetDashboardName() As String
        Get
            Return txtDashboardName.Text
        End Get
    End Property
    
    ''' <summary>
    ''' Constructor for an existing dashboard. The connection string only fills the text box, and
    ''' the stored field stays empty until OK. The name box is made read-only, so the name cannot
    ''' change from the value passed in.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                   ByVal CurrentEntitytName As String, ByVal DisplayOnlyCustomTables As Boolean, ByVal Imagename As String, _
                   ByVal EntityDashboardMode As ComponentStyle, ByVal DashboardName As String, ByVal ConnectionString As String, ByVal SQLString As String)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.CurrentEntitytName = CurrentEntitytName
        Me.DisplayOnlyCustomTables = DisplayOnlyCustomTables
        ' Upper-cased once here. A Nothing argument throws at this call.
        Me.Imagename = Imagename.ToUpper
        Me.EntityDashboardMode = EntityDashboardMode

        Me.txtDashboardName.Text = DashboardName
        Me.txtConnectionString.Text = ConnectionString
        Me.txtSQLString.Text = SQLString
        Me.txtDashboardName.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Constructor for a new dashboard. The text boxes keep their designer values and the name box
    ''' stays editable.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                  ByVal CurrentEntitytName As String, ByVal DisplayOnlyCustomTables As Boolean, ByVal Imagename As String, _
                  ByVal EntityDashboardMode As ComponentStyle)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.CurrentEntitytName = CurrentEntitytName
        Me.DisplayOnlyCustomTables = DisplayOnlyCustomTables
        Me.Imagename = Imagename.ToUpper
        Me.EntityDashboardMode = EntityDashboardMode


    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' Without a host application the duplicate-layout check is skipped and OK always closes
        ' the dialog.
        If Not HostApplication Is Nothing Then
            '' Check for a unique name
            If IO.Directory.Exists(HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString _
                                   & "\Gallanex\Toolkit\_Dashboard Layouts\" & Me.GetTableName.ToLower & "\" & Me.GetDashboardName) Then
                ' Only No keeps the dialog open. Yes goes on and reuses the existing layout
                ' folder. No is the default button, so Enter does not overwrite. The folder is the
                ' workgroup path, then "\Gallanex\Toolkit\_Dashboard Layouts\", then the
                ' lower-cased table name and the dashboard name as typed, e.g. "...\_Dashboard
                ' Layouts\contacts\Sales".
                If MessageBox.Show("Layout already exists. Click OK to use this layout.", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
        End If

        ' Read from the box so that typed edits made after the connection dialog win over its
        ' result.
        ConnectionString = txtConnectionString.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOpenConnectForm.Click
        Dim OpenConnect As New MSSQLConnectionForm

        If OpenConnect.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Stored in both the field and the box. If the dialog is cancelled, neither changes.
            ConnectionString = OpenConnect.ConnectionString
            txtConnectionString.Text = ConnectionString
        End If

    End Sub

    Private Sub uiBtnRunQuery_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRunQuery.Click
        Try
            Dim dtTest As DataTable = Nothing

            ' The query runs against the typed connection string, with "EXTERNALSQL" passed as a
            ' fixed argument. Any exception, including a Nothing result, ends in the error box
            ' below.
            dtTest = Gallanex.Common.Data.SQL.GetDashboardSQLExternal(txtConnectionString.Text, "EXTERNALSQL", txtSQLString.Text)

            ' Only a table with neither rows nor columns counts as a failure. A query that returns
            ' columns but no rows still fills the lists.
            If dtTest.Rows.Count = 0 And dtTest.Columns.Count = 0 Then
                MessageBox.Show("Test failed.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                ' Cleared first so that columns from an earlier run do not linger. Both lists get
                ' the same names in result column order.
                cboArgumentX.Items.Clear()
                cboArgumentY.Items.Clear()
                For Each col As DataColumn In dtTest.Columns
                    cboArgumentX.Items.Add(col.ColumnName)
                    cboArgumentY.Items.Add(col.ColumnName)
                Next

                cboArgumentX.Enabled = True
                cboArgumentY.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "uiBtnRunQuery", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub uiBtnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTest.Click
        Try
            Dim dtTest As DataTable = Nothing
            dtTest = Gallanex.Common.Data.SQL.GetDashboardSQLExternal(txtConnectionString.Text, "EXTERNALSQL", txtSQLString.Text)

            ' The count is formatted with "n0", e.g. 1234 rows show as "1,234" under an English
            ' culture. An empty result still reports a pass with 0 records.
            MessageBox.Show("Test passed returning " + dtTest.Rows.Count.ToString("n0") & " records.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "uiBtnTest", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
