' Dialog that lets the user pick a custom entity type from a combo box and then choose a record of
' that type from an embedded list view. The constructor fills the combo from the preferences data
' set, selects the caller's type and builds the first view. Later combo changes and the completed
' checkbox rebuild the view through RefreshSubItems. The current view is held in usrViewGeneric,
' and the two getters read it. The dialog closes with OK only after a required-field check passes
' for the selected type.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ACTData
Imports System.Windows.Forms
Imports Act.Framework


Public Class frmSelectEntityAndSubItem

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Typed as Object, so calls on it such as GetSubEntitiesDataSet are resolved at run time.
    ''' </summary>
    Private Preferences As Object

    Friend usrViewGeneric As Views.usrViewGeneric

#Region "Properties"
    Public Function GetSelectedParentEntityName() As String
        Try
            Return usrViewGeneric.EntityName
        Catch ex As Exception
            LogError.Write(ex, "GetSelectedParentEntityName")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the ID of the first selected record. If there is no view or no selection, the indexing
    ''' or cast fails and the error is logged.
    ''' </summary>
    Public Function GetSelectedParentEntityID() As Guid
        Try
            Return CType(usrViewGeneric.GetCustomEntityListSelected()(0), Act.Framework.MutableEntities.MutableEntity).ID
        Catch ex As Exception
            LogError.Write(ex, "GetSelectedParentEntityID")
        End Try
    End Function
#End Region

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                ByVal HostFramework As Act.Framework.ActFramework, _
                ByVal Preferences As Preferences_Impact, _
                ByVal CurrentEntityName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        Dim RS As DataSet = Me.Preferences.GetSubEntitiesDataSet(Me.HostFramework)
        Dim CounterVar As Int16 = 0
        ' Each row of the first table adds one combo entry, taken from its Name column.
        For Each rtWOItems As DataRow In RS.Tables(0).Rows
            cboEntityNames.Items.Add(rtWOItems.Item("Name"))
        Next rtWOItems

        ' Sorting is switched on after all items are added, so the list is ordered before the
        ' caller's name is selected.
        Me.cboEntityNames.Sorted = True
        ' Selects the matching entry if there is one. The view is built from the passed name
        ' either way.
        cboEntityNames.SelectedItem = CurrentEntityName
        RefreshSubItems(CurrentEntityName)

        ' The handler is attached only after the initial selection, so setting SelectedItem above
        ' does not build the view a second time.
        AddHandler cboEntityNames.SelectedIndexChanged, AddressOf cboEntityNames_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Replaces the embedded view with a new one for the given type. An empty name leaves the
    ''' current view in place, and so does Nothing from an unselected combo, because VB compares
    ''' Nothing as an empty string.
    ''' </summary>
    Private Sub RefreshSubItems(ByVal cEntityName As String)
        Try
            Me.uiBtnOK.Enabled = True

            If cEntityName <> String.Empty Then
                If usrViewGeneric IsNot Nothing Then
                    ' The old view is removed and disposed before the new one is created, so the
                    ' panel does not keep it alongside the new view.
                    Me.pnlView.Controls.Remove(usrViewGeneric)
                    usrViewGeneric.Dispose()
                End If
                ' Settings are stored per type; for example, the type Orders uses the key
                ' Attach_Orders.
                usrViewGeneric = _
                    New Gallanex.Common.Views.usrViewGeneric(Me.HostApplication, _
                                    HostFramework:=Me.HostFramework, _
                                    EntityViewMode:=Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.SelectMode, _
                                    EntityTabMode:=EntityTabMode.List, _
                                    HostApplicationType:=GallanexEnumorators.HostApplicationType.Dialog, _
                                    SourceTable:=DataSchema.ACTTableName.CustomEntity, _
                                    EntityName:=cEntityName, _
                                    MyPreferences:=Me.Preferences, _
                                    ShowFilterPanels:=True, _
                                    ParentKey:=String.Empty, _
                                    ParentEntityName:=String.Empty, _
                                    SettingsKey:="Attach_" & cEntityName)

                ' The list is loaded before the view is added and docked to fill the panel.
                usrViewGeneric.RefreshList()

                Me.pnlView.Controls.Add(usrViewGeneric)
                usrViewGeneric.Dock = DockStyle.Fill
                ' Each refresh replaces the view in pnlView, and it is placed on top.
                usrViewGeneric.BringToFront()
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshSubItems")
        End Try
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try
            ' Closes with OK only when the required-field check passes for the selected type.
            ' Otherwise the dialog stays open.
            If Gallanex.Common.Classes.DataSchema.CheckForRequiredFields(Me.HostFramework, GetSelectedParentEntityName(), True) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmEntitySelect:uiBtnOK_Click")
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub chkShowCompleted_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowCompleted.CheckedChanged
        ' Rebuilds the view for the currently selected type. The checkbox value is not passed on
        ' here.
        Me.RefreshSubItems(cboEntityNames.SelectedItem)
    End Sub

    Private Sub uiBtnSelectColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelectColumns.Click
        Try
            ' Acts on whichever view is current. If none exists, the failure is logged.
            usrViewGeneric.CustomizeColumns()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnSelectColumns_Click")
        End Try
    End Sub

    Private Sub cboEntityNames_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshSubItems(cboEntityNames.SelectedItem)
    End Sub

End Class
