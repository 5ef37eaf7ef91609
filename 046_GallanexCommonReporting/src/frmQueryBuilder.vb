Imports System.Windows.Forms

Public Class frmQueryBuilder

    Private _SQLQueryString As String
    Private _SQLQueryLayout As String
    Private CurrentConnectionString As String

    Private usrQueryBuilder As usrQueryBuilder

    ''' <summary>
    ''' Reads and writes go to the hosted control, not to the fields above, so the control must have
    ''' been created in New.
    ''' </summary>
    Public Property SQLQueryString() As String
        Get
            Return usrQueryBuilder.SQLQueryString
        End Get
        Set(ByVal value As String)
            usrQueryBuilder.SQLQueryString = value
        End Set
    End Property

    Public Property SQLQueryLayout() As String
        Get
            Return usrQueryBuilder.SQLQueryLayout
        End Get
        Set(ByVal value As String)
            usrQueryBuilder.SQLQueryLayout = value
        End Set
    End Property

    Public Sub New(ByVal ConnectionString As String, _
                   ByVal QueryString As String, _
                   ByVal QueryLayout As String)
        InitializeComponent()

        ' A failure here is only shown in a message box; the form still opens, without the
        ' builder.
        Try
            usrQueryBuilder = New usrQueryBuilder(ConnectionString, QueryString, QueryLayout)
            usrQueryBuilder.Dock = DockStyle.Fill
            Me.Controls.Add(usrQueryBuilder)
            usrQueryBuilder.Visible = True
            ' Moved to the front of the z-order so it docks last and fills the space above the
            ' bottom panel.
            usrQueryBuilder.BringToFront()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "usrQueryBuilder", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
