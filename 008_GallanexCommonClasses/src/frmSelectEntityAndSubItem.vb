' Lets the user pick a custom-table entity type from a sorted drop-down, then a record of that
' type from a generic view hosted in a panel. Changing the type or toggling the completed check
' box disposes the view and builds a new one. OK or a double-click closes with OK only when the
' required-field check for the chosen type passes. The caller then reads the type name and the
' first selected record's ID. The double-click event is shared, so the form detaches on close and
' reattaches when shown.
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls

Public Class frmSelectEntityAndSubItem : Inherits FormGallanex

#Region " Declarations "

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Object
    ''' <summary>
    ''' Replaced on every refresh. It is Nothing until a non-empty entity name has been loaded.
    ''' </summary>
    Friend usrViewGeneric As Views.usrViewGeneric

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Reads the entity name from the current view. If that fails, the error is logged and Nothing
    ''' is returned.
    ''' </summary>
    Public Function GetSelectedParentEntityName() As String
        Try
            Return usrViewGeneric.EntityName
        Catch ex As Exception
            Call LogError.Write(ex, "GetSelectedParentEntityName")
        End Try
        Return Nothing
    End Function


    Public Function GetSelectedParentEntityID() As Guid
        Try
            ' Takes the first entity from the view's custom sub-entity list and casts it to a
            ' mutable entity for its ID. An empty list or a failed cast lands in the Catch.
            Return CType(usrViewGeneric.GetCustomSubEntityList(True)(0), MutableEntities.MutableEntity).ID
        Catch ex As Exception
            Call LogError.Write(ex, "GetSelectedParentEntityID")
        End Try
    End Function

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact, ByVal CurrentEntityName As String)
        InitializeComponent()
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.Preferences = Preferences
            ' Here Preferences is the typed parameter, which shadows the Object field, so the call
            ' binds to Preferences_Impact.
            Dim _ModulePreferences As DataTable = Preferences.LoadModulesDataSet(Me.HostFramework)
            ' Only views backed by custom tables are offered, each listed by its display name.
            For Each _row As ModuleOptions.AvailViewsRow In _ModulePreferences.Rows
                If _row.ViewIsCustomTable Then
                    cboEntityNames.Items.Add(_row.ViewCustomTableDisplayName)
                End If
            Next
            cboEntityNames.Sorted = True
            cboEntityNames.SelectedItem = CurrentEntityName
            RefreshSubItems(CurrentEntityName)
            ' The handler is attached only after the initial selection and refresh, so setting
            ' SelectedItem above does not build the view a second time.
            AddHandler cboEntityNames.SelectedIndexChanged, AddressOf cboEntityNames_SelectedIndexChanged
        Catch ex As Exception
            Call LogError.Write(ex, "frmSelectEntityAndSubItem:New")
        End Try
    End Sub

    Private Sub RefreshSubItems(ByVal cEntityName As String)
        Try
            uiBtnOK.Enabled = True
            ' A Nothing name compares equal to String.Empty in Visual Basic, so a missing
            ' selection also skips the rebuild. OK still stays enabled.
            If Not cEntityName = String.Empty Then
                If usrViewGeneric IsNot Nothing Then
                    ' The old view is removed and disposed first, so the panel never holds more
                    ' than one view.
                    pnlView.Controls.Remove(usrViewGeneric)
                    usrViewGeneric.Dispose()
                End If
                usrViewGeneric = New Gallanex.Common.Views.usrViewGeneric(Me.HostApplication, Me.HostFramework, Nothing, Utilities.GallanexEnumorators.EntityViewMode.EntitySelect, Utilities.GallanexEnumorators.EntityTabMode.AllDataTabs, Utilities.GallanexEnumorators.ComponentStyle.None, Gallanex.Common.Classes.ACTData.ACTTableName.CustomTableData, cEntityName, Preferences, True, String.Empty, String.Empty, "AttachTO_" & cEntityName, Utilities.GallanexEnumorators.HostApplicationType.ACT)
                pnlView.Controls.Add(usrViewGeneric)
                usrViewGeneric.RefreshFirstTime()
                usrViewGeneric.RefreshList(True)
                usrViewGeneric.Dock = DockStyle.Fill
                usrViewGeneric.BringToFront()
                ' The event is shared, so removing first keeps repeated refreshes from stacking
                ' duplicate handlers.
                RemoveHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
                AddHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
            End If
        Catch ex As Exception
            Call LogError.Write(ex, "RefreshSubItems")
        End Try
    End Sub

    Private Sub usrViewGeneric_EventDoubleClicked(ByVal sender As Object, ByVal e As Object)
        Try
            ' Double-click uses the same required-field check as OK, so both ways of accepting
            ' behave alike.
            If DataSchema.CheckForRequiredFields(HostFramework, GetSelectedParentEntityName, True) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Call LogError.Write(ex, "frmEntitySelect:usrViewGeneric_EventDoubleClicked")
        End Try
    End Sub


    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try
            If DataSchema.CheckForRequiredFields(HostFramework, GetSelectedParentEntityName, True) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Call LogError.Write(ex, "frmEntitySelect:uiBtnOK_Click")
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub chkShowCompleted_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowCompleted.CheckedChanged
        ' Rebuilds the view for the current entity. SelectedItem is passed through an implicit
        ' conversion to String.
        RefreshSubItems(cboEntityNames.SelectedItem)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        ' The closed form lets go of the shared event; it is joined again if the form is shown again.
        RemoveHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
        MyBase.OnFormClosed(e)
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        If Visible AndAlso usrViewGeneric IsNot Nothing Then
            ' Remove-then-add leaves exactly one subscription after the form is shown again
            ' following a close.
            RemoveHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
            AddHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

#End Region

    Private Sub uiBtnSelectColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelectColumns.Click
        Try
            usrViewGeneric.CustomizeColumns(True)
        Catch ex As Exception
            Call LogError.Write(ex, "uiBtnSelectColumns_Click")
        End Try
    End Sub

    Private Sub cboEntityNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshSubItems(cboEntityNames.SelectedItem)
    End Sub

   
End Class
