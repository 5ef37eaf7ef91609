' Lets the user pick a custom-table entity from a combo box and then a record of it in an embedded
' generic view. The constructor fills the combo, selects the caller's entity and builds the view
' through RefreshSubItems. After that, changing the combo or the show-completed box rebuilds the
' view. OK and double-click both run a required-field check before closing with DialogResult.OK,
' so callers read the entity name and record ID afterwards. The double-click handler is subscribed
' through the type name usrViewGeneric, not an instance, so it is removed before each add and
' removed again on close.
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Views

Public Class frmSelectEntityAndSubItem
    Inherits CustomControls.FormGallanex
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Object
    Public Function GetSelectedParentEntityName() As String
        Try
            Return usrViewGeneric.EntityName
        Catch ex As Exception
            LogError.Write(ex, "GetSelectedParentEntityName")
        End Try
        ' Reached only when reading EntityName throws; the error is logged and Nothing is
        ' returned.
        Return Nothing
    End Function
    Public Function GetSelectedParentEntityID() As Guid
        Try
            ' Takes the first entry of the list returned with True. An empty list makes the
            ' indexer throw, and the catch then falls through to Return Nothing, which for a Guid
            ' yields Guid.Empty.
            Return usrViewGeneric.GetCustomSubEntityList(True)(0).ID
        Catch ex As Exception
            LogError.Write(ex, "GetSelectedParentEntityID")
        End Try
        Return Nothing
    End Function


    
    Public Sub New(HostApplication As ActApplication, HostFramework As ActFramework, Preferences As Preferences_Impact, CurrentEntityName As String)
        InitializeComponent()
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.Preferences = Preferences

            ' Only rows flagged as custom tables reach the combo, so its items are display names
            ' of custom tables.
            Dim dt As DataTable = Preferences.LoadModulesDataSet(Me.HostFramework)
            For Each avr As ModuleOptions.AvailViewsRow In dt.Rows
                If avr.ViewIsCustomTable Then
                    cboEntityNames.Items.Add(avr.ViewCustomTableDisplayName)
                End If
            Next
            cboEntityNames.Sorted = True

            ' Matches case-insensitively, so "projects" selects the item "Projects".
            For Each item In cboEntityNames.Items
                If item.ToString.ToUpper() = CurrentEntityName.ToUpper() Then
                    cboEntityNames.SelectedItem = item
                    Exit For
                End If
            Next

            cboEntityNames.SelectedItem = CurrentEntityName
            ' The change handler is attached only after the initial selection, so the constructor
            ' builds the view just once.
            RefreshSubItems(CurrentEntityName)
            AddHandler cboEntityNames.SelectedIndexChanged, AddressOf cboEntityNames_SelectedIndexChanged
       
        Catch ex As Exception
            LogError.Write(ex, "frmSelectEntityAndSubItem:New")
        End Try
    End Sub
    Private Sub RefreshSubItems(ByVal cEntityName As String)
        Try
            ' OK is re-enabled on every call, even when the name is empty.
            uiBtnOK.Enabled = True
            ' An empty name leaves the current view, if any, in place.
            If cEntityName <> String.Empty Then
                If usrViewGeneric IsNot Nothing Then
                    ' The old view is taken out of the panel and disposed before its replacement
                    ' is created.
                    pnlView.Controls.Remove(usrViewGeneric)
                    usrViewGeneric.Dispose()
                End If
                ' The last key argument is the entity name with a prefix, for example
                ' "AttachTO_Projects" for "Projects".
                usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode.SelectWithButtons,
                                                        EntityTabMode.All, -1, ACTData.ACTTableName.TBL_CUSTOM,
                                                        cEntityName, DirectCast(Preferences, Preferences_Impact), True, String.Empty, String.Empty, "AttachTO_" & cEntityName, HostApplicationType.WindowsCWF)
                ' Each call replaces the view in pnlView, and BringToFront keeps it on top.
                pnlView.Controls.Add(usrViewGeneric)
                usrViewGeneric.RefreshFirstTime()
                usrViewGeneric.RefreshList(True)
                usrViewGeneric.Dock = DockStyle.Fill
                usrViewGeneric.BringToFront()

                ' Removing first keeps exactly one subscription across repeated refreshes;
                ' RemoveHandler on a handler that is not attached does nothing.
                RemoveHandler Gallanex.Common.Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
                AddHandler Gallanex.Common.Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked

            End If

           
        Catch ex As Exception
            LogError.Write(ex, "RefreshSubItems")
        End Try
    End Sub
    Private Sub usrViewGeneric_EventDoubleClicked(sender As Object, e As Object)
        Try
            ' If required fields of the chosen entity are not satisfied, the dialog stays open.
            If Not DataSchema.CheckForRequiredFields(HostFramework, GetSelectedParentEntityName, True) Then Exit Sub
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            LogError.Write(ex, "frmEntitySelect:usrViewGeneric_EventDoubleClicked")
        End Try
    End Sub
    Private Sub uiBtnOK_Click(sender As Object, e As EventArgs) Handles uiBtnOK.Click
        Try
            If Not DataSchema.CheckForRequiredFields(HostFramework, GetSelectedParentEntityName, True) Then Exit Sub
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            LogError.Write(ex, "frmEntitySelect:uiBtnOK_Click")
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(sender As Object, e As EventArgs) Handles uiBtnCancel.Click
        ' Cancel closes without any field check.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub chkShowCompleted_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowCompleted.CheckedChanged
        ' The checkbox state itself is not read here; the whole view is rebuilt for the selected
        ' entity, whose Object value is passed as the String name.
        RefreshSubItems(cboEntityNames.SelectedItem)
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        ' The subscription goes through the type, so without this a closed form would keep
        ' receiving double-clicks.
        RemoveHandler Gallanex.Common.Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
        MyBase.OnFormClosed(e)
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        ' Shown again after a close: the double-click handler taken off at close is joined again.
        If Visible AndAlso usrViewGeneric IsNot Nothing Then
            RemoveHandler Gallanex.Common.Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
            AddHandler Gallanex.Common.Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub uiBtnSelectColumns_Click(sender As Object, e As EventArgs) Handles uiBtnSelectColumns.Click
        Try
            ' Acts on whichever view the last refresh created.
            usrViewGeneric.CustomizeColumns(True)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnSelectColumns_Click")
        End Try
    End Sub

    Private Sub cboEntityNames_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Each new combo selection discards the current view and builds one for that entity.
        RefreshSubItems(cboEntityNames.SelectedItem)
    End Sub
End Class
