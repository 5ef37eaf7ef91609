' Keeps the opportunity grid in step with the Opportunities table of oDSOpportunities. The two
' grid methods bind or unbind that table, and when called from another thread they run themselves
' again on the UI thread. Single opportunities are added, updated or removed by looking up their
' ID string as the table key. A missing opportunity or a deletion event instead triggers a full
' reload through RefreshOpportunityListPlus. Each method logs its own exceptions under its name
' and does not rethrow them.
Imports Gallanex.Common.Utilities
Imports Act.Framework.Accounts
Imports Gallanex.Common.Classes
Imports Gallanex.Common.WebService
Imports Act.Framework.Base
Imports Janus.Windows.UI.CommandBars
Imports Act.Framework.Tasks
Imports Act.Framework

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl


#Region " WinControls "

#Region " usrGridExTasks "
#End Region

#End Region

#Region " DataSet "
#End Region

    Public Sub SetGridExDataBinding()
        Try
            If Me.usrGridExOpps.GridEX_Opps.InvokeRequired Then
                ' Off the UI thread, the same method is passed to Invoke and runs again on the
                ' control's thread, where InvokeRequired is false and the else branch does the
                ' work.
                Dim d As New SetDataBindingCallback(AddressOf SetGridExDataBinding)
                Me.Invoke(d)
            Else
                ' The table is bound only while the grid has no source, so repeated calls keep the
                ' existing binding, while color rules are reapplied each time.
                If Me.usrGridExOpps.GridEX_Opps.DataSource Is Nothing Then
                    Me.usrGridExOpps.GridEX_Opps.SetDataBinding(Me.oDSOpportunities.Tables("Opportunities"), "")
                End If
                BindColorsGridEx(PreferencesOLP.xmlFileNameColorRules, True)

                Me.usrGridExOpps.GridEX_Opps.Row = -3
                Me.usrGridExOpps.GridEX_Opps.Refresh()
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetGridExDataBinding")
        End Try
    End Sub

    Public Sub SetGridExDataSourceNothing()
        Try
            If Me.usrGridExOpps.GridEX_Opps.InvokeRequired Then
                Dim d As New SetDataSourceCallback(AddressOf SetGridExDataSourceNothing)
                Me.Invoke(d)
            Else
                ' Clearing the source lets the next SetGridExDataBinding call bind the table
                ' again.
                Me.usrGridExOpps.GridEX_Opps.DataSource = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetGridExDataSourceNothing")
        End Try
    End Sub

#Region " Add Item To Opportunities Datatable "
    Public Sub AddOpportunityToList(ByVal Opportunity As Act.Framework.Opportunities.Opportunity)
        Try
            If Opportunity Is Nothing Then
                RefreshOpportunityListPlus()
                Exit Sub
            End If

            'Find the Row
            Dim row As DataRow = Me.oDSOpportunities.Tables("Opportunities").Rows.Find(Opportunity.ID.ToString)

            ' Rows.Find needs a primary key on the table. A found row is refilled in place;
            ' otherwise a new row is filled before it is added, so its key is set when it joins
            ' the collection.
            If Not row Is Nothing Then
                'Update existing row
                Gallanex.Common.Classes.Opportunities.PopulateOpportunityRowGridExMutable(Me.HostFramework, row, Opportunity, Me.usrGridExOpps.GridEX_Opps, "", RTFBox, True, True, True, True, True, True, True)
            Else
                'Add new row
                Dim newRow As DataRow = Me.oDSOpportunities.Tables("Opportunities").NewRow

                Gallanex.Common.Classes.Opportunities.PopulateOpportunityRowGridExMutable(Me.HostFramework, newRow, Opportunity, Me.usrGridExOpps.GridEX_Opps, "", RTFBox, True, True, True, True, True, True, True)
                Me.oDSOpportunities.Tables("Opportunities").Rows.Add(newRow)

            End If

        Catch ex As Exception
            LogError.Write(ex, "AddOpportunityToList")
        End Try
    End Sub
#End Region

#Region " Handlers "
    Friend Sub Opportunities_AddOpportunity(ByVal opportunityName As String, ByVal opportunityID As Guid)
        Try
            ' If the lookup yields Nothing, AddOpportunityToList reloads the whole list.
            Dim org As Act.Framework.Opportunities.Opportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, opportunityID)
            Me.AddOpportunityToList(org)
        Catch ex As Exception
            LogError.Write(ex, "Opportunities_AddOpportunity")
        End Try
    End Sub

    Friend Sub Opportunities_OpportunityDeleted(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The deletion event names no opportunity, so the whole list is rebuilt.
            RefreshOpportunityListPlus()
        Catch ex As Exception
            LogError.Write(ex, "Opportunities_OpportunityDeleted")
        End Try
    End Sub
#End Region

#Region " Remove Item From Opportunities Datable "
    Public Sub RemoveOpportunityFromList(ByVal Opportunity As Act.Framework.Opportunities.Opportunity)

        Try
            If Opportunity Is Nothing Then
                RefreshOpportunityListPlus()
                Exit Sub
            End If

            'Find the Row
            Dim row As DataRow = Me.oDSOpportunities.Tables("Opportunities").Rows.Find(Opportunity.ID.ToString)
            If Not row Is Nothing Then
                ' Delete removes a row added since the last AcceptChanges outright, and only marks
                ' other rows as Deleted.
                row.Delete()
            End If

        Catch ex As Exception
            LogError.Write(ex, "RemoveOpportunityToList")
        End Try
    End Sub
#End Region

End Class
