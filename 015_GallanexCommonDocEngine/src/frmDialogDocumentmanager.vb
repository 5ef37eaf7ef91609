' Class that wires the btnCreate click event to a handler with an empty body.
Imports System.Runtime
Imports Gallanex.Common.Utilities

Public Class frmDialogDocumentmanager

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click

    End Sub
End Class
