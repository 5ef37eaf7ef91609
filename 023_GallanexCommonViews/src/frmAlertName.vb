''' <summary>
''' Shows a dialog that asks for the name of a new alert or report and closes with OK once the name
''' is accepted. The first constructor sets the help text and the name label by automation type. The
''' second constructor instead stores the path of the alert being duplicated. When OK is clicked,
''' the name is checked against existing ".repx" files only if a duplicate path was given.
''' </summary>
Public Class frmAlertName
    Dim alertToDuplicate As String
    Dim alerttype As Gallanex.Common.Utilities.GallanexEnumorators.AutomationType

    Public Sub New(ByVal alertName As String, ByVal alerttype As Gallanex.Common.Utilities.GallanexEnumorators.AutomationType)
        InitializeComponent()

        Me.txtAlertName.Text = alertName

        Me.alerttype = alerttype

        If Me.alerttype = Utilities.GallanexEnumorators.AutomationType.Report Then

            Me.lblHelp.Text = "Create a report based on the existing list view. " & _
                               "This report will use the current lookup and not " & _
                               "require you to re-enter filter conditions to run."

            Me.lblName.Text = "Report Name:"
        Else
            Me.lblHelp.Text = "Using alerts you can automatically create " & _
                               "activities and/or send emails-reports to " & _
                               "users in the database on a schedule."

            Me.lblName.Text = "Alert Name:"

        End If

        Me.txtAlertName.Focus()

    End Sub

    ''' <summary>
    ''' This constructor leaves alerttype at its default and keeps the designer's help and label
    ''' text.
    ''' </summary>
    Public Sub New(ByVal alertName As String, ByVal alertToDuplicate As String)
        InitializeComponent()

        Me.txtAlertName.Text = alertName

        Me.alertToDuplicate = alertToDuplicate

    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        ' The folder stays empty when no duplicate path was given.
        Dim currFolder As String = If(String.IsNullOrEmpty(Me.alertToDuplicate), "", Utilities.Computer.JustPath(Me.alertToDuplicate))

        ' For example, "Weekly" becomes "Weekly.repx".
        Dim currNewAlertName As String = Me.txtAlertName.Text & ".repx"

        If Not String.IsNullOrEmpty(Me.alertToDuplicate) AndAlso IO.File.Exists(currFolder & "\" & currNewAlertName) Then
            MessageBox.Show("This Alert already exists.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            ' Setting None keeps the dialog open so the user can change the name.
            Me.DialogResult = Windows.Forms.DialogResult.None

        Else

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub
End Class
