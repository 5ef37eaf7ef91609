' Lets the user choose how a next number is set up: by number, random, static value or an ACT
' contact field. Four radio-button handlers switch which input controls are enabled.
' PopulateActFields fills the field list from the framework given to the constructor, and picking
' a field writes a placeholder into txtNumber.
Imports Gallanex.Common.UI.modGeneral
Imports Act.Framework
Imports Act.Framework.Contacts

Partial Public Class frmNextNumberEdit
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesEntity As Gallanex.Common.Classes.Preferences_View

#Region "Constructor"
    ''' <summary>
    ''' Keeps the host application, framework and preferences for later calls; HostFramework must be
    ''' set before PopulateActFields runs.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal PreferencesEntity As Gallanex.Common.Classes.Preferences_View)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesEntity = PreferencesEntity
    End Sub
#End Region

#Region "Radio Buttons Selection"
    Private Sub RadNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadNumber.CheckedChanged
        Me.numRandom.Enabled = Me.radRandom.Checked
        Me.txtNumber.Enabled = Not Me.radRandom.Checked
        Me.cboACTfields.Enabled = Me.radRandom.Checked
        Me.txtNumberStatic.Enabled = Me.radRandom.Checked
    End Sub

    ''' <summary>
    ''' While random is checked only numRandom is enabled; the other three inputs take the opposite
    ''' state.
    ''' </summary>
    Private Sub radRandom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radRandom.CheckedChanged
        Me.numRandom.Enabled = Me.radRandom.Checked
        Me.txtNumber.Enabled = Not Me.radRandom.Checked
        Me.txtNumberStatic.Enabled = Not Me.radRandom.Checked
        Me.cboACTfields.Enabled = Not Me.radRandom.Checked
    End Sub

    ''' <summary>
    ''' ACT field mode leaves only the field list enabled.
    ''' </summary>
    Private Sub radACTField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radACTField.CheckedChanged
        Me.numRandom.Enabled = Not Me.radACTField.Checked
        Me.txtNumber.Enabled = Not Me.radACTField.Checked
        Me.txtNumberStatic.Enabled = Not Me.radACTField.Checked
        Me.cboACTfields.Enabled = Me.radACTField.Checked
    End Sub

    ''' <summary>
    ''' Static mode leaves only txtNumberStatic enabled.
    ''' </summary>
    Private Sub RadStatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadStatic.CheckedChanged
        Me.numRandom.Enabled = Not Me.RadStatic.Checked
        Me.txtNumber.Enabled = Not Me.RadStatic.Checked
        Me.txtNumberStatic.Enabled = Me.RadStatic.Checked
        Me.cboACTfields.Enabled = Not Me.RadStatic.Checked
    End Sub
    ''' <summary>
    ''' Appends the display name of each contact field descriptor without clearing the list first,
    ''' so each further call adds the names again.
    ''' </summary>
    Friend Sub PopulateActFields()
        Dim clsEntity As ContactFieldDescriptor
        For Each clsEntity In HostFramework.Contacts.GetContactFieldDescriptors
            Me.cboACTfields.Items.Add(clsEntity.DisplayName)
        Next
        ' Setting Sorted after the loop sorts the items already added and keeps later additions in
        ' order.
        Me.cboACTfields.Sorted = True
    End Sub

    Private Sub cboACTfields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboACTfields.SelectedIndexChanged
        ' Wraps the chosen field name in double angle brackets, so choosing "Company" gives
        ' "<<Company>>"; this replaces any text in txtNumber, even while it is disabled.
        Me.txtNumber.Text = "<<" & Me.cboACTfields.Text & ">>"
    End Sub

#End Region


End Class
