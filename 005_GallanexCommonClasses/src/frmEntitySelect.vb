' Shows the available module views in a grid, remembers the custom table name of the selected row
' in a shared field, and closes with OK only after a required-field check on that table passes.
' Loading builds toolkit preferences and binds the grid to the modules data set they load. The
' new-table path runs a template picker and then a define form, saves the modules data set and
' reloads the grid. Callers read the chosen name through the shared function after the dialog
' closes, and because the field is Shared, that value is the last one set by any instance.
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities

Public Class frmEntitySelect
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Friend AvailViews As New ModuleOptions.AvailViewsDataTable
    ''' <summary>
    ''' Rebuilt on every refresh; kept apart from the Preferences passed into the constructor, which
    ''' only goes to the define form.
    ''' </summary>
    Friend ToolkitPreferences As Gallanex.Common.Classes.Preferences_Impact
    ''' <summary>
    ''' Written by the selection handler and read by both OK paths and GetSelectedViewName; holds
    ''' Nothing until a selection happens and an empty string after the selection is cleared.
    ''' </summary>
    Friend Shared _CustomTableName As String
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact

    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
    End Sub

    Private Sub frmEntitySelect_Load(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) Handles Me.Load

        Me.RefreshUI()
    End Sub

    Private Sub RefreshUI()
        ' Any failure is logged and swallowed, so the grid keeps whatever data source it had
        ' before.
        Try

            ' Built from the current workgroup path and database, so each refresh picks up the
            ' framework's present state.
            Me.ToolkitPreferences = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

            ' This same table object is later handed to the define form and saved, so the grid,
            ' the form and the save all share it.
            Me.AvailViews = Me.ToolkitPreferences.LoadModulesDataSet(Me.HostFramework)

            Me.GridEXViews.DataSource = Me.AvailViews


        Catch ex As Exception
            ' Log this error.
            LogError.Write(ex, "frmEntitySelect:RefreshUI")
        End Try


    End Sub

    ''' <summary>
    ''' Returns Nothing if no row was ever selected and an empty string after a deselection, so
    ''' callers should check for both.
    ''' </summary>
    Friend Shared Function GetSelectedViewName() As String
        Try

            Return Classes.frmEntitySelect._CustomTableName

        Catch ex As Exception
            ' Log this error.
            LogError.Write(ex, "GetSelectedViewName")
        End Try

        Return Nothing

    End Function


    Private Sub GridEXViews_SelectionChanged(sender As Object, e As EventArgs) Handles GridEXViews.SelectionChanged
        ' Clearing the name on an empty selection keeps a later OK from acting on a table that was
        ' selected earlier.
        If Me.GridEXViews.SelectedItems.Count = 0 Then
            Me.uiBtnOK.Enabled = False
            frmEntitySelect._CustomTableName = String.Empty
        Else
            Me.uiBtnOK.Enabled = True
            ' The list is the modules list, whose custom table rows hold the table's name.
            frmEntitySelect._CustomTableName = CType(Me.GridEXViews.GetRow.DataRow, DataRowView).Item("ViewCustomTableName").ToString
        End If
    End Sub

    Private Sub GridEXViews_DoubleClick(sender As Object, e As EventArgs) Handles GridEXViews.DoubleClick
        Try
            ' The dialog closes with OK only when a row is selected and the required-field check
            ' passes; otherwise it stays open.
            If Me.GridEXViews.SelectedItems.Count > 0 AndAlso Classes.DataSchema.CheckForRequiredFields(Me.HostFramework, frmEntitySelect._CustomTableName, True) Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            ' Log this error.
            LogError.Write(ex, "frmEntitySelect:uiBtnOK_Click")
        End Try
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try
            ' Unlike the double-click path, this does not check the selection count; it relies on
            ' the button being disabled when nothing is selected.
            If Classes.DataSchema.CheckForRequiredFields(Me.HostFramework, frmEntitySelect._CustomTableName, True) Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            ' Log this error.
            LogError.Write(ex, "frmEntitySelect:uiBtnOK_Click")
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub uiBtnNewTable_Click(sender As Object, e As EventArgs) Handles uiBtnNewTable.Click
        Try
            Dim EntityTemplates As New frmEntityTemplates
            If (EntityTemplates.ShowDialog = DialogResult.OK) Then
                ' Templates whose location is DEMO_DATA are refused and nothing is created.
                If (EntityTemplates.TemplateLocation = "DEMO_DATA") Then
                    MessageBox.Show("Can not add a template with demo data in the designer. Please select a different template.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Else

                    ' When the user cannot modify the database, the message depends on the
                    ' database: a subscriber database gets the remote-database notice, and any
                    ' other gets the privileges warning.
                    If ACTData.CanUserModifyDatabase(Me.HostFramework) = True Then
                        Dim CustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                        If Not EntityTemplates.TemplateName Is Nothing Then
                            ' A lookup failure is ignored, which leaves the descriptor as Nothing
                            ' when it reaches the define form.
                            Try
                                CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityTemplates.TemplateName)
                            Catch ex As Exception

                            End Try
                        End If

                        Dim HasTemplate As Boolean = False
                        ' In VB a string equals Nothing when it is empty, so an empty name or
                        ' location counts as absent: a name of X with a location of "" gives
                        ' False.
                        If Not EntityTemplates.TemplateName = Nothing And Not EntityTemplates.TemplateLocation = Nothing Then
                            HasTemplate = True
                        End If


                        Dim DefineForm As New frmEntityDefine(Me.HostApplication, Me.HostFramework, CustomEntityDescriptor, Me.AvailViews, EntityTemplates.TemplateName, EntityTemplates.TemplateLocation, HasTemplate, Me.Preferences, True)

                        DefineForm.ShowDialog()
                        DefineForm.Dispose()

                        ' Runs whatever the define form returned, saving AvailViews as it stands
                        ' after that form closes.
                        Me.ToolkitPreferences.SaveModulesDataSet(Me.HostFramework, Me.AvailViews)
                    Else

                        If Me.HostFramework.ActDatabase.IsSubscriber Then
                            MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If
            End If
            EntityTemplates.Dispose()

            ' Reloads from preferences even when the template picker was cancelled, so the grid
            ' shows what was saved.
            Me.RefreshUI()
        Catch ex As Exception
            ' Log this error.
            LogError.Write(ex, "uiBtnNewTable_Click")
        End Try


    End Sub
End Class
