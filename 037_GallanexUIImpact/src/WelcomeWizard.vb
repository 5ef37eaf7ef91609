' Copies the plug-in's installed custom-view templates into a folder under My Documents when the
' wrapper is built, then opens the welcome wizard form modally on request. The constructor and
' both show methods share one cached wizard form, which is replaced only once it has been
' disposed. After a newly created form's dialog closes, the sub-entity DataSet is reloaded from
' the preferences. The forced and unforced paths differ only in the skip checks and a DoEvents
' call.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Public Class WelcomeWizard
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private oDSSubEntities As DataSet
    ''' <summary>
    ''' The references are stored before any path work, so they still hold if the template copy
    ''' fails. Any exception is only logged under "PopulateFormsTemplates", and construction still
    ''' completes.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSSubEntities As DataSet)
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.oDSSubEntities = oDSSubEntities
            ' The string pieces join into a path that contains an empty segment between two
            ' backslashes.
            Dim FormTemplatePath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\" & "" & "\Gallanex.Templates\CustomView Templates\"
            If Computer.FolderExists(FormTemplatePath) = False Then
                System.IO.Directory.CreateDirectory(FormTemplatePath)
            End If
            Dim IntallTemplatesDirectory As String = Application.StartupPath & "\Plugins\Gallanex Computing\\CustomViewTemplates\"
            ' Templates are copied only when the install folder exists, with the overwrite
            ' argument False.
            If Computer.FolderExists(IntallTemplatesDirectory) = True Then Computer.CopyDirectory(IntallTemplatesDirectory, FormTemplatePath, False)
        Catch ex As Exception
            LogError.Write(ex, "PopulateFormsTemplates")
        End Try
    End Sub
    ''' <summary>
    ''' Shared by both show methods, so a form that is still alive is shown again rather than
    ''' rebuilt.
    ''' </summary>
    Dim frmWizard As frmWelcomeWizard = Nothing
    Public Sub showDialogWizard()

        ' ShowDialog blocks until the user closes the form, so the DataSet reload runs only
        ' afterwards. A reused hidden form does not trigger a reload.
        If frmWizard Is Nothing OrElse frmWizard.IsDisposed = True Then
            frmWizard = New frmWelcomeWizard(HostApplication, HostFramework, ImpactforACT.Preferences)
            frmWizard.ShowDialog(HostApplication)
            oDSSubEntities = ImpactforACT.Preferences.GetSubEntitiesDataSet(HostFramework)
        ElseIf frmWizard.Visible = False Then
            frmWizard.ShowDialog(HostApplication)
        End If
    End Sub


    Public Sub showWizard(ByVal ForeceOpen As Boolean)
        Dim showwizard As Boolean = True

        ' Without forcing, the wizard is skipped as soon as any custom sub-entity exists, before
        ' any preference is read.
        If ForeceOpen = False AndAlso HostFramework.CustomEntities.GetCustomSubEntities.Length <> 0 Then Exit Sub 'lets not waste time if and  SubEntities exist

        showwizard = True
        ' The text comparison is case-insensitive, so a stored "true" gives "TRUE" and suppresses
        ' the wizard for every database.
        If ImpactforACT.Preferences.GetValue("WelcomeWizard.SkipAlways").ToString.ToUpper = "TRUE" Then showwizard = False
        ' The per-database key appends the current database name, so skipping one database leaves
        ' the others unaffected.
        If ImpactforACT.Preferences.GetValue("WelcomeWizard.SkipDatabase." & HostFramework.CurrentDatabase).ToString.ToUpper = "TRUE" Then showwizard = False
        ' Forcing overrides both skip preferences.
        If ForeceOpen = True Then showwizard = True

        If showwizard = True Then
            If frmWizard Is Nothing OrElse frmWizard.IsDisposed = True Then
                frmWizard = New frmWelcomeWizard(HostApplication, HostFramework, ImpactforACT.Preferences)
                frmWizard.ShowDialog(HostApplication)
                ' Pending window messages are processed after the modal form closes and before the
                ' sub-entity data is reloaded.
                Application.DoEvents()
                oDSSubEntities = ImpactforACT.Preferences.GetSubEntitiesDataSet(HostFramework)
            ElseIf frmWizard.Visible = False Then
                frmWizard.ShowDialog(HostApplication)
            End If
        End If
    End Sub
End Class
