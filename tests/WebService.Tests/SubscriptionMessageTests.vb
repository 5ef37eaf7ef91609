Imports Gallanex.Common.WebService
Imports Xunit

''' <summary>
''' The subscription message the registration check shows, filled from the service's subscription row.
''' </summary>
Public Class SubscriptionMessageTests

    Private Shared Function SubscriptionRow(expires As Object) As DataRow
        Dim t As New DataTable()
        t.Columns.Add("code") : t.Columns.Add("subscription", GetType(Integer)) : t.Columns.Add("message")
        t.Columns.Add("reason") : t.Columns.Add("serialnumber") : t.Columns.Add("expiresdate", GetType(Date))
        Return t.Rows.Add("C1", 1, "Renew", "Expired", "SN-1", expires)
    End Function

    Private Shared Function Label(f As Form, name As String) As String
        Return f.Controls.Find(name, True)(0).Text
    End Function

    <Fact>
    Public Sub ShowsTheRowsSubscription()
        Using f As New frmSubscriptionMessage(SubscriptionRow(New Date(2020, 1, 31)))
            Assert.Equal("Yearly", Label(f, "lblsubscription"))
            Assert.Equal("SN-1", Label(f, "lblSerialNumber"))
            Assert.Equal(New Date(2020, 1, 31).ToShortDateString, Label(f, "lblexpiresdate"))
        End Using
    End Sub

    ''' <summary>
    ''' A row with no expiry date is logged (LogError.Write never throws) and the form still opens.
    ''' </summary>
    <Fact>
    Public Sub MissingExpiryIsLoggedNotThrown()
        Using f As New frmSubscriptionMessage(SubscriptionRow(DBNull.Value))
            Assert.Equal("SN-1", Label(f, "lblSerialNumber"))
            Assert.Equal("lblexpiresdate", Label(f, "lblexpiresdate"))
        End Using
    End Sub
End Class
