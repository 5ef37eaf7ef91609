' Hosts a usrQueryBuilder control that fills the form. The control is built from the connection
' string, query and layout given to the constructor, and the form exposes the control's query text
' and layout as properties. If building the control throws, the error is shown in a message box
' and the form still opens. In that case the passed query and layout are kept, so callers still
' read back what they supplied.
Imports System.Windows.Forms

Public Class frmQueryBuilder

    Private _SQLQueryString As String
    Private _SQLQueryLayout As String
    Private CurrentConnectionString As String

    ''' <summary>
    ''' Stays Nothing when construction fails; both properties test it to choose where to read and
    ''' write.
    ''' </summary>
    Private usrQueryBuilder As usrQueryBuilder

    ''' <summary>
    ''' Reads and writes go to the hosted control; if it could not be created in New, they go to
    ''' the fields above.
    ''' </summary>
    Public Property SQLQueryString() As String
        Get
            If usrQueryBuilder Is Nothing Then Return _SQLQueryString
            Return usrQueryBuilder.SQLQueryString
        End Get
        Set(ByVal value As String)
            If usrQueryBuilder Is Nothing Then
                _SQLQueryString = value
            Else
                usrQueryBuilder.SQLQueryString = value
            End If
        End Set
    End Property

    Public Property SQLQueryLayout() As String
        Get
            If usrQueryBuilder Is Nothing Then Return _SQLQueryLayout
            Return usrQueryBuilder.SQLQueryLayout
        End Get
        Set(ByVal value As String)
            If usrQueryBuilder Is Nothing Then
                _SQLQueryLayout = value
            Else
                usrQueryBuilder.SQLQueryLayout = value
            End If
        End Set
    End Property

    Public Sub New(ByVal ConnectionString As String, _
                   ByVal QueryString As String, _
                   ByVal QueryLayout As String)
        InitializeComponent()

        Try
            usrQueryBuilder = New usrQueryBuilder(ConnectionString, QueryString, QueryLayout)
            usrQueryBuilder.Dock = DockStyle.Fill
            Me.Controls.Add(usrQueryBuilder)
            usrQueryBuilder.Visible = True
            ' Brought to the front so it draws over any controls the designer placed on the form.
            usrQueryBuilder.BringToFront()

        Catch ex As Exception
            ' Reset in case the failure came after the assignment, for example from Controls.Add,
            ' so the properties fall back to the fields.
            usrQueryBuilder = Nothing
            _SQLQueryString = QueryString
            _SQLQueryLayout = QueryLayout
            MessageBox.Show(ex.Message, "usrQueryBuilder", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
