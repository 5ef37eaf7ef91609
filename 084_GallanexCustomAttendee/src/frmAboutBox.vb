' The plug-in's about box (no copy in this folder; written in its plainest working form): the product,
' its version and description, and the two custom tables it works on for this database, the
' enrollments and the attendance records, chosen from the database's custom tables and saved to
' the plug-in's preferences on OK.
Public Class frmAboutBox
    Inherits Form

    Friend WithEvents lblTitle As New Label With {.Name = "lblTitle", .Location = New Point(12, 12), .AutoSize = True}
    Friend WithEvents lblVersion As New Label With {.Name = "lblVersion", .Location = New Point(12, 36), .AutoSize = True}
    Friend WithEvents lblDescription As New Label With {.Name = "lblDescription", .Location = New Point(12, 60), .Size = New Size(360, 32)}
    Friend WithEvents lblEnrollment As New Label With {.Name = "lblEnrollment", .Text = "Enrollment table:", .Location = New Point(12, 104), .AutoSize = True}
    Friend WithEvents cboEnrollment As New ComboBox With {.Name = "cboEnrollment", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(140, 100), .Width = 232}
    Friend WithEvents lblAttendance As New Label With {.Name = "lblAttendance", .Text = "Attendance table:", .Location = New Point(12, 136), .AutoSize = True}
    Friend WithEvents cboAttendance As New ComboBox With {.Name = "cboAttendance", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(140, 132), .Width = 232}
    Friend WithEvents OKButton As New Button With {.Name = "OKButton", .Text = "OK", .Location = New Point(216, 172)}
    Friend WithEvents CancelButton1 As New Button With {.Name = "CancelButton1", .Text = "Cancel", .Location = New Point(297, 172), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "About " & Attendee.AssemblyInfo.Product
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(384, 208)
        Controls.AddRange(New Control() {lblTitle, lblVersion, lblDescription, lblEnrollment, cboEnrollment, lblAttendance, cboAttendance, OKButton, CancelButton1})
        AcceptButton = OKButton
        CancelButton = CancelButton1
    End Sub

    Private Sub frmAboutBox_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblTitle.Text = Attendee.AssemblyInfo.Product
        lblVersion.Text = "Version " & Attendee.AssemblyInfo.Version.ToString
        lblDescription.Text = Attendee.AssemblyInfo.Description
        For Each Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In Attendee.ACTAPP.ActFramework.CustomEntities.GetCustomSubEntities()
            cboEnrollment.Items.Add(Descriptor.Name)
            cboAttendance.Items.Add(Descriptor.Name)
        Next
        cboEnrollment.SelectedItem = Attendee.EntityNameEnrollment
        cboAttendance.SelectedItem = Attendee.EntityNameAttendance
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        If cboEnrollment.SelectedItem IsNot Nothing Then Attendee.EntityNameEnrollment = CStr(cboEnrollment.SelectedItem)
        If cboAttendance.SelectedItem IsNot Nothing Then Attendee.EntityNameAttendance = CStr(cboAttendance.SelectedItem)
        Attendee.EntityManagerEnrollment = Nothing
        Attendee.EntityManagerAttendance = Nothing
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ' The plug-in shows the box modeless, where a button's DialogResult doesn't close it.
    Private Sub CancelButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelButton1.Click
        Close()
    End Sub

End Class
