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

    Private Sub UibtnAddField_Click(sender As Object, e As EventArgs) Handles bbAdd.ItemClick, bbadd2.ItemClick, btnAddScript.Click
        ' Nodes with children are ignored; only leaf nodes insert a field.
        If TreeView2.SelectedNode IsNot Nothing AndAlso TreeView2.SelectedNode.Nodes.Count = 0 Then AddField()
    End Sub

    Private Sub TreeView2_DoubleClick(sender As Object, e As EventArgs)
        If TreeView2.SelectedNode IsNot Nothing AndAlso TreeView2.SelectedNode.Nodes.Count = 0 Then AddField()
    End Sub

    ''' <summary>
    ''' Shows the form in its editing state (SaveChanges and the preview call this again after
    ''' previewMode changes).
    ''' </summary>
    Private Sub frmMathFunctionEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        RefreshUI()
    End Sub

    ''' <summary>
    ''' While the merged preview is shown the script is read-only and the commands that change it
    ''' wait; the preview button offers to close the preview.
    ''' </summary>
    Private Sub RefreshUI()
        RichEditScript.ReadOnly = previewMode
        bbPreview.Caption = If(previewMode, "Hide Preview", "Show Preview")
        bbAdd.Enabled = Not previewMode
        bbadd2.Enabled = Not previewMode
        btnAddScript.Enabled = Not previewMode AndAlso TreeView2.SelectedNode IsNot Nothing AndAlso TreeView2.SelectedNode.Nodes.Count = 0
        bbBuild.Enabled = Not previewMode
        bbBuildSQL.Enabled = Not previewMode
    End Sub

    ''' <summary>
    ''' Inserts the entry selected in the list of functions, values and fields (TreeView2): a
    ''' function or a Get/Set value as its code (the part of the node's key after the second ':'),
    ''' with its first placeholder (&lt;...&gt;) highlighted; a field as a field.
    ''' </summary>
    Private Sub AddField()
        Dim node As TreeNode = TreeView2.SelectedNode
        If node Is Nothing Then Exit Sub
        Dim key As String = node.Name
        If key.StartsWith("FUNCTION:") OrElse key.StartsWith("GETSET:") Then
            Dim code As String = key.Substring(key.IndexOf(":", key.IndexOf(":") + 1) + 1)
            Dim placeholder As String = String.Empty
            If code.Contains("<") AndAlso code.IndexOf(">", code.IndexOf("<")) > 0 Then
                placeholder = code.Substring(code.IndexOf("<"), code.IndexOf(">", code.IndexOf("<")) - code.IndexOf("<") + 1)
            End If
            InsertScript(code, placeholder)
        ElseIf key.Contains(":") Then
            Dim field As String = key.Substring(key.IndexOf(":") + 1)
            If node.Text.StartsWith("Date") Then
                InsertFieldDate(field, node.Text)
            Else
                InsertField(field, node.Text)
            End If
        Else
            InsertString(key)
        End If
    End Sub

    Private Sub bbPreview_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbPreview.ItemClick
        previewMode = Not previewMode
        TogglePreview(False)
        RefreshUI()
    End Sub

    Private Sub bbRunTest_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbRunTest.ItemClick
        RunTest()
    End Sub

    ''' <summary>The script wizard: the formula it builds is inserted into the script.</summary>
    Private Sub bbBuild_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbBuild.ItemClick
        Try
            Using wizard As New frmMathWizard(HostApplication, HostFramework, ACTDatabasesTypes, Entityname, Preferences, 0)
                If wizard.ShowDialog(Me) = DialogResult.OK AndAlso Not String.IsNullOrEmpty(wizard.formula) Then
                    InsertString(wizard.formula)
                End If
            End Using
        Catch ex As Exception
            Utilities.LogError.Write(ex, "bbBuild_ItemClick")
        End Try
    End Sub

    ''' <summary>External SQL data: the query built on the chosen connection is inserted into the script.</summary>
    Private Sub bbBuildSQL_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbBuildSQL.ItemClick
        Try
            Using frm As New frmBuildSQL(CType(HostApplication, Act.UI.ActApplication), HostFramework, String.Empty, String.Empty)
                If frm.ShowDialog(Me) = DialogResult.OK AndAlso Not String.IsNullOrEmpty(frm.GetSQLString) Then
                    InsertString(frm.GetSQLString)
                End If
            End Using
        Catch ex As Exception
            Utilities.LogError.Write(ex, "bbBuildSQL_ItemClick")
        End Try
    End Sub

    ''' <summary>The colours of math results and formulas, kept in the preferences.</summary>
    Private Sub bbColorMathFields_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbColorMathFields.ItemClick
        Try
            Dim resultColor As Color = Color.Black
            Dim formulaColor As Color = Color.Blue
            If Preferences.GetValue("MathFormula.ResultColor") <> "" Then resultColor = Color.FromArgb(CInt(Preferences.GetValue("MathFormula.ResultColor")))
            If Preferences.GetValue("MathFormula.FormulaColor") <> "" Then formulaColor = Color.FromArgb(CInt(Preferences.GetValue("MathFormula.FormulaColor")))
            Using frm As New frmMathFunctionsColor(resultColor, formulaColor)
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    Preferences.SetValue("MathFormula.ResultColor", frm.resultColor.ToArgb.ToString)
                    Preferences.SetValue("MathFormula.FormulaColor", frm.FormulaColor.ToArgb.ToString)
                End If
            End Using
        Catch ex As Exception
            Utilities.LogError.Write(ex, "bbColorMathFields_ItemClick")
        End Try
    End Sub

    Private Sub btnAskChat_Click(sender As Object, e As EventArgs) Handles btnAskChat.Click
        Try
            Dim frm As New frmAskAI()
            frm.Show(Me)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "btnAskChat_Click")
        End Try
    End Sub

    ''' <summary>The image of the button the script runs from.</summary>
    Private Sub btnImage_Click(sender As Object, e As EventArgs) Handles btnImage.Click
        Try
            Using dialog As New OpenFileDialog
                dialog.Title = "Select Image"
                dialog.Filter = "Images (*.png;*.bmp;*.gif;*.jpg;*.ico)|*.png;*.bmp;*.gif;*.jpg;*.ico|All Files|*.*"
                If dialog.ShowDialog(Me) = DialogResult.OK Then
                    ButtonImage = Image.FromFile(dialog.FileName)
                End If
            End Using
        Catch ex As Exception
            Utilities.LogError.Write(ex, "btnImage_Click")
        End Try
    End Sub

    Private Sub btnImageRemove_Click(sender As Object, e As EventArgs) Handles btnImageRemove.Click
        ButtonImage = Nothing
    End Sub

    ''' <summary>A double-click on a field of the Get list inserts the script that reads it.</summary>
    Private Sub lstFieldsGet_DoubleClick(sender As Object, e As EventArgs) Handles lstFieldsGet.DoubleClick
        InsertFieldValueScript(lstFieldsGet.SelectedItem, "GetValue(""{0}"",""{1}"")")
    End Sub

    ''' <summary>A double-click on a field of the Set list inserts the script that writes it.</summary>
    Private Sub lstFieldsSet_DoubleClick(sender As Object, e As EventArgs) Handles lstFieldsSet.DoubleClick
        InsertFieldValueScript(lstFieldsSet.SelectedItem, "SetValue(""{0}"",""{1}"", <Value>)")
    End Sub

    ''' <summary>
    ''' Inserts a Get/Set value call for the field of a Get or Set list item (its text is "GET: " or
    ''' "SET: " and the field's display name), on this form's entity, as the Values list writes it.
    ''' </summary>
    Private Sub InsertFieldValueScript(ByVal item As Object, ByVal pattern As String)
        If item Is Nothing Then Exit Sub
        Dim text As String = item.ToString()
        Dim fieldName As String = text.Substring(text.IndexOf(":") + 1).Trim()
        Dim entity As String = If(String.IsNullOrEmpty(Entityname), StrConv(ACTDatabasesTypes.ToString, VbStrConv.ProperCase), Entityname)
        Dim code As String = String.Format(pattern, entity, fieldName)
        InsertScript(code, If(code.Contains("<Value>"), "<Value>", String.Empty))
    End Sub

    ''' <summary>The button preview shows the caption as it is typed.</summary>
    Private Sub txtButtonText_TextChanged(sender As Object, e As EventArgs) Handles txtButtonText.TextChanged
        uiBtnDesign.Text = txtButtonText.Text
    End Sub

    ''' <summary>The button preview does what the button will do: it runs the script.</summary>
    Private Sub uiBtnDesign_Click(sender As Object, e As EventArgs) Handles uiBtnDesign.Click
        RunTest()
    End Sub
End Class
