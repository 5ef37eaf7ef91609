' Lets the user change the month font through a font dialog that opens on the current font, and
' keeps the choice only when the dialog returns OK.
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Gallanex.Common.Classes

Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private Sub btnMonthFont_Click(sender As Object, e As EventArgs) Handles btnMonthFont.Click
        Try


            With fontDialog1
                .Font = _monthFont

                If .ShowDialog = System.Windows.Forms.DialogResult.OK Then

                    MonthFont = .Font
                End If

            End With


        Catch ex As Exception
            ' Errors are logged under this handler's name and not rethrown.
            LogError.Write(ex, "btnMonthFont_Click")
        End Try
    End Sub


End Class
