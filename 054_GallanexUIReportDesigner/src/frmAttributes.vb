Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner

''' <summary>
''' The attributes of a report of the designer's list (name, category, author, description, whether
''' the report runner hides it, security role), saved into its .repx file; a new name renames the file.
''' The list window (frmImpactReportDesigner) fills the fields from its grid row and, on OK, writes
''' them back to its row. A report whose role is above the user's can't be changed: the window
''' closes itself in its constructor, as it does when the file can't be read.
''' </summary>
Public Class frmAttributes

    Private RepxFileName As String
    Private CurrentReportsFolder As String
    Private CurrentUserName As String
    Private CurrentDatabase As String
    Private CurrentSecurityRole As Data.SecurityRoles
    Private Report As XtraReportACT

    Public Sub New(ByVal RepxFileName As String, ByVal CurrentReportsFolder As String, ByVal CurrentUserName As String, ByVal CurrentDatabase As String, ByVal CurrentSecurityRole As Data.SecurityRoles)
        InitializeComponent()
        Me.Text = My.Application.Info.ProductName
        Me.RepxFileName = RepxFileName
        Me.CurrentReportsFolder = CurrentReportsFolder
        Me.CurrentUserName = CurrentUserName
        Me.CurrentDatabase = CurrentDatabase
        Me.CurrentSecurityRole = CurrentSecurityRole

        Try
            Report = New XtraReportACT
            Report.LoadLayout(RepxFileName)
            Report.ReportPath = RepxFileName
            Report.CurrentDatabase = CurrentDatabase
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmAttributes:New")
            Me.Dispose()
            Return
        End Try

        If Report.SecurityRole > CurrentSecurityRole Then
            MessageBox.Show("You can not change the attributes of this report." & vbCr & vbCr & "You need a higher security level.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Report.Dispose()
            Me.Dispose()
            Return
        End If

        ' The report's own attributes, until the caller sets them.
        txtReportName.Text = IO.Path.GetFileNameWithoutExtension(RepxFileName)
        txtCategory.Text = Report.Category
        txtAuthor.Text = Report.Author
        txtDescription.Text = Report.Description
        chkHideReportRunner.Checked = (Report.HideReportRunner.ToString.ToUpper = "TRUE")

        ' The roles offered go up to the user's own.
        For Each role As Data.SecurityRoles In [Enum].GetValues(GetType(Data.SecurityRoles))
            If role <= CurrentSecurityRole Then cboSecurity.Items.Add(role)
        Next
        cboSecurity.SelectedItem = Report.SecurityRole
    End Sub

    Public Property ReportName() As String
        Get
            Return txtReportName.Text
        End Get
        Set(ByVal value As String)
            txtReportName.Text = value
        End Set
    End Property

    Public Property Category() As String
        Get
            Return txtCategory.Text
        End Get
        Set(ByVal value As String)
            txtCategory.Text = value
        End Set
    End Property

    Public Property Author() As String
        Get
            Return txtAuthor.Text
        End Get
        Set(ByVal value As String)
            txtAuthor.Text = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return txtDescription.Text
        End Get
        Set(ByVal value As String)
            txtDescription.Text = value
        End Set
    End Property

    Public Property HideReportRunner() As Boolean
        Get
            Return chkHideReportRunner.Checked
        End Get
        Set(ByVal value As Boolean)
            chkHideReportRunner.Checked = value
        End Set
    End Property

    Public ReadOnly Property SecurityRole() As Data.SecurityRoles
        Get
            Return CType(cboSecurity.SelectedItem, Data.SecurityRoles)
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Try
            Dim NewName As String = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(ReportName.Trim)
            If NewName = String.Empty Then
                MessageBox.Show("Please enter a report name.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Dim NewPath As String = IO.Path.Combine(CurrentReportsFolder, NewName & ".repx")
            Dim Renamed As Boolean = NewPath.ToUpper <> IO.Path.GetFullPath(RepxFileName).ToUpper
            If Renamed AndAlso IO.File.Exists(NewPath) Then
                MessageBox.Show("A report named '" & NewName & "' already exists.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            Report.Category = Category
            Report.Author = Author
            Report.Description = Description
            Report.HideReportRunner = HideReportRunner.ToString.ToUpper
            Report.SecurityRole = SecurityRole
            Report.ReportPath = NewPath
            Report.DisplayName = NewName
            Report.SaveLayout(NewPath)
            If Renamed Then IO.File.Delete(RepxFileName)

            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmAttributes:OK")
            MessageBox.Show("The report could not be saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
