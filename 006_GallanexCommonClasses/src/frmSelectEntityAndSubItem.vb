' Lets the user pick a custom entity type from a combo box and a record of that type from a
' generic list view, then closes with OK so the caller can read the choice. The constructor fills
' and sorts the combo box, builds the first view, and only then subscribes to selection changes.
' Each later selection change tears down the hosted view and builds a new one. OK and double-click
' both close the form only after the required-field check passes. Callers read the result through
' the two getters, which both read the currently hosted view.
Imports Gallanex.Common.Components
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports System.Linq
Imports System.Windows.Forms
Imports Act.UI
Imports System.Data
Imports System.Data.SqlClient

Imports Act.Framework
Imports Act.Framework.MutableEntities

Public Class frmSelectEntityAndSubItem
    Inherits CustomControls.FormGallanex
    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    ''' <summary>
    ''' Held as Object and cast back to Preferences_Impact whenever a new view is built.
    ''' </summary>
    Dim Preferences As Object
    Dim ApplicationMode As Utilities.GallanexEnumorators.ApplicationMode

    ''' <summary>
    ''' Returns the entity name of the view built for the last non-empty selection; if reading it
    ''' throws, the error is logged and Nothing is returned.
    ''' </summary>
    Public Function GetSelectedParentEntityName() As String

        Try

            GetSelectedParentEntityName = usrViewGeneric.EntityName
            Exit Function

        Catch ex As Exception
            LogError.Write(ex, "GetSelectedParentEntityName")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Takes the first item of the view's selected-record list; if that list is empty or the cast
    ''' fails, the error is logged and Nothing becomes Guid.Empty, since Guid is a structure.
    ''' </summary>
    Public Function GetSelectedParentEntityID() As Guid

        Try
            Dim ced As MutableEntity = CType(usrViewGeneric.GetCustomSubEntityList(True)(0), MutableEntity)
            If ced IsNot Nothing Then Return ced.ID
        Catch ex As Exception
            LogError.Write(ex, "GetSelectedParentEntityID")
        End Try
        Return Nothing
    End Function


    Public Sub New(HostApplication As ACT.UI.ActApplication, HostFramework As ActFramework, ByVal Preferences As Preferences_Impact, CurrentEntityName As String, ByVal ApplicationMode As Utilities.GallanexEnumorators.ApplicationMode)
        MyBase.New()

        InitializeComponent()
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.Preferences = Preferences
            Me.ApplicationMode = ApplicationMode
            ' This is the Preferences parameter, not the Object field, so the call binds to
            ' Preferences_Impact.
            Dim ds As DataTable = Preferences.LoadModulesDataSet(Me.HostFramework)

            ' Every row is cast to AvailViewsRow; only rows flagged as custom tables contribute a
            ' display name.
            Dim drVw As ModuleOptions.AvailViewsRow
            For Each drVw In ds.Rows
                If drVw.ViewIsCustomTable Then
                    cboEntityNames.Items.Add(drVw.ViewCustomTableDisplayName)

                End If
            Next
            cboEntityNames.Sorted = True
            ' Matches case-insensitively, so a current name of "projects" selects an item shown as
            ' "Projects".
            For Each oCurrItem As Object In cboEntityNames.Items
                If oCurrItem.ToString.ToUpper = CurrentEntityName.ToUpper Then
                    cboEntityNames.SelectedItem = oCurrItem
                    Exit For
                End If
            Next
            cboEntityNames.SelectedItem = CurrentEntityName
            RefreshSubItems(CurrentEntityName)
            ' Subscribing only here keeps the selections made above from rebuilding the view a
            ' second time.
            AddHandler cboEntityNames.SelectedIndexChanged, AddressOf cboEntityNames_SelectedIndexChanged


        Catch ex As Exception
            LogError.Write(ex, "frmSelectEntityAndSubItem:New")
        End Try
    End Sub

    ''' <summary>
    ''' OK is enabled even when the name is empty, but the old view is then left in place.
    ''' </summary>
    Private Sub RefreshSubItems(cEntityName As String)
        Try

            uiBtnOK.Enabled = True
            ' CStr of a null SelectedItem gives Nothing, which VB compares equal to String.Empty,
            ' so no selection also skips the rebuild.
            If cEntityName <> String.Empty Then
                If usrViewGeneric IsNot Nothing Then
                    ' The old view is removed from the panel before disposal, so only one view is
                    ' ever hosted.
                    Me.pnlView.Controls.Remove(usrViewGeneric)
                    usrViewGeneric.Dispose()
                End If

                usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, Utilities.GallanexEnumorators.EntityViewMode.All, Utilities.GallanexEnumorators.EntityTabMode.CustomEntity, CType(-1, Utilities.GallanexEnumorators.ComponentStyle), ACTData.ACTTableName.CustomEntity, cEntityName, CType(Preferences, Preferences_Impact), True, "", "", "AttachTO_" & cEntityName, GallanexEnumorators.HostApplicationType.ACT, ApplicationMode)

                Me.pnlView.Controls.Add(usrViewGeneric)
                usrViewGeneric.RefreshFirstTime()
                usrViewGeneric.RefreshList(True)
                usrViewGeneric.Dock = DockStyle.Fill
                ' Each refresh replaces the view in pnlView; bringing it to front keeps it visible.
                usrViewGeneric.BringToFront()


                ' Removing before adding keeps exactly one subscription however many times the
                ' view is rebuilt.
                RemoveHandler usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
                AddHandler usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshSubItems")
        End Try
    End Sub

    Private Sub usrViewGeneric_EventDoubleClicked(sender As System.Object, e As System.Object)

        Try

            ' If the required-field check fails, DialogResult is not set and the form stays open.
            If DataSchema.CheckForRequiredFields(HostFramework, GetSelectedParentEntityName, True) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmEntitySelect:usrViewGeneric_EventDoubleClicked")
        End Try

    End Sub
    Private Sub uiBtnOK_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnOK.Click
        Try

            If DataSchema.CheckForRequiredFields(HostFramework, GetSelectedParentEntityName, True) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmEntitySelect:uiBtnOK_Click")
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = windows.forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub chkShowCompleted_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowCompleted.CheckedChanged
        ' Rebuilds the view for the entity currently selected in the combo box.
        RefreshSubItems(CStr(cboEntityNames.SelectedItem))
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        ' EventDoubleClicked is Shared: the closed form lets go of it, and is joined again if shown again.
        RemoveHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
        MyBase.OnFormClosed(e)
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        ' Undoes the release done in OnFormClosed once a view exists; removing first prevents a
        ' double subscription.
        If Visible AndAlso usrViewGeneric IsNot Nothing Then
            RemoveHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
            AddHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub uiBtnSelectColumns_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnSelectColumns.Click
        Try
            ' Column customization applies to the currently hosted view only and is lost when that
            ' view is rebuilt.
            usrViewGeneric.CustomizeColumns(True)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnSelectColumns_Click")
        End Try
    End Sub

    Private Sub cboEntityNames_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        RefreshSubItems(CStr(cboEntityNames.SelectedItem))
    End Sub
End Class
