Imports Act.SessionManagement
Imports Act.UI
Imports Act.Framework

''' <summary>
''' OK and Cancel close the dialog with the matching DialogResult.
''' </summary>
Public Class frmOppToQuickBooks

#Region "Declarations"

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private EntityOppManager As Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)
    Private EntityProManager As Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)
    Private PreferencesDuplicate As Preferences_View
    Dim LogFile As Boolean = False

#End Region


    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesDuplicate As Preferences_View)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Save the application reference.
        Me.HostApplication = HostApplication
        ' Save the framework reference.
        Me.HostFramework = HostFramework
        'Save Preferences
        Me.PreferencesDuplicate = PreferencesDuplicate

        ' Logging is on only when DisplayErrors.txt exists in the support folder under the
        ' preference path. This is checked once, so adding or removing the file later does not
        ' affect this form.
        If IO.File.Exists(Utilities.GallanexEnumorators.GetPreferencePath() & "\" & Utilities.GallanexEnumorators.GallanexSupportFolder & "\" & "DisplayErrors.txt") Then
            LogFile = True
        Else : LogFile = False
        End If

    End Sub


End Class
