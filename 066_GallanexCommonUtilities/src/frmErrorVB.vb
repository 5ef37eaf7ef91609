''' <summary>
''' The error window of a Visual Basic formula that could not be compiled or run because the VB compiler
''' or one of its files could not be loaded (the callers catch "Could not load file or assembly" and
''' "Could not find file"). It shows the error and where it came from, and offers to write formulas in
''' C# instead: OK means switch to C#, Cancel keeps VB. No folder holds this form; it is written from its
''' callers (New(exception, caption), TopMost, ShowDialog).
''' </summary>
Public Class frmErrorVB
    Inherits System.Windows.Forms.Form

    Private ReadOnly lblMessage As New System.Windows.Forms.Label()
    Private ReadOnly txtDetails As New System.Windows.Forms.TextBox()
    Private ReadOnly uiBtnOK As New System.Windows.Forms.Button()
    Private ReadOnly uiBtnCancel As New System.Windows.Forms.Button()

    Public Sub New(ByVal ex As Exception, ByVal sCaption As String)
        Me.Text = "Formula error - " & sCaption
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ClientSize = New System.Drawing.Size(480, 260)

        lblMessage.SetBounds(12, 12, 456, 48)
        lblMessage.Text = "The Visual Basic formula compiler could not be loaded on this computer." & vbCrLf &
                          "Write formulas in C# instead? (OK switches the formula language to C#.)"

        txtDetails.SetBounds(12, 66, 456, 144)
        txtDetails.Multiline = True
        txtDetails.ReadOnly = True
        txtDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        txtDetails.Text = If(ex Is Nothing, String.Empty, ex.Message & vbCrLf & vbCrLf & ex.ToString())

        uiBtnOK.SetBounds(292, 222, 84, 28)
        uiBtnOK.Text = "OK"
        uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK

        uiBtnCancel.SetBounds(384, 222, 84, 28)
        uiBtnCancel.Text = "Cancel"
        uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Controls.AddRange(New System.Windows.Forms.Control() {lblMessage, txtDetails, uiBtnOK, uiBtnCancel})
        Me.AcceptButton = uiBtnOK
        Me.CancelButton = uiBtnCancel
    End Sub

End Class
