Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.OpportunityPipelines
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.KeySets
Imports Act.UI
Imports Act.UI.MainUi
Imports Act.Windows.Forms
Imports Act.Framework.ContactGroups
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.WebService
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.CommandBars
Imports Act.Framework.Opportunities
Imports Act.UI.Core

' The members of usrViewGeneric that the plug-in (Gallanex.UI.Impact: ImpactforACT, frmViewGeneric,
' usrTabControlGeneric) calls and only 024's copies hold: the constructor with host application type and no
' ImpactforACT/component style (024's usrViewGeneric.10.vb signature, over 025's constructor),
' and the selected contacts of the grid without the OnlySelected argument, with the GetContactList(GridEX) it
' reads them by (024's usrViewGeneric.8.vb).
Partial Public Class usrViewGeneric

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal HostApplicationType As GallanexEnumorators.HostApplicationType, ByVal HostTableName As ACTData.ACTTableName, ByVal EntityName As String, ByVal Preferences As Preferences_Impact, ByVal RuntimeMode As Boolean, ByVal StartDataSetPath As String, ByVal DisconnectedDatabaseName As String, ByVal UniquePreferenceFolderName As String)
        ' 025's constructor does the work (it sets the host and the entity, calls InitializeComponent
        ' and ImpactInitializeComponent): without the plug-in object, and with no fixed component
        ' style, so the saved list, chart and pivot visibility stay as they are.
        Me.New(HostApplication, HostFramework, Nothing, EntityViewMode, EntityTabMode, GallanexEnumorators.ComponentStyle.None, HostTableName, EntityName, Preferences, RuntimeMode, StartDataSetPath, DisconnectedDatabaseName, UniquePreferenceFolderName, HostApplicationType)
    End Sub


  ''' <summary>
  ''' Builds the list from every selected record row, not just the current row.
  ''' </summary>
  Public ReadOnly Property GetContactListSelected() As Act.Framework.Contacts.ContactList
    Get
      Return GetContactList(Me.usrGridExGeneric.GridEX)
    End Get
  End Property
  Public ReadOnly Property GetContactList(ByVal cGridEX As Janus.Windows.GridEX.GridEX) As Act.Framework.Contacts.ContactList
    Get
      Try
        If cGridEX Is Nothing Then Return Nothing
        Dim i As Integer = 0
        ' The first pass counts only record rows so the array can be sized before it is filled.
        ' Group headers and other non-record rows in the selection are skipped in both passes.
        For Each S As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
          If S.GetRow.RowType = RowType.Record Then i += 1
        Next
        Dim G() As Guid = New Guid(i - 1) {}
        Dim iRow As Integer = 0
        For Each S As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
          If S.GetRow.RowType = RowType.Record Then
            ' GetContact returns Nothing for a row it cannot resolve. Reading .ID then throws,
            ' which is caught below, so one bad row makes the whole selection come back as
            ' Nothing.
            G(iRow) = GetContact(S.GetRow).ID
            iRow += 1
          End If
        Next
        Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, G)
      Catch ex As Exception
        LogError.Write(ex, "GetContactList:GridEx")
      End Try
      Return Nothing
    End Get
  End Property

End Class
