' Code for a user control that hosts a generic custom sub-entity list and builds filters for it.
' ImpactInitializeComponent sets grid styles and toolbar captions for the host table, embeds a
' usrGridExGeneric, resolves the entity manager, loads preferences, attaches host handlers and
' sets menu state. Each step has its own Try, so a failure is logged under its own tag and the
' later steps still run. The Criteria helpers turn the enabled rows of dsAvailableUsers and the
' checked picklist rows of GridEX_Custom1 and GridEX_Custom2 into framework filter clauses or into
' bracketed strings whose terms are joined with OR.
Imports System.Data.SqlClient

Imports Act.Framework
Imports Act.Framework.Notebooks
Imports Act.Framework.Serialization

Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.Services
Imports Act.UI


Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Reporting
Imports System.Windows.Forms
Imports System.Collections.Specialized.BitVector32

Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Host handlers are detached at the start and attached again later. A blank EntityName shows
    ''' an error box and skips grid creation, the entity manager, preferences, binding and menu
    ''' setup. Edit mode, the Files filter setting and handler attachment still run afterwards in
    ''' that case.
    ''' </summary>
    Private Sub ImpactInitializeComponent()
        Try
            Try
                RemoveHostAppplicationHandlers()
            Catch ex As Exception
                LogError.Write(ex, "RemoveHostAppplicationHandlers")
            End Try
            'GridEx Custom Formatting of Picklist data.
            Try
                GridEX.GridExFunctions.GridExSetDefaultStyleFilters(GridEX_AvailUsers)
                GridEX.GridExFunctions.GridExSetDefaultStyleFilters(GridEX_Custom1)
                GridEX.GridExFunctions.GridExSetDefaultStyleFilters(GridEX_Custom2)
                GridEX.GridExFunctions.GridExSetDefaultStyleFilters(GridEX_Queries)
                GridEX.GridExFunctions.GridExSetDefaultStyleFilters(GridEX_ColorRules)
            Catch ex As Exception
                LogError.Write(ex, "GridExSetDefaultStyleFilters")
            End Try
            Try
                ' Only the Diaries, Attachments, Approvals and Projects tables turn the refresh
                ' button into "Edit..." with image 1 and show the lookup manager button. Every
                ' other table keeps the designer caption.
                Select Case HostTableName
                    Case Classes.ACTData.ACTTableName.Diaries, Classes.ACTData.ACTTableName.Attachments, Classes.ACTData.ACTTableName.Approvals, Classes.ACTData.ACTTableName.Projects
                        bbRefreshPanels.Caption = "Edit..."
                        bbRefreshPanels.ImageIndex = 1
                        btnManageLookups.Visible = True
                    Case Else
                        'leave name alone.
                End Select
            Catch ex As Exception
                LogError.Write(ex, "HostTableName")
            End Try

            If EntityName = String.Empty Then
                MessageBox.Show("usrViewGeneric:New: Entityname cannot be blank.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Try
                    ' The embedded grid is created only when none exists yet, so calling this
                    ' again reuses it. On mobile the panel gets 10-pixel padding on the left and
                    ' right and a WhiteSmoke backing. The grid fills the panel and is brought to
                    ' the front over other panel content.
                    If Me.usrGridExGeneric Is Nothing Then
                        Me.usrGridExGeneric = New Gallanex.Common.Views.usrGridExGeneric(Me.HostApplication, Me.HostFramework, Me)
                        If Utilities.Computer.isMobile Then
                            uiPanelSubEntityList.BackColor = Color.WhiteSmoke
                            uiPanelSubEntityList.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
                        End If
                        uiPanelSubEntityList.Controls.Add(Me.usrGridExGeneric)
                        Me.usrGridExGeneric.Dock = System.Windows.Forms.DockStyle.Fill
                        Me.usrGridExGeneric.Visible = True
                        Me.usrGridExGeneric.BringToFront()
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "usrViewGeneric:New:usrGridExGeneric")
                End Try
                Try
                    ' This step needs the grid from the step above, because SetEntityManager
                    ' writes the grid's lblEntityDisplayName. If grid creation failed, the
                    ' resulting exception is caught and logged here.
                    SetEntityManager(EntityName)
                Catch ex As Exception
                    LogError.Write(ex, "usrViewGeneric")
                End Try
                Try
                    RefreshIcons()
                Catch ex As Exception
                    LogError.Write(ex, "ImpactInitializeComponent:RefreshIcons")
                End Try

                ' DEFAULT  Initialise this users Preferences entities
                Try
                    ' Defaults are set first and stored preferences are loaded second. Both run in
                    ' one Try, so a failure in SetDefaultPreferences also skips LoadPreferences.
                    SetDefaultPreferences()
                    LoadPreferences()
                Catch ex As Exception
                    LogError.Write(ex, "LoadPreferences")
                End Try
                Try
                    AddHostAppplicationHandlers()
                Catch ex As Exception
                    LogError.Write(ex, "AddHostAppplicationHandlers")
                End Try

                Try
                    ' A new BindingSource is created on each pass, replacing any earlier one
                    ' before the view and tab modes are assigned.
                    EntityBindingSource = New System.Windows.Forms.BindingSource
                    Me.EntityViewMode = EntityViewMode
                    Me.EntityTabMode = Me.EntityTabMode
                Catch ex As Exception
                    LogError.Write(ex, "Forms.BindingSource")
                End Try
                Try
                    SetMenuConditions(False)
                Catch ex As Exception
                    LogError.Write(ex, "SetMenuConditions")
                End Try
            End If

            Try
                ' The edit mode comes from the "EditSwitch" preference even when EntityName was
                ' blank. If reading the preference throws, the exception is logged and the rest
                ' still runs.
                GridexSetEditMode(PreferencesEntity.GetValue("EditSwitch"))
            Catch ex As Exception
                LogError.Write(ex, "GridexSetEditMode")
            End Try

            ' For the Files table the filter editor does not apply filter changes by itself.
            If Me.HostTableName = ACTData.ACTTableName.Files Then
                FilterEditorJanus.AutoApply = False
            End If
            Try
                AddHostAppplicationHandlers()
            Catch ex As Exception
                LogError.Write(ex, "AddHostAppplicationHandlers")
            End Try

        Catch ex As Exception
            LogError.Write(ex, "ImpactInitializeComponent")
        End Try

    End Sub
    Private Sub Activities_EventAfterDelete(Activity As Act.Framework.Activities.Activity)
    End Sub
    ''' <summary>
    ''' When the framework is not logged on, this returns at once and leaves EntityManager and the
    ''' captions unchanged. Otherwise the descriptor is looked up by name and a typed sub-entity
    ''' manager is fetched from it. The grid label and the "New ..." caption use the managed
    ''' entity's display name, or the raw EntityName when there is no manager. For example, no
    ''' manager with EntityName "Projects" gives the caption "New Projects". Metadata exceptions are
    ''' shown to the user; any other exception is only logged.
    ''' </summary>
    Private Sub SetEntityManager(ByVal EntityName As String)
        Try
            If Not HostFramework.IsLoggedOn Then Exit Sub
            EntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
            If EntityDescriptor IsNot Nothing Then
                EntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Classes.CustomSubEntityGallanex)(EntityDescriptor)
            End If
            ' This tests the field and not the result of this call. When the descriptor is
            ' Nothing, a manager kept from an earlier call still supplies the captions.
            If EntityManager IsNot Nothing Then
                usrGridExGeneric.lblEntityDisplayName.Text = EntityManager.ManagedEntity.DisplayName
                bbNew.Caption = "New " & EntityManager.ManagedEntity.DisplayName
            Else
                usrGridExGeneric.lblEntityDisplayName.Text = Me.EntityName
                bbNew.Caption = "New " & Me.EntityName
            End If
        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataException
            Dim errorMessage As String = "ERROR: ACTAPP:CustomEntities.GetSubEntityManager(" & EntityName & ")" & Chr(13) & Chr(13) & ex.Message & Chr(13) & Chr(13) & "Please contact Sage/ACT support."
            MessageBox.Show(errorMessage, "ACTAPP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "NEW:AfterInit:EntityName=" + Me.EntityName.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Wraps one date-range criterion on the given field in a single FilterClause, with
    ''' UseShortDateTime set to True. CriteriaDateOpportunity does the same for an opportunity field
    ''' descriptor.
    ''' </summary>
    Friend Function CriteriaDate(CreatedFieldDescriptor As ComponentModel.PropertyDescriptor, cStartDate As Date, cEndDate As Date) As Act.Framework.IFilterCriteria
        Dim mFilterClause As Act.Framework.FilterClause = Nothing
        Dim mDateCriteria As New Act.Framework.DateFilterCriteria(CreatedFieldDescriptor, cStartDate, cEndDate)
        mDateCriteria.UseShortDateTime = True
        mFilterClause = New Act.Framework.FilterClause(New Act.Framework.IFilterCriteria() {mDateCriteria})
        Return mFilterClause
    End Function
    Friend Function CriteriaDateOpportunity(DateFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor, cStartDate As Date, cEndDate As Date) As Act.Framework.IFilterCriteria
        Dim mFilterClause As Act.Framework.FilterClause = Nothing
        Dim mDateCriteria As New Act.Framework.DateFilterCriteria(DateFieldDescriptor, cStartDate, cEndDate)
        mDateCriteria.UseShortDateTime = True
        mFilterClause = New Act.Framework.FilterClause(New Act.Framework.IFilterCriteria() {mDateCriteria})
        Return mFilterClause
    End Function
    Friend Function CriteriaColumnUsers(ManagerIDFieldDescriptor As ComponentModel.PropertyDescriptor) As Act.Framework.Lookups.Criteria
        Dim iCount As Integer
        Dim mItemCriteria As Act.Framework.Lookups.Criteria = Nothing
        Try
            For Each avRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                If avRow("isEnabled") = "TRUE" Then iCount += 1
            Next
            Dim TotalAvailUserCount As Integer
            If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                TotalAvailUserCount = AryUsers.Count
            Else
                TotalAvailUserCount = dsAvailableUsers.Tables("Rules").Rows.Count
            End If


        Catch ex As Exception
            LogError.Write(ex, "CriteriaUsers=" + EntityName.ToString)
        End Try
        Return mItemCriteria
    End Function
    ''' <summary>
    ''' Counts the "Rules" rows whose isEnabled is "TRUE". When Calendar.OnlyActiveUsers is "TRUE"
    ''' the total is AryUsers.Count, otherwise it is all rule rows. With 5 rows, 2 enabled and the
    ''' preference not set, 2 differs from 5, so the clause ORs 2 EqualTo criteria on the manager
    ''' field.
    ''' </summary>
    Friend Function CriteriaUsers(ManagerIDFieldDescriptor As ComponentModel.PropertyDescriptor) As Act.Framework.IFilterCriteria
        Dim iCount As Integer
        Dim mFilterClause As Act.Framework.FilterClause = Nothing
        Try
            For Each avRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                If avRow("isEnabled") = "TRUE" Then iCount += 1
            Next
            Dim TotalAvailUserCount As Integer
            If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                TotalAvailUserCount = AryUsers.Count
            Else
                TotalAvailUserCount = dsAvailableUsers.Tables("Rules").Rows.Count
            End If
            ' When no rows are enabled or all of them are, the else branch builds a clause with
            ' one criterion. That criterion compares the field to a freshly generated Guid.
            If iCount <> 0 And TotalAvailUserCount <> iCount Then
                ' The array is sized to the enabled count. iCounter advances for every enabled
                ' row, so each slot index is that row's rank among the enabled rows.
                Dim mUserCriteria(iCount - 1) As Act.Framework.IFilterCriteria
                Dim iCounter As Integer = 0
                For Each avRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                    If avRow("isEnabled") = "TRUE" Then
                        Dim myIDs(0) As Guid
                        ' The Key column must hold Guid text. A bad value throws, the exception is
                        ' logged, and the function returns Nothing because no clause has been
                        ' assigned yet.
                        myIDs(0) = New Guid(avRow.Item("Key").ToString)
                        Dim myContact As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, myIDs)
                        If myContact IsNot Nothing Then
                            If myContact.Count > 0 Then
                                mUserCriteria(iCounter) = New Act.Framework.ComparisonFilterCriteria(ManagerIDFieldDescriptor, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, myContact.Item(0))
                            End If

                        End If
                        iCounter = iCounter + 1
                    End If
                Next
                mFilterClause = New Act.Framework.FilterClause(mUserCriteria, Act.Framework.FilterClause.LogicalConnector.Or)
            Else
                Dim mUserCriteria(0) As Act.Framework.IFilterCriteria
                mUserCriteria(0) = New Act.Framework.ComparisonFilterCriteria(ManagerIDFieldDescriptor, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, Guid.NewGuid)
                mFilterClause = New Act.Framework.FilterClause(mUserCriteria, Act.Framework.FilterClause.LogicalConnector.Or)
            End If


        Catch ex As Exception
            LogError.Write(ex, "CriteriaUsers=" + EntityName.ToString)
        End Try
        Return mFilterClause
    End Function
    ''' <summary>
    ''' Uses the same counting rule as CriteriaUsers but returns text. Enabled contacts found for
    ''' entity "Projects", such as Ann and O'Neil, give ([Projects].[Record_Manager]  =  'Ann' OR
    ''' [Projects].[Record_Manager]  =  'O''Neil'). Single quotes are doubled. When none or all rows
    ''' are enabled, the result is an empty string rather than a clause.
    ''' </summary>
    Friend Function CriteriaUsersAsString(ManagerIDFieldDescriptor As ComponentModel.PropertyDescriptor) As String
        Dim Criteria As String = String.Empty
        Dim iCount As Integer
        Try
            For Each avRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                If avRow("isEnabled") = "TRUE" Then iCount += 1
            Next
            Dim TotalAvailUserCount As Integer
            If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                TotalAvailUserCount = AryUsers.Count
            Else
                TotalAvailUserCount = dsAvailableUsers.Tables("Rules").Rows.Count
            End If
            If iCount <> 0 And TotalAvailUserCount <> iCount Then
                Dim iCounter As Integer = 0
                For Each avRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                    If avRow("isEnabled") = "TRUE" Then
                        Dim myIDs(0) As Guid
                        myIDs(0) = New Guid(avRow.Item("Key").ToString)
                        Dim myContact As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, myIDs)
                        If myContact IsNot Nothing Then
                            If myContact.Count > 0 Then
                                ' IIf puts " OR " before every term except the first, so the list
                                ' never starts with a connector.
                                Criteria = Criteria + IIf(Criteria = String.Empty, "", " OR ") + "[" + EntityName + "].[Record_Manager] " + " =  '" + Replace(myContact(0).FullName, "'", "''") + "'"
                            End If
                        End If
                        iCounter = iCounter + 1
                    End If
                Next

                ' The parentheses go on only when at least one contact was found, so an empty
                ' result stays empty.
                If Criteria <> String.Empty Then Criteria = "(" + Criteria + ")"
            Else
                ' all are enabled...
                ' do nothing
            End If


        Catch ex As Exception
            LogError.Write(ex, "CriteriaUsersAsString=" + EntityName.ToString)
        End Try
        Return Criteria
    End Function

    ''' <summary>
    ''' Each checked row of GridEX_Custom1 is cast to a PickListItem. Its Value is compared with the
    ''' column named by the descriptor's DisplayName, with quotes doubled and terms joined by OR
    ''' inside parentheses. A Nothing descriptor or no checked rows gives an empty string.
    ''' </summary>
    Friend Function CriteriaCustom1AsString(Custom1FieldDescriptor As ComponentModel.PropertyDescriptor) As String
        Dim Criteria As String = String.Empty
        Try
            If Custom1FieldDescriptor IsNot Nothing Then
                Dim iCounter As Integer = 0
                For Each Row As Janus.Windows.GridEX.GridEXRow In GridEX_Custom1.GetCheckedRows
                    Dim myRow As Act.Framework.PickLists.PickListItem = CType(Row.DataRow, Act.Framework.PickLists.PickListItem)

                    Criteria = Criteria + IIf(Criteria = String.Empty, "", " OR ") + "[" + EntityName + "].[" + Custom1FieldDescriptor.DisplayName + "] " + " =  '" + Replace(CStr(CType(Row.DataRow, Act.Framework.PickLists.PickListItem).Value), "'", "''") + "'"
                    iCounter = iCounter + 1
                Next

                If Criteria <> String.Empty Then Criteria = "(" + Criteria + ")"
            End If
        Catch ex As Exception
            LogError.Write(ex, "CriteriaCustom1AsString=" + EntityName.ToString)
        End Try
        Return Criteria
    End Function
    ''' <summary>
    ''' Works like CriteriaCustom1AsString, but reads the checked rows of GridEX_Custom2 and the
    ''' second custom field's display name.
    ''' </summary>
    Friend Function CriteriaCustom2AsString(Custom2FieldDescriptor As ComponentModel.PropertyDescriptor) As String
        Dim Criteria As String = String.Empty
        Try
            If Custom2FieldDescriptor IsNot Nothing Then
                Dim iCounter As Integer = 0
                For Each Row As Janus.Windows.GridEX.GridEXRow In GridEX_Custom2.GetCheckedRows
                    Dim myRow As Act.Framework.PickLists.PickListItem = CType(Row.DataRow, Act.Framework.PickLists.PickListItem)

                    Criteria = Criteria + IIf(Criteria = String.Empty, "", " OR ") + "[" + EntityName + "].[" + Custom2FieldDescriptor.DisplayName + "] " + " =  '" + Replace(CStr(CType(Row.DataRow, Act.Framework.PickLists.PickListItem).Value), "'", "''") + "'"
                    iCounter = iCounter + 1
                Next

                If Criteria <> String.Empty Then Criteria = "(" + Criteria + ")"
            End If
        Catch ex As Exception
            LogError.Write(ex, "CriteriaCustom2AsString=" + EntityName.ToString)
        End Try
        Return Criteria
    End Function

End Class
