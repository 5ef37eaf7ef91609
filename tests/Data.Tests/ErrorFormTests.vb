Imports Gallanex.Common.Data
Imports Xunit

' The form shown when a SQL statement fails on ACT!'s OLE DB provider: the error, its SQL, and the
' repair it offers.
Public Class ErrorFormTests

    Private Shared Function Thrown(message As String) As Exception
        Try
            Throw New InvalidOperationException(message)
        Catch ex As Exception
            Return ex
        End Try
    End Function

    Private Shared Function Find(form As Form, name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    <Fact>
    Public Sub Shows_the_error_and_the_statement_and_offers_the_rebuild()
        Using f As New frmErrorOLEDB(Nothing, Thrown("Invalid object name 'CONTACT'."), "SELECT * FROM CONTACT", "Demo")
            f.Show()
            Assert.Equal("Invalid object name 'CONTACT'.", Find(f, "txtMessage").Text)
            Assert.Equal("System.InvalidOperationException", Find(f, "txtType").Text)
            Assert.Equal("SELECT * FROM CONTACT", Find(f, "TextBox1").Text)
            Assert.True(Find(f, "uiBtnRebuild").Visible)
            Assert.False(Find(f, "uiBtnFixActivity").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub A_missing_activities_procedure_offers_the_activity_repair_instead()
        Using f As New frmErrorOLEDB(Nothing, Thrown("Could not find stored procedure 'dbo.PRC_CLR_GET_ACTIVITIES'."), "EXEC dbo.PRC_CLR_GET_ACTIVITIES", "Demo")
            f.Show()
            Assert.True(Find(f, "uiBtnFixActivity").Visible)
            Assert.False(Find(f, "uiBtnRebuild").Visible)
        End Using
    End Sub

End Class
