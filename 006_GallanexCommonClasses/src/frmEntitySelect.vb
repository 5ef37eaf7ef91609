' Shows a picker dialog that lists the available views, loaded from the toolkit preferences for
' the current database, in the GridEXViews grid. Selecting a row stores that row's custom table
' name in a shared field. After the dialog closes, GetSelectedViewName returns that field to the
' caller. OK and double-click close the dialog with an OK result only when the required-field
' check on the selected table passes. New Table runs a template picker and a definition dialog,
' saves the modules list and reloads the grid.
Imports Gallanex.Common.Utilities

Public Class frmEntitySelect
    Inherits CustomControls.FormGallanex
    Friend AvailViews As New ModuleOptions.AvailViewsDataTable()
    Friend ToolkitPreferences As Preferences_Impact

    ''' <summary>
    ''' Shared across all instances, so the last selection survives the dialog closing. It is set to
    ''' an empty string when nothing is selected.
    ''' </summary>
    Friend Shared _CustomTableName As String
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact

    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Preferences_Impact)
        InitializeComponent()
        ' The framework is always taken from the ActApplication singleton's instance, not from the
        ' constructor's arguments.
        Me.HostApplication = Act.UI.ActApplication.Instance
        Me.HostFramework = Me.HostApplication.ActFramework
        Me.Preferences = Preferences

    End Sub
    Private Sub frmEntitySelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        RefreshUI()
    End Sub

    Private Sub RefreshUI()
        Try
            ' Without a framework, the grid is left unbound and the list stays empty.
            If Not Me.HostFramework Is Nothing Then

                ' The preference store is keyed by a folder under the support path, plus the
                ' workgroup path and the open database, so each database gets its own modules
                ' list.
                Me.ToolkitPreferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase)
                'AvailViews
                Me.AvailViews = Me.ToolkitPreferences.LoadModulesDataSet(Me.HostFramework)
                GridEXViews.DataSource = AvailViews
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so a failed load leaves the previous grid contents
            ' in place.
            LogError.Write(ex, "frmEntitySelect:RefreshUI")
        End Try
    End Sub

    Friend Shared Function GetSelectedViewName() As String
        Try

            Return _CustomTableName
        Catch ex As Exception
            LogError.Write(ex, "GetSelectedViewName")
        End Try

        Return Nothing
    End Function

    Private Sub GridEXViews_SelectionChanged(sender As Object, e As System.EventArgs) Handles GridEXViews.SelectionChanged
        ' OK is enabled only while a row is selected. The OK handler relies on this, because it
        ' does no selection check of its own.
        If GridEXViews.SelectedItems.Count = 0 Then
            Me.uiBtnOK.Enabled = False
            _CustomTableName = String.Empty
        Else
            Me.uiBtnOK.Enabled = True
            ' The list is the modules list, whose custom table rows hold the table's name.
            _CustomTableName = CType(GridEXViews.GetRow.DataRow, DataRowView).Item("ViewCustomTableName").ToString
        End If

    End Sub

    Private Sub GridEXViews_DoubleClick(sender As Object, e As System.EventArgs) Handles GridEXViews.DoubleClick
        Try

            ' The dialog stays open unless a row is selected and the required-field check passes.
            If GridEXViews.SelectedItems.Count > 0 AndAlso DataSchema.CheckForRequiredFields(Me.HostFramework, _CustomTableName, True) Then

                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmEntitySelect:uiBtnOK_Click")
        End Try
    End Sub
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try
            ' The third argument is passed as True. The dialog stays open whenever the check
            ' returns False.
            If DataSchema.CheckForRequiredFields(Me.HostFramework, _CustomTableName, True) Then

                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmEntitySelect:uiBtnOK_Click")
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dialog stays open after this handler returns, so a table can then be picked from the
    ''' reloaded list.
    ''' </summary>
    Private Sub uiBtnNewTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles uiBtnNewTable.Click
        Try
            Dim frmNewTable As New frmEntityTemplates()

            If frmNewTable.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Templates at the DEMO_DATA location are rejected before any database permission
                ' check runs.
                If frmNewTable.TemplateLocation = "DEMO_DATA" Then
                    MessageBox.Show("Can not add a template with demo data in the designer. Please select a different template.", _
                        "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    If ACTData.CanUserModifyDatabase(Me.HostFramework) Then

                        'Create New Table
                        Dim customEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing

                        ' A failed descriptor lookup is swallowed, so customEntityDescriptor stays
                        ' Nothing. The define dialog then gets no existing entity.
                        If Not frmNewTable.TemplateName Is Nothing Then
                            Try
                                customEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, frmNewTable.TemplateName)
                            Catch ex As Exception
                                'Not a Custom Entity
                            End Try
                        End If
                        Dim newTable As Boolean = False
                        ' VB compares a string with Nothing as if Nothing were an empty string.
                        ' newTable is therefore True only when both the name and the location are
                        ' non-empty. For example, a name with an empty location gives False.
                        If (frmNewTable.TemplateName <> Nothing And frmNewTable.TemplateLocation <> Nothing) Then
                            newTable = True
                        End If


                        Dim oFrm As New frmEntityDefine(Me.HostApplication, Me.HostFramework, customEntityDescriptor, Me.AvailViews, frmNewTable.TemplateName, frmNewTable.TemplateLocation, newTable, Me.Preferences, True)

                        oFrm.ShowDialog()
                        oFrm.Dispose()

                        ' Persists AvailViews as it stands after the define dialog closes, before
                        ' RefreshUI reloads the list from the store.
                        ToolkitPreferences.SaveModulesDataSet(Me.HostFramework, AvailViews)

                    Else
                        ' A user who cannot modify the database gets one of two messages: one for
                        ' a remote subscriber database, the other for missing privileges.
                        If Me.HostFramework.ActDatabase.IsSubscriber Then
                            MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Else
                            MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If

            End If
            frmNewTable.Dispose()

            ' Runs after every picker outcome, including cancel or a rejected template, unless an
            ' exception skips it.
            RefreshUI()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnNewTable_Click")
        End Try
    End Sub

End Class
