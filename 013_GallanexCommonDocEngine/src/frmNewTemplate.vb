''' <summary>
''' Lets the user pick a template type and enter a name; getExtension turns the chosen type into an
''' extension, and OK is enabled only while a name is typed.
''' </summary>
Public Class frmNewTemplate

    ''' <summary>
    ''' An index outside 0 to 3, such as -1, matches no Case, so the function returns Nothing.
    ''' </summary>
    Function getExtension() As String
        Try
            Select Case cboTypes.SelectedIndex
                Case 0
                    getExtension = "DOC"
                Case 1
                    getExtension = "XLS"
                Case 2
                    getExtension = "ADT"
                Case 3
                    getExtension = "REPX"
            End Select
        Catch ex As Exception

        End Try
    End Function

    Private Sub frmNewTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starting at index 0 means getExtension gives "DOC" until the user picks another type.
        cboTypes.SelectedIndex = 0
    End Sub

    Private Sub txtTemplateName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTemplateName.TextChanged
        ' A name of only spaces still counts as non-empty and enables OK.
        uiBtnOK.Enabled = IIf(txtTemplateName.Text = String.Empty, False, True)
    End Sub


End Class
