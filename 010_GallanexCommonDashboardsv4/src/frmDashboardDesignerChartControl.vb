' Lets the user edit a chart query as three parts: a select statement, a where clause and a table
' name, each held directly in a text box. The constructor fills the boxes from its arguments. The
' Advanced button opens a query builder on the framework's CurrentACTOLEDB2, seeded with the
' current statement, and replaces the statement only on OK.
Imports Act.Framework
Imports Gallanex.Common.Reporting

Public Class frmDashboardDesignerChartControl

    Dim HostFramework As ActFramework

    ''' <summary>
    ''' Reads and writes go straight to the text box, so the value is whatever the user has typed.
    ''' </summary>
    Public Property SQLSelectStatment() As String
        Get
            Return txtSelect.Text
        End Get
        Set(ByVal value As String)
            txtSelect.Text = value
        End Set
    End Property
    Public Property SQLSelectWhereClause() As String
        Get
            Return txtSelectWhereClause.Text
        End Get
        Set(ByVal value As String)
            txtSelectWhereClause.Text = value
        End Set
    End Property
    Public Property SQLSelectTableName() As String
        Get
            Return txtSQLTablename.Text
        End Get
        Set(ByVal value As String)
            txtSQLTablename.Text = value
        End Set
    End Property


    Public Sub New(ByVal HostFramework As ActFramework, _
    ByVal SQLSelectStatment As String, ByVal SQLSelectWhereClause As String, _
    ByVal SQLSelectTableName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework

        Me.SQLSelectStatment = SQLSelectStatment
        Me.SQLSelectWhereClause = SQLSelectWhereClause
        Me.SQLSelectTableName = SQLSelectTableName


    End Sub


    Private Sub uiBtnAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdvanced.Click
        Dim frm As New frmQueryBuilder(HostFramework.CurrentACTOLEDB2, Me.SQLSelectStatment, "")
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.SQLSelectStatment = frm.SQLQueryString
        End If

    End Sub
End Class
