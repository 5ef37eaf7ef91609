' Written from its callers (frmHTMLEditor here, Toolkit's campaign editor); no folder holds it: the table-cell
' properties dialog (background and border colour, border width and style).
Public Class frmHtmlCellPoperties
    Inherits System.Windows.Forms.Form

    Public WithEvents txtCellBackgroundColor As New TextBox
    Public WithEvents txtCellBorderColor As New TextBox
    Public WithEvents cboCellBorderWidth As New ComboBox
    Public WithEvents cboCellBorderStyle As New ComboBox
    Public WithEvents btnOK As New Button
    Public WithEvents btnCancel As New Button

    ''' <summary>True unless the dialog was closed with OK.</summary>
    Public Property Cancelled As Boolean = True

    Public Sub New()
        Text = "Cell Properties"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 170)
        HtmlPropertiesLayout.AddRow(Me, 0, "Background colour", txtCellBackgroundColor)
        HtmlPropertiesLayout.AddRow(Me, 1, "Border colour", txtCellBorderColor)
        HtmlPropertiesLayout.AddRow(Me, 2, "Border width", cboCellBorderWidth)
        HtmlPropertiesLayout.AddRow(Me, 3, "Border style", cboCellBorderStyle)
        HtmlPropertiesLayout.FillBorderLists(cboCellBorderWidth, cboCellBorderStyle)
        HtmlPropertiesLayout.AddButtons(Me, btnOK, btnCancel, 135)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Cancelled = False
        Hide()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Cancelled = True
        Hide()
    End Sub

End Class
