' The plain layout the two written HTML property dialogs (frmHtmlTableProperties, frmHtmlCellPoperties) share:
' labelled rows, the CSS border widths and styles, OK and Cancel.
Friend Module HtmlPropertiesLayout

    Friend Sub AddRow(ByVal Form As Form, ByVal Row As Integer, ByVal Caption As String, ByVal Box As Control)
        Dim lbl As New Label With {.Text = Caption, .AutoSize = True, .Location = New Point(12, 15 + Row * 32)}
        Box.Location = New Point(140, 12 + Row * 32)
        Box.Width = 145
        Form.Controls.Add(lbl)
        Form.Controls.Add(Box)
    End Sub

    Friend Sub FillBorderLists(ByVal Widths As ComboBox, ByVal Styles As ComboBox)
        Widths.Items.AddRange(New Object() {"0px", "1px", "2px", "3px", "4px", "5px", "thin", "medium", "thick"})
        Styles.Items.AddRange(New Object() {"none", "solid", "dotted", "dashed", "double", "groove", "ridge", "inset", "outset"})
    End Sub

    Friend Sub AddButtons(ByVal Form As Form, ByVal OK As Button, ByVal Cancel As Button, ByVal Top As Integer)
        OK.Text = "OK"
        OK.Location = New Point(Form.ClientSize.Width - 170, Top)
        Cancel.Text = "Cancel"
        Cancel.Location = New Point(Form.ClientSize.Width - 88, Top)
        Form.Controls.Add(OK)
        Form.Controls.Add(Cancel)
        Form.AcceptButton = OK
        Form.CancelButton = Cancel
    End Sub

End Module
