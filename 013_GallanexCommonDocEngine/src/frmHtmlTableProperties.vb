' Written from its callers (frmHTMLEditor here, Toolkit's campaign editor); no folder holds it: the table
' properties dialog (rows, columns, size, colours and borders of the table, and optionally of its cells).
Public Class frmHtmlTableProperties
    Inherits System.Windows.Forms.Form

    Public WithEvents txtRows As New TextBox
    Public WithEvents txtColumns As New TextBox
    Public WithEvents txtTableWidth As New TextBox
    Public WithEvents txtTableHeight As New TextBox
    Public WithEvents txtBackgroundColor As New TextBox
    Public WithEvents txtBorderColor As New TextBox
    Public WithEvents cboBorderWidth As New ComboBox
    Public WithEvents cboBorderStyle As New ComboBox
    Public WithEvents chkApplyCellProperties As New CheckBox
    Public WithEvents txtCellBackgroundColor As New TextBox
    Public WithEvents txtCellBorderColor As New TextBox
    Public WithEvents cboCellBorderWidth As New ComboBox
    Public WithEvents cboCellBorderStyle As New ComboBox
    Public WithEvents btnOK As New Button
    Public WithEvents btnCancel As New Button

    ''' <summary>True unless the dialog was closed with OK.</summary>
    Public Property Cancelled As Boolean = True

    Private _Adding As Boolean
    ''' <summary>True: a new table (rows and columns can be set); False: an existing one (they are shown only).</summary>
    Public Property Adding As Boolean
        Get
            Return _Adding
        End Get
        Set(value As Boolean)
            _Adding = value
            txtRows.ReadOnly = Not value
            txtColumns.ReadOnly = Not value
            Text = If(value, "Insert Table", "Table Properties")
        End Set
    End Property

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 480)
        HtmlPropertiesLayout.AddRow(Me, 0, "Rows", txtRows)
        HtmlPropertiesLayout.AddRow(Me, 1, "Columns", txtColumns)
        HtmlPropertiesLayout.AddRow(Me, 2, "Width", txtTableWidth)
        HtmlPropertiesLayout.AddRow(Me, 3, "Height", txtTableHeight)
        HtmlPropertiesLayout.AddRow(Me, 4, "Background colour", txtBackgroundColor)
        HtmlPropertiesLayout.AddRow(Me, 5, "Border colour", txtBorderColor)
        HtmlPropertiesLayout.AddRow(Me, 6, "Border width", cboBorderWidth)
        HtmlPropertiesLayout.AddRow(Me, 7, "Border style", cboBorderStyle)
        chkApplyCellProperties.Text = "Apply to every cell:"
        chkApplyCellProperties.AutoSize = True
        chkApplyCellProperties.Location = New Point(12, 12 + 8 * 32)
        Controls.Add(chkApplyCellProperties)
        HtmlPropertiesLayout.AddRow(Me, 9, "Cell background", txtCellBackgroundColor)
        HtmlPropertiesLayout.AddRow(Me, 10, "Cell border colour", txtCellBorderColor)
        HtmlPropertiesLayout.AddRow(Me, 11, "Cell border width", cboCellBorderWidth)
        HtmlPropertiesLayout.AddRow(Me, 12, "Cell border style", cboCellBorderStyle)
        HtmlPropertiesLayout.FillBorderLists(cboBorderWidth, cboBorderStyle)
        HtmlPropertiesLayout.FillBorderLists(cboCellBorderWidth, cboCellBorderStyle)
        HtmlPropertiesLayout.AddButtons(Me, btnOK, btnCancel, 440)
        Adding = False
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
