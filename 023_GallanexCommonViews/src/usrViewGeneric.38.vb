' Keeps the view's filter indicator in step with the grid by passing it two counts: the rows the
' grid currently holds and a total taken from the host application's state or from this control's
' own data. The host table decides where the total comes from. The grid's own count serves as the
' total when no other source exists. Exceptions are logged rather than raised, so a failed refresh
' leaves the indicator as it was.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Classes
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports Gallanex.Common.ImportEngine
Imports System.Drawing.Printing
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports DevComponents.DotNetBar
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Reporting
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Toolkit
Imports System.Security.Cryptography.X509Certificates
Imports DevExpress.Utils.DirectXPaint
Imports DevExpress.XtraGauges.Core.Base
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Private Sub RefreshLookupIndicator()
        ' Nothing is updated until the host is logged on and its application type is known,
        ' because the state lists and table name read below come from the host.
        If HostFramework.IsLoggedOn = False Then Exit Sub
        If HostApplicationType = Utilities.GallanexEnumorators.HostApplicationType.Unknown Then Exit Sub
        Try
            Select Case HostTableName
                Case ACTData.ACTTableName.Contacts
                    ' With 25 rows in the grid and 100 contacts in the current list, the indicator
                    ' gets (25, 100); with no list it gets (25, 25), so both counts match.
                    If HostApplication.ApplicationState.CurrentContactList IsNot Nothing Then
                        FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, HostApplication.ApplicationState.CurrentContactList.Count)
                    Else
                        FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, usrGridExGeneric.GridEX.RecordCount)
                    End If
                Case ACTData.ACTTableName.Companies
                    If HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing Then
                        FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, HostApplication.ApplicationState.CurrentCompanyList.Count)
                    Else
                        FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, usrGridExGeneric.GridEX.RecordCount)
                    End If

                Case ACTData.ACTTableName.ContactsCompanies
                    ' The combined contacts/companies table takes its total from the current group
                    ' list.
                    If HostApplication.ApplicationState.CurrentGroupList IsNot Nothing Then
                        FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, HostApplication.ApplicationState.CurrentGroupList.Count)
                    Else
                        FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, usrGridExGeneric.GridEX.RecordCount)
                    End If
                Case ACTData.ACTTableName.Opportunities
                    If HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing Then
                        FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, HostApplication.ApplicationState.CurrentOpportunities.Count)
                    Else
                        FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, usrGridExGeneric.GridEX.RecordCount)
                    End If
                    Exit Sub
                Case Else
                    ' Without a filter condition the indicator is reset to (0, 0) and no other
                    ' source is consulted.
                    If FilterEditorJanus.FilterCondition Is Nothing Then
                        FilterIndicatorUpdate(0, 0)
                        Exit Sub
                    End If
                    If oDSEntitySubItems IsNot Nothing Then
                        ' The EntityItems table row count is preferred over EntityList when the
                        ' dataset holds that table.
                        If oDSEntitySubItems.Tables("EntityItems") IsNot Nothing Then
                            FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, oDSEntitySubItems.Tables("EntityItems").Rows.Count)
                        Else
                            ' If the dataset lacks that table and EntityList is Nothing, no update
                            ' is made, unlike the branch below, which falls back to the grid
                            ' count.
                            If EntityList IsNot Nothing Then
                                FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, EntityList.Count)
                            End If
                        End If
                    Else
                        If EntityList IsNot Nothing Then
                            FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, EntityList.Count)
                        Else
                            FilterIndicatorUpdate(usrGridExGeneric.GridEX.RecordCount, usrGridExGeneric.GridEX.RecordCount)
                        End If
                    End If


            End Select


        Catch ex As Exception
            ' The exception is logged and not rethrown, so callers never see a refresh failure.
            LogError.Write(ex, "RefreshFilterIndicator")
        End Try
    End Sub

End Class
