''' <summary>
''' Dialog form built on the shared FormGallanex base, wiring btnCreate's click handler.
''' </summary>
Public Class frmDialogDocumentmanager
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click

    End Sub

End Class
