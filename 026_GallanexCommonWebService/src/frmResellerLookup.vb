' Lets the user pick a reseller from a list in a grid and returns that reseller's email. The list
' comes from the Registration service object passed in. The constructor stores the service and a
' fallback email, and Load fills the grid. OK, Cancel or a double-click then sets DialogResult and
' closes the form. The caller reads the email property after the form closes.
Imports Re = Gallanex.Common.WebService.Registration
Imports System.Web.Services
Imports System.Data


Public Class frmResellerLookup

    Private Registration As Registration
    Private _email As String


    ''' <summary>
    ''' Load calls the service object without checking it for null.
    ''' </summary>
    Public Sub New(ByVal Registration As Registration, ByVal email As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Registration = Registration
        ' This goes through the property setter, so only _email changes, and a selected grid row
        ' still takes priority when the email is read.
        Me.email = email
    End Sub

    Public Property email As String
        Get
            ' Reads the "email" column of the first selected grid row, or _email when no row
            ' is selected.
            If GridEX_resellers.SelectedItems.Count = 0 Then Return _email
            Return GridEX_resellers.SelectedItems(0).GetRow.DataRow("email")
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property

    Private Sub frmResellerLookup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the fetch or the binding fails, the error message is shown and the form stays open.
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim ds As DataSet = Nothing
            ds = Registration.getResellersTop("YOUR_SERVICE_PASSWORD")
            GridEX_resellers.SetDataBinding(ds.Tables(0), "")
            Cursor.Current = Cursors.Default
            ' This puts the grid on the first returned row once it is bound.
            GridEX_resellers.Row = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub GridEX_resellers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_resellers.Click
        ' Clicking anywhere in the grid turns on OK.
        btnOK.Enabled = True
    End Sub

    ''' <summary>
    ''' A double-click selects the row and confirms in one step, the same as pressing OK.
    ''' </summary>
    Private Sub GridEX_resellers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_resellers.DoubleClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
