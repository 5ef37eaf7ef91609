' Shows the custom sub-entity views from a preferences-backed dataset in a grid and keeps the
' chosen view's name in a shared field that GetSelectedViewName returns. Loading the form calls
' RefreshUI, which builds the preferences object from the Documents folder and the workgroup path,
' then binds the "CustomViews" table. Changing the selection enables OK and records the name. OK
' or a double-click closes with an OK result only when the required-fields check passes. The
' new-table button runs the template and define dialogs, saves the dataset, then reloads the list.
#Region " Imports "
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
#End Region

Public Class frmEntitySelect

#Region "Declarations"
    Friend oDSSubEntities As New DataSet
    ''' <summary>
    ''' Rebuilt on every RefreshUI and used to load and save the sub-entity dataset. It is separate
    ''' from the Preferences passed to the constructor, which are only handed on to frmEntityDefine.
    ''' </summary>
    Friend ToolkitPreferences As Preferences_Impact
    ''' <summary>
    ''' Shared, so the value outlives the form and is common to all instances. Callers read it
    ''' through GetSelectedViewName after ShowDialog returns.
    ''' </summary>
    Friend Shared _CustomTableName As String
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact
#End Region

#Region "Constructor"
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Preferences_Impact)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
    End Sub
#End Region

#Region "Form Events"
    Private Sub frmEntitySelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call RefreshUI()
    End Sub
#End Region

#Region "Methods"
    Private Sub RefreshUI()
        ' Any failure, such as a missing workgroup path, is only logged, and the grid keeps
        ' whatever it was bound to before.
        Try
            Me.ToolkitPreferences = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString())
            oDSSubEntities = ToolkitPreferences.GetSubEntitiesDataSet(Me.HostFramework)
            ' Tables returns Nothing when the dataset has no "CustomViews" table, which leaves the
            ' grid with no data source.
            Me.GridEXViews.DataSource = oDSSubEntities.Tables("CustomViews")
        Catch ex As Exception
            LogError.Write(ex, "frmEntitySelect:RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' Gives whatever the last selection change stored. That is Nothing before any selection and an
    ''' empty string once the selection has been cleared.
    ''' </summary>
    Friend Shared Function GetSelectedViewName() As String
        Try
            Return _CustomTableName
        Catch ex As Exception
            LogError.Write(ex, "GetSelectedViewName")
        End Try
        Return Nothing
    End Function

    Private Sub GridEXViews_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXViews.SelectionChanged
        If Me.GridEXViews.SelectedItems.Count = 0 Then
            Me.uiBtnOK.Enabled = False
            ' Clearing the name keeps a stale view from being passed to the required-fields check
            ' or read by callers.
            _CustomTableName = String.Empty
        Else
            Me.uiBtnOK.Enabled = True
            ' Takes the "Name" column of the current row's underlying DataRowView.
            _CustomTableName = CType(Me.GridEXViews.GetRow.DataRow, DataRowView).Item("Name").ToString
        End If
    End Sub

    Private Sub GridEXViews_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXViews.DoubleClick
        Try
            'See if any required fields exist
            If Me.GridEXViews.SelectedItems.Count > 0 AndAlso DataSchema.CheckForRequiredFields(Me.HostFramework, _CustomTableName, True) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmEntitySelect:uiBtnOK_Click")
        End Try
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try
            'See if any required fields exist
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
    Private Sub uiBtnNewTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNewTable.Click
        Try
            'Get template that user wants to apply
            Dim oEntitiesfrm As New frmEntityTemplates()
            If oEntitiesfrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                'Show define table screen starting from template selected
                If oEntitiesfrm.TemplateLocation = "DEMO_DATA" Then
                    MessageBox.Show("Can not add a template with demo data in the designer. Please select a different template.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    'Verify that user has proper roles
                    If ACTData.CanUserModifyDatabase(Me.HostFramework) Then
                        Dim oEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                        ' If the descriptor lookup fails it stays Nothing, and the define dialog
                        ' is opened without one.
                        If Not oEntitiesfrm.TemplateName Is Nothing Then
                            Try
                                oEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, oEntitiesfrm.TemplateName)
                            Catch ex As Exception
                                Debug.WriteLine("Could not find custom entity descriptor")
                            End Try
                        End If

                        Dim bCopyFromTemplate As Boolean = False
                        ' With strings, VB compares Nothing as an empty string, so an empty name
                        ' or location also counts as missing. Copying from the template needs both
                        ' values.
                        If oEntitiesfrm.TemplateName <> Nothing And oEntitiesfrm.TemplateLocation <> Nothing Then
                            bCopyFromTemplate = True
                        End If


                        Dim frmDefinetable As New frmEntityDefine(Me.HostApplication, Me.HostFramework, oEntityDescriptor, Me.oDSSubEntities, oEntitiesfrm.TemplateName, oEntitiesfrm.TemplateLocation, bCopyFromTemplate, Me.Preferences, True)
                        frmDefinetable.ShowDialog()
                        ' frmEntityDefine received oDSSubEntities, and the save call that follows
                        ' writes that dataset, with any changes, to the local preferences file.
                        frmDefinetable.Dispose()
                        'Flush settings to local file
                        Me.ToolkitPreferences.SaveSubEntitiesDataSet(oDSSubEntities)

                    Else
                        'Give error message if the user does not have write 
                        'permissions
                        If Me.HostFramework.ActDatabase.IsSubscriber Then
                            ' Subscriber databases get an informational notice. Other users
                            ' without rights get the privileges warning.
                            MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If
            End If
            ' This point is reached on every path that does not throw, so the template dialog is
            ' disposed and RefreshUI reloads oDSSubEntities from the preferences store.
            oEntitiesfrm.Dispose()

            'Refresh list of views that may have been added
            Call RefreshUI()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnNewTable_Click")
        End Try
    End Sub
#End Region

End Class
