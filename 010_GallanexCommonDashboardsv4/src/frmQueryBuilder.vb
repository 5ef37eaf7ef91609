''' <summary>
''' The chart designer's query window (written from its caller, frmDashboardDesignerChartControl's Advanced button,
''' as no folder holds it): the dashboard's SQL statement (with a where clause, when one is given) edited as text
''' over the database's connection; OK gives the edited statement back as SQLQueryString.
''' </summary>
Public Class frmQueryBuilder
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtSQL As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button

    Private ReadOnly ConnectionString As String

    Public Sub New(ByVal ConnectionString As String, ByVal SQLSelectStatment As String, ByVal SQLSelectWhereClause As String)
        InitializeComponent()
        Me.ConnectionString = ConnectionString
        txtSQL.Text = (SQLSelectStatment & " " & SQLSelectWhereClause).Trim
    End Sub

    Private Sub InitializeComponent()
        Me.txtSQL = New System.Windows.Forms.TextBox()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.txtSQL.Multiline = True
        Me.txtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSQL.Location = New System.Drawing.Point(12, 12)
        Me.txtSQL.Size = New System.Drawing.Size(560, 300)
        Me.txtSQL.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtSQL.Name = "txtSQL"
        Me.uiBtnOK.Location = New System.Drawing.Point(416, 322)
        Me.uiBtnOK.Size = New System.Drawing.Size(75, 25)
        Me.uiBtnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnCancel.Location = New System.Drawing.Point(497, 322)
        Me.uiBtnCancel.Size = New System.Drawing.Size(75, 25)
        Me.uiBtnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtSQL, Me.uiBtnOK, Me.uiBtnCancel})
        Me.AcceptButton = Me.uiBtnOK
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(584, 359)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmQueryBuilder"
        Me.Text = "Query"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>The statement as edited.</summary>
    Public ReadOnly Property SQLQueryString As String
        Get
            Return txtSQL.Text
        End Get
    End Property
End Class
