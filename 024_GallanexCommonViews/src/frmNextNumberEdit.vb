' A dialog for choosing how a next number is formed: a random value, a typed number, static text
' or an Act contact field. Four radio-button handlers switch which inputs are enabled. Each
' handler also runs when its button is unchecked. PopulateActFields has to be called to fill the
' field list. Picking a field then writes it into txtNumber as a <<name>> placeholder.
Imports Act.Framework.Security
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes

Public Class frmNextNumberEdit

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesOLP As Preferences_OpportunityList

    ''' <summary>
    ''' Keeps the Act host application, the framework and the opportunity list preferences that are
    ''' passed in. PopulateActFields later reads the framework to list contact fields.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesOLP As Preferences_OpportunityList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesOLP = PreferencesOLP


    End Sub

    Private Sub RadNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadNumber.CheckedChanged
        numRandom.Enabled = radRandom.Checked
        txtNumber.Enabled = Not radRandom.Checked
        cboACTfields.Enabled = radRandom.Checked
        txtNumberStatic.Enabled = radRandom.Checked
    End Sub

    Private Sub radRandom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radRandom.CheckedChanged
        numRandom.Enabled = radRandom.Checked
        txtNumber.Enabled = Not radRandom.Checked
        txtNumberStatic.Enabled = Not radRandom.Checked
        cboACTfields.Enabled = Not radRandom.Checked
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when this button is unchecked, and then each of these settings
    ''' flips to its opposite.
    ''' </summary>
    Private Sub radACTField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radACTField.CheckedChanged
        numRandom.Enabled = Not radACTField.Checked
        txtNumber.Enabled = Not radACTField.Checked
        txtNumberStatic.Enabled = Not radACTField.Checked
        cboACTfields.Enabled = radACTField.Checked
    End Sub

    Private Sub RadStatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadStatic.CheckedChanged
        numRandom.Enabled = Not RadStatic.Checked
        txtNumber.Enabled = Not RadStatic.Checked
        txtNumberStatic.Enabled = RadStatic.Checked
        cboACTfields.Enabled = Not RadStatic.Checked
    End Sub

    ''' <summary>
    ''' Adds the display name of every contact field descriptor the framework returns. Setting
    ''' Sorted afterwards also sorts the items already added. The list is never cleared, so a second
    ''' call adds every name again.
    ''' </summary>
    Friend Sub PopulateActFields()
        For Each cfd As ContactFieldDescriptor In Me.HostFramework.Contacts.GetContactFieldDescriptors
            Me.cboACTfields.Items.Add(cfd.DisplayName)
        Next
        cboACTfields.Sorted = True
    End Sub

    Private Sub cboACTfields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboACTfields.SelectedIndexChanged
        ' Wraps the chosen field in double angle brackets, so picking a field shown as Company
        ' sets txtNumber to <<Company>>.
        txtNumber.Text = "<<" & cboACTfields.Text & ">>"
    End Sub
End Class
