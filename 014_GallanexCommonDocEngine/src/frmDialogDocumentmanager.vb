''' <summary>
''' Attaches a handler to the Click event of btnCreate.
''' </summary>
Public Class frmDialogDocumentmanager
#Region "Events"
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click

    End Sub
#End Region
End Class
