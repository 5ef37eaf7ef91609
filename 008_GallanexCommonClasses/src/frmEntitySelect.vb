' Lets the user pick a custom view from a grid and returns the chosen table name to callers
' through shared state. On load, RefreshUI fills the grid from the module preferences of the
' current database. Selecting a row records its ViewCustomTableName in the shared
' _CustomTableName, which GetSelectedViewName returns after the dialog closes. OK and double-click
' close with DialogResult.OK only if the required-field check on that table passes. The new-table
' button runs the template and entity-definition dialogs, saves the module list and reloads the
' grid.
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Public Class frmEntitySelect
    Inherits FormGallanex

    ' Objects
    Friend AvailViews As New ModuleOptions.AvailViewsDataTable
    Friend ToolkitPreferences As Preferences_Impact
    ''' <summary>
    ''' Shared, so the value outlives the form instance and is also seen by any other open instance
    ''' of this form.
    ''' </summary>
    Friend Shared _CustomTableName As String
    ' store the selected CustomEntity here 

#Region " Windows Form Designer generated code "

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Preferences_Impact)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
    End Sub

#End Region

    Private Sub frmEntitySelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Rebuilds the preferences object and the grid data on each call. If anything throws, the
    ''' error is logged and the grid keeps its previous data source.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            ToolkitPreferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase)
            AvailViews = ToolkitPreferences.LoadModulesDataSet(HostFramework)
            GridEXViews.DataSource = AvailViews
        Catch ex As Exception
            LogError.Write(ex, ("frmEntitySelect:RefreshUI"))
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing only if reading the field throws. Otherwise it returns the last value
    ''' stored, which is String.Empty after the selection was cleared.
    ''' </summary>
    Friend Shared Function GetSelectedViewName() As String
        Try
            Return _CustomTableName
        Catch ex As Exception
            LogError.Write(ex, ("GetSelectedViewName"))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Keeps the OK button enabled only while a row is selected. The OK handler relies on this
    ''' because it does not check the selection count itself.
    ''' </summary>
    Private Sub GridEXViews_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXViews.SelectionChanged
        If GridEXViews.SelectedItems.Count = 0 Then
            uiBtnOK.Enabled = False
            _CustomTableName = String.Empty
        Else
            uiBtnOK.Enabled = True
            _CustomTableName = CType(GridEXViews.GetRow.DataRow, DataRowView).Item("ViewCustomTableName").ToString
        End If
    End Sub

	Private Sub GridEXViews_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXViews.DoubleClick
		Try
			' The dialog closes with OK only when a row is selected and the required-field check
			' passes; otherwise it stays open on the same selection.
			If GridEXViews.SelectedItems.Count > 0 AndAlso DataSchema.CheckForRequiredFields(HostFramework, _CustomTableName, True) Then
				DialogResult = DialogResult.OK
				Me.Close()
			End If
		Catch ex As Exception
			LogError.Write(ex, ("frmEntitySelect:uiBtnOK_Click"))
		End Try
	End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try
            If DataSchema.CheckForRequiredFields(HostFramework, _CustomTableName, True) Then
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, ("frmEntitySelect:uiBtnOK_Click"))
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The grid is reloaded after the template dialog closes, whatever its result, so views added
    ''' by the definition dialog appear.
    ''' </summary>
    Private Sub uiBtnNewTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnNewTable.Click
        Try
            Dim TemplateDlg As New frmEntityTemplates
            If TemplateDlg.ShowDialog() = DialogResult.OK Then
                ' Demo-data templates are refused here, before any permission check or dialog.
                If TemplateDlg.TemplateLocation = "DEMO_DATA" Then
                    MessageBox.Show("Can not add a template with demo data in the designer. Please select a different template.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ElseIf ACTData.CanUserModifyDatabase(HostFramework) Then
                    Dim CurrentCE As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                    Dim AssignedSchema As Boolean = False
                    ' A failed descriptor lookup is swallowed, which leaves CurrentCE as Nothing
                    ' for the definition dialog.
                    If Not TemplateDlg.TemplateName Is Nothing Then
                        Try
                            CurrentCE = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, TemplateDlg.TemplateName)
                        Catch
                        End Try
                    End If

                    ' In Visual Basic, comparing a string with Nothing treats an empty string as
                    ' equal. So AssignedSchema becomes True only when both the name and the
                    ' location are non-empty. For example, name "X" with location "" gives False.
                    If TemplateDlg.TemplateName <> Nothing And TemplateDlg.TemplateLocation <> Nothing Then
                        AssignedSchema = True
                    End If
					Dim EntityDefinition As New frmEntityDefine(Me.HostApplication, Me.HostFramework, CurrentCE, AvailViews, TemplateDlg.TemplateName, _
                                        TemplateDlg.TemplateLocation, AssignedSchema, Preferences, True)

                    EntityDefinition.ShowDialog()
                    EntityDefinition.Dispose()
                    ' The module list is saved after the definition dialog closes, even when that
                    ' dialog was cancelled.
                    ToolkitPreferences.SaveModulesDataSet(HostFramework, AvailViews)
                Else
                    ' Inform the user they have no privileges to enter data
                    If HostFramework.ActDatabase.IsSubscriber Then
                        MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)


                    Else
                        MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End If
            TemplateDlg.Dispose()
            RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, ("uiBtnNewTable_Click"))
        End Try
    End Sub
End Class
