' Lists the host framework's custom sub-entities so the user can pick one and choose how its
' dashboard is shown: as a chart, list view or pivot table, with four display flags. The
' constructor fills the list and tries to preselect the caller's current entity. After the dialog
' closes, callers read SelectedCustomTable, EntityDashboardMode and the "TRUE"/"FALSE" flag
' properties. The OK button's enabled state follows whether a list item is selected.
Imports System.IO
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.GallanexEnums

Public Class frmSelectCustomTable
    Inherits System.Windows.Forms.Form

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework

    Public ReadOnly Property SelectedCustomTable() As String
        Get
            ' Needs a selection. With none, SelectedItem is Nothing and ToString raises.
            Return lstCustomTables.SelectedItem.ToString
        End Get
    End Property

    Public Property EntityDashboardMode() As EntityDashboardMode
        Get
            ' If no radio button is checked, the getter falls back to ListView, as the setter's
            ' Case Else does.
            If radChart.Checked = True Then
                Return EntityDashboardMode.Chart
            ElseIf radTable.Checked Then
                Return EntityDashboardMode.ListView
            ElseIf radPivot.Checked Then
                Return EntityDashboardMode.PivotTable
            Else
                Return EntityDashboardMode.ListView
            End If

        End Get
        Set(ByVal value As EntityDashboardMode)
            Select Case value
                Case EntityDashboardMode.Chart
                    radChart.Checked = True
                Case EntityDashboardMode.ListView
                    radTable.Checked = True
                Case EntityDashboardMode.PivotTable
                    radPivot.Checked = True
                Case Else
                    radTable.Checked = True
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Flags travel as strings. The getter yields exactly "TRUE" or "FALSE". The setter checks only
    ''' for "TRUE", so any other value, including an empty string, unchecks the box.
    ''' </summary>
    Public Property ShowToolbar() As String
        Get
            If chkShowToolbar.Checked Then
                Return "TRUE"
            End If
            Return "FALSE"
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then chkShowToolbar.Checked = True Else chkShowToolbar.Checked = False
        End Set
    End Property
    Public Property ShowQuery() As String
        Get
            If chkShowQuery.Checked Then
                Return "TRUE"
            End If
            Return "FALSE"
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then chkShowQuery.Checked = True Else chkShowQuery.Checked = False
        End Set
    End Property
    Public Property ShowPanels() As String
        Get
            If chkShowPanels.Checked Then
                Return "TRUE"
            End If
            Return "FALSE"
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then chkShowPanels.Checked = True Else chkShowPanels.Checked = False
        End Set
    End Property
    Public Property ShowTotalRow() As String
        Get
            If chkShowTotalRow.Checked Then
                Return "TRUE"
            End If
            Return "FALSE"
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then chkShowTotalRow.Checked = True Else chkShowTotalRow.Checked = False
        End Set
    End Property

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal CurrentEntitytName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        ' Each descriptor's Name becomes a list item, so SelectedCustomTable later returns that
        ' name's text.
        Dim customEntityDescriptors() As CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomSubEntities
        For Each entDescriptor As CustomEntityDescriptor In customEntityDescriptors

            ' While the error-display file exists, every sub-entity is listed unfiltered.
            ' Otherwise names starting with GALLANEX_EXTENDED, and the relation entity, are
            ' skipped.
            If Not File.Exists(LogError.DisplayErrorsFileName) Then

                'Only if they error out of customizations
                If entDescriptor.Name.ToString.StartsWith(ACTData.GALLANEX_EXTENDED) Then Continue For
                If entDescriptor.Name.ToString = ACTData.GALLANEX_RELATION_ENTITY_NAME Then Continue For

                lstCustomTables.Items.Add(entDescriptor.Name)
            Else
                'If customization screen errors
                lstCustomTables.Items.Add(entDescriptor.Name)
            End If

        Next
        ' Preselection is best effort, and any exception from the assignment is swallowed so the
        ' dialog still opens. A successful match raises SelectedIndexChanged, which enables OK.
        Try
            lstCustomTables.SelectedItem = CurrentEntitytName
        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The caption labels act as click targets for their radio buttons: this one for Chart, and the
    ''' next two for ListView and PivotTable.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        radChart.Checked = True
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        radTable.Checked = True
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        radPivot.Checked = True
    End Sub

    Private Sub lstCustomTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCustomTables.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, which keeps OK disabled and so guards
        ' SelectedCustomTable from being read without a selection.
        uiBtnOK.Enabled = (lstCustomTables.SelectedIndex <> -1)
    End Sub
End Class
