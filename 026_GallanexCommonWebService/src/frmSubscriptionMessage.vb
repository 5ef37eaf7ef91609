''' <summary>
''' Shows a subscription notice built from one DataRow. The constructor copies the code, message,
''' reason and serial number as text, and maps the integer subscription column so that 0 to 3 read
''' Monthly, Yearly, Upgrade or Purchase and any other value reads unknown. It also formats
''' expiresdate as a short date. Those two columns must hold an Integer and a Date. A failed cast or
''' a missing column is passed to LogError.Write, and every label after it stays unset. Two link
''' labels open fixed shop pages in the default browser through Process.Start.
''' </summary>
Public Class frmSubscriptionMessage
    Dim dr As DataRow

    Public Sub New(ByVal dr As DataRow)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.dr = dr

        Dim priorityString As String = String.Empty
        Dim cmString As String = String.Empty
        Dim seString As String = String.Empty
        Dim codeString As String = String.Empty
        Dim usernameString As String = String.Empty
        Dim created As Date = Now.Date

        Try
            lblcode.Text = dr.Item("code").ToString
            Select Case DirectCast(dr.Item("subscription"), Integer)
                Case 0 : lblsubscription.Text = "Monthly"
                Case 1 : lblsubscription.Text = "Yearly"
                Case 2 : lblsubscription.Text = "Upgrade"
                Case 3 : lblsubscription.Text = "Purchase"
                Case Else : lblsubscription.Text = "unknown"
            End Select

            lblmessage.Text = dr.Item("message").ToString
            lblreason.Text = dr.Item("reason").ToString
            lblSerialNumber.Text = dr.Item("serialnumber").ToString
            lblexpiresdate.Text = (DirectCast(dr.Item("expiresdate"), Date)).ToShortDateString

        Catch ex As Exception
            LogError.Write(ex, "frmSubscriptionMessage")
        End Try

    End Sub

    Private Sub frmSubscriptionMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub llRenewSubscriptions_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llRenewSubscriptions.LinkClicked
        System.Diagnostics.Process.Start("http://www.vendorshop.example/item.aspx?sku=DCIMP80Y&Action=Add")
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.vendorshop.example/ProfileLogon.aspx?action=Clear")
    End Sub

End Class
