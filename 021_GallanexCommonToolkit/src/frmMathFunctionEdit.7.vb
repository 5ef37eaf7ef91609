Imports DevExpress.CodeParser
Imports DevExpress.Data.Helpers
Imports DevExpress.Utils
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Utils

Partial Public Class frmMathFunctionEdit
    Inherits System.Windows.Forms.Form

    Private Function SaveChanges() As Boolean
        'Return True if saved to enable sddiition of code
        'Called when a scroipt is saved and when a button is clicked.
        'The script is saved when it is being testred in previeewmode or a button is clicked.  

        Try

            If pnlButton.Visible = True Then

                ' Only applies when the button panel is shown; a name of only spaces still passes.
                If txtButtonText.Text = String.Empty Then
                    MessageBox.Show("Name cannot be empty.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtButtonText.Focus()
                    Return False
                End If

            End If
            If previewMode Then
                'This indicates it is to be saved
                previewMode = False
                RefreshUI()
            End If

            If Not Automation Then
                'refresh will have set them invisible
                If Not RichEditScript.Text.Contains("ExecuteCommand") Then 'Only check is it is not an execute command.

                    If RichEditScript.Text <> String.Empty Then
                        If RichEditScript.Document.Paragraphs.Count = 1 Then 'A single liner shoukld prompt
                            'If not a single liner then it is expected it is already a "Return" situation
                            If Not RichEditScript.Text.StartsWith("SetValue") And Not RichEditScript.Text.StartsWith("GetValue") Then
                                ' Along with the paragraph count, this keeps the prompt to
                                ' single-line scripts.
                                If Not RichEditScript.Text.Contains(ControlChars.Cr) Then

                                    ' Case-insensitive, but the match needs the trailing space, so
                                    ' "Return" at the very end of the text is not found.
                                    If Not RichEditScript.Text.ToUpper.Contains("RETURN ") Then 'Some don trequire a return
                                        If MessageBox.Show("A 'Return' needs to be added to the script." + ControlChars.Cr + ControlChars.Cr + _
                                                                    " Do you want Impact to add this required code?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                                            ' Declining the offer blocks the save.
                                            Return False
                                        Else
                                            ' Adds a lowercase prefix, e.g. "a + b" becomes
                                            ' "return a + b"; no further checks run.
                                            RichEditScript.Text = "return " + RichEditScript.Text
                                            Return True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ' After logging, the function ends without a Return, so it yields False and the save
            ' is treated as failed.
            Utilities.LogError.Write(ex, "uiBtnSave_Click")
        End Try
    End Function

    Private Sub UibtnAddField_Click(sender As Object, e As EventArgs)
        ' Nodes with children are ignored; only leaf nodes insert a field.
        If TreeView2.SelectedNode IsNot Nothing AndAlso TreeView2.SelectedNode.Nodes.Count = 0 Then AddField()
    End Sub

    Private Sub TreeView2_DoubleClick(sender As Object, e As EventArgs)
        If TreeView2.SelectedNode IsNot Nothing AndAlso TreeView2.SelectedNode.Nodes.Count = 0 Then AddField()
    End Sub

End Class
