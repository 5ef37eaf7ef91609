Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views

''' <summary>
''' Written: the Sidekick's custom-table view (no folder holds its version; Impact's copy takes eight
''' arguments and builds its view in the constructor). It is named by its view URN and holds one
''' list view (usrViewGeneric) of the custom table it names.
''' </summary>
Public Class usrCustomViewControl
    Inherits System.Windows.Forms.UserControl

    Public ViewURN As String = String.Empty
    Public EntityName As String = String.Empty
    Public usrViewGeneric As usrViewGeneric

    Public Sub New(ByVal ViewURN As String, ByVal EntityName As String)
        MyBase.New()
        Me.ViewURN = ViewURN
        Me.EntityName = EntityName
        Me.BackColor = System.Drawing.Color.White
        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Creates the list view of the custom table and fills it; it stays Nothing when that fails.
    ''' </summary>
    Public Sub AddusrViewGeneric(ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Preferences_Impact)
        Try
            usrViewGeneric = New usrViewGeneric(Nothing, HostFramework, GallanexEnumorators.EntityViewMode.Lookup, GallanexEnumorators.EntityTabMode.None, _
                GallanexEnumorators.HostApplicationType.SideKick, ACTData.ACTTableName.CustomTables, EntityName, Preferences, True, String.Empty, String.Empty, String.Empty)
            usrViewGeneric.Dock = DockStyle.Fill
            Me.Controls.Add(usrViewGeneric)
            usrViewGeneric.RefreshList(True)
        Catch ex As Exception
            usrViewGeneric = Nothing
            LogError.Write(ex, "usrCustomViewControl.AddusrViewGeneric")
        End Try
    End Sub

End Class
