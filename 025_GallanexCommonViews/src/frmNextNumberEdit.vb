' Dialog for choosing how a next number is produced: each radio button's CheckedChanged handler
' sets which of numRandom, txtNumber, txtNumberStatic and cboACTfields are enabled.
' PopulateActFields must be called to fill the field list from the host framework's contact
' fields. Picking a field writes a placeholder into txtNumber.
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Public Class frmNextNumberEdit

    Private HostApplication As Act.UI.ActApplication

    Private HostFramework As ActFramework

    Private PreferencesEntity As Object

    ''' <summary>
    ''' The host objects are kept in fields; PopulateActFields needs HostFramework to be set here.
    ''' </summary>
    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal PreferencesEntity As Object)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesEntity = PreferencesEntity
    End Sub

    Private Sub RadNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadNumber.CheckedChanged
        Me.numRandom.Enabled = radRandom.Checked
        Me.txtNumber.Enabled = Not radRandom.Checked
        Me.cboACTfields.Enabled = radRandom.Checked
        Me.txtNumberStatic.Enabled = radRandom.Checked
    End Sub

    Private Sub radRandom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radRandom.CheckedChanged
        Me.numRandom.Enabled = radRandom.Checked
        Me.txtNumber.Enabled = Not radRandom.Checked
        Me.txtNumberStatic.Enabled = Not radRandom.Checked
        Me.cboACTfields.Enabled = Not radRandom.Checked
    End Sub

    Private Sub radACTField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radACTField.CheckedChanged
        Me.numRandom.Enabled = Not radACTField.Checked
        Me.txtNumber.Enabled = Not radACTField.Checked
        Me.txtNumberStatic.Enabled = Not radACTField.Checked
        Me.cboACTfields.Enabled = radACTField.Checked
    End Sub

    ''' <summary>
    ''' Static mode enables only txtNumberStatic and disables the other three inputs.
    ''' </summary>
    Private Sub RadStatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadStatic.CheckedChanged
        Me.numRandom.Enabled = Not RadStatic.Checked
        Me.txtNumber.Enabled = Not RadStatic.Checked
        Me.txtNumberStatic.Enabled = RadStatic.Checked
        Me.cboACTfields.Enabled = Not RadStatic.Checked
    End Sub

    Friend Sub PopulateActFields()
        Dim fld As Act.Framework.Contacts.ContactFieldDescriptor
        ' The list is never cleared, so calling this twice adds every name again.
        For Each fld In Me.HostFramework.Contacts.GetContactFieldDescriptors
            cboACTfields.Items.Add(fld.DisplayName)
        Next
        ' Setting Sorted after the names are added puts the list in alphabetical order.
        cboACTfields.Sorted = True
    End Sub

    Private Sub cboACTfields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboACTfields.SelectedIndexChanged
        ' Wraps the chosen display name in << >>, so picking Company gives <<Company>>, replacing
        ' any text already in txtNumber.
        txtNumber.Text = "<<" & cboACTfields.Text & ">>"
    End Sub
End Class
