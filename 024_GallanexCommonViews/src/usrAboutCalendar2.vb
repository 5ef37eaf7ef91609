' Fills an ordering list and several check-box grids on the control from rule tables whose rows
' carry SortID, Column2, isEnabled and KEY columns. LoadListBoxOrder chooses one data set by the
' checked radio button and lists its rows in SortID order. Each Bind method loads a Rules table,
' wraps every row for a Janus GridEX, sorts and binds the wrappers, then attaches a
' CellValueChanged handler. LoadingRow handlers copy each wrapper's Enabled into the row check
' box. CellValueChanged handlers copy the check box back into isEnabled of the table rows whose
' Column2 matches the row key; only the Google grid writes its table to XML at once.
Imports Act.Framework


Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports System.Drawing.Printing

Partial Public Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl


#Region " Variable declaration "

#End Region


#Region " Drag and drop order "



    '*******************************************************
    Private Sub LoadListBoxOrder()
        ' Every branch that fills the list clears it first, so the list holds only the rows of the
        ' data set handled last. An exception stops loading, possibly leaving the list partly
        ' filled, and is only logged.
        Try

            Dim rView As DataRowView

            lbOrder.ValueMember = "Value"
            lbOrder.DisplayMember = "Name"

            ' mOrderItems is reset to an empty list here and nothing in this method adds to it.
            mOrderItems = New ArrayList

            lbOrder.Items.Clear()

            ' The All choice only disables the list and move buttons; the list stays empty because
            ' it was cleared above.
            If UiRadioAll.Checked Then
                lbOrder.Enabled = False
                uiBtnColumnsMoveUp.Enabled = False
                uiBtnColumnsMoveDown.Enabled = False

            End If
            If UiRadioResources.Checked Then
                grpPanelResouceTracking.Enabled = True
            Else
                grpPanelResouceTracking.Enabled = False
            End If

            If UiRadioUser.Checked Then
                Dim oDvUsers As DataView
                lbOrder.Enabled = True
                uiBtnColumnsMoveUp.Enabled = True
                uiBtnColumnsMoveDown.Enabled = True
                oDvUsers = New DataView
                ' Sorting the view on SortID makes the list follow the stored sort order rather
                ' than the physical row order of the table.
                oDvUsers.Table = odsAvailUsers.Tables("Rules")
                oDvUsers.Sort = "SortID"
                lbOrder.Items.Clear()

                For Each rView In oDvUsers
                    ' With the active-only filter on, each row's Key is parsed as a Guid and
                    ' looked up among the host's users. A key that is not a Guid throws, which
                    ' ends the whole load through the Catch.
                    If uiChkOnlyActiveUsers.Checked Then

                        If HostFramework.Users.GetUser(New Guid(rView.Item("Key").ToString)).Status = Act.Framework.Users.Status.Active Then
                            ' User items pass KEY and Column2 to ObjectNamed, while the resource,
                            ' type and priority branches pass Column2 for both arguments.
                            lbOrder.Items.Add(New ObjectNamed(rView.Row.Item("KEY"), rView.Row.Item("Column2")))
                        End If
                    Else
                        lbOrder.Items.Add(New ObjectNamed(rView.Row.Item("KEY"), rView.Row.Item("Column2")))
                    End If

                Next
            End If

            If UiRadioResources.Checked Then
                Dim oDvResources As DataView
                lbOrder.Enabled = True
                uiBtnColumnsMoveUp.Enabled = True
                uiBtnColumnsMoveDown.Enabled = True
                oDvResources = New DataView
                oDvResources.Table = odsResouces.Tables("Rules")
                oDvResources.Sort = "SortID"
                lbOrder.Items.Clear()
                For Each rView In oDvResources
                    ' Resource items use Column2 for both arguments, so each one is identified by
                    ' its displayed text.
                    lbOrder.Items.Add(New ObjectNamed(rView.Row.Item("Column2"), rView.Row.Item("Column2")))
                Next
            End If


            If UiRadioType.Checked Then
                Dim oDvTypes As DataView
                lbOrder.Enabled = True
                uiBtnColumnsMoveUp.Enabled = True
                uiBtnColumnsMoveDown.Enabled = True
                oDvTypes = New DataView
                oDvTypes.Table = odsTypes.Tables("Rules")
                oDvTypes.Sort = "SortID"
                lbOrder.Items.Clear()
                For Each rView In oDvTypes
                    lbOrder.Items.Add(New ObjectNamed(rView.Row.Item("Column2"), rView.Row.Item("Column2")))
                Next
            End If

            If UiRadioPriorityName.Checked Then
                Dim oDvPriorities As DataView
                lbOrder.Enabled = True
                uiBtnColumnsMoveUp.Enabled = True
                uiBtnColumnsMoveDown.Enabled = True
                oDvPriorities = New DataView
                oDvPriorities.Table = odsPriorities.Tables("Rules")
                oDvPriorities.Sort = "SortID"
                lbOrder.Items.Clear()
                For Each rView In oDvPriorities
                    lbOrder.Items.Add(New ObjectNamed(rView.Row.Item("Column2"), rView.Row.Item("Column2")))
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "ColumnDesigner:LoadListBoxOrder")

        End Try
    End Sub
    '*******************************************************

#End Region

#Region " GridEx - binding "

    Private Sub BindTypesEditForms()

        Try

            ' odsTypesEditForms is kept in a field because
            ' GridEXActivityTypesEdit_CellValueChanged later writes check box changes into its
            ' Rules table.
            odsTypesEditForms = Activities.LoadActivityTypesFromXML(Me.HostFramework, PreferencesCVP.xmlFileNameCalendarTypesEditForm, True)
            Dim arrObject As New ArrayList
            Dim itemKey As Guid
            For Each dRow As DataRow In odsTypesEditForms.Tables("Rules").Rows
                ' The LoadingRow, SelectionChanged and CellValueChanged handlers cast each bound
                ' item to myGridEXFormatCondition and read its Enabled and Key.
                arrObject.Add(GridEx.GridExFunctions.GridExBase(GridEXActivityTypesEdit, dRow, 0, "Column2", itemKey))
            Next

            ' Edit-form types are ordered by Column2, while the project and Google grids are
            ' ordered by SortID.
            Arrays.SortObjectCol(arrObject, 0, arrObject.Count - 1, "Column2")


            GridEXActivityTypesEdit.SetDataBinding(arrObject, "")

            ' No RemoveHandler comes first here, unlike BindGoogleCalendar, so each further call
            ' adds another subscription and the handler then runs once per subscription.
            AddHandler GridEXActivityTypesEdit.CellValueChanged, AddressOf GridEXActivityTypesEdit_CellValueChanged

        Catch ex As Exception
            LogError.Write(ex, "frmAbout:BindTypesEditForms")
        End Try


    End Sub

    Private Sub BindTypesProjects()

        Try

            odsTypesProjects = Activities.LoadActivityTypesFromXML(Me.HostFramework, PreferencesCVP.xmlFileNameCalendarTypesProjects, True)
            Dim arrObject As New ArrayList
            Dim itemKey As Guid
            For Each dRow As DataRow In odsTypesProjects.Tables("Rules").Rows
                arrObject.Add(GridEx.GridExFunctions.GridExBase(GridEXActivityTypesProjects, dRow, 0, "Column2", itemKey))
            Next

            Arrays.SortObjectCol(arrObject, 0, arrObject.Count - 1, "SortID")

            GridEXActivityTypesProjects.SetDataBinding(arrObject, "")

            AddHandler GridEXActivityTypesProjects.CellValueChanged, AddressOf GridEXActivityTypesProjects_CellValueChanged

        Catch ex As Exception
            LogError.Write(ex, "frmAbout:BindTypesProjects")
        End Try


    End Sub
    ''' <summary>
    ''' Only record rows get a check state; other row types are left as they are.
    ''' </summary>
    Private Sub GridEXActivityTypesProjects_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXActivityTypesProjects.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = (CType(e.Row.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition)).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesProjects_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' Reacts only to the selector column. It takes the current row's check state and key and sets
    ''' isEnabled on every Rules row whose Column2 equals that key, duplicates included. Checking a
    ''' row keyed "Call" sets isEnabled to True on each row whose Column2 is "Call". The change
    ''' stays in odsTypesProjects and is not written to disk here.
    ''' </summary>
    Private Sub GridEXActivityTypesProjects_CellValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            If e.Column.ActAsSelector Then

                ' get current item 
                Dim isSelected As Boolean = False
                isSelected = Me.GridEXActivityTypesProjects.GetRow.IsChecked
                Dim currentKey As String = Me.GridEXActivityTypesProjects.GetRow.DataRow.Key

                For Each drCol As DataRow In odsTypesProjects.Tables("Rules").Rows
                    ' Rows with a null Column2 are skipped before the comparison with the key.
                    If Not drCol.Item("Column2") Is DBNull.Value Then
                        If drCol.Item("Column2") = currentKey Then
                            drCol.Item("isEnabled") = isSelected
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesProjects : ")
        End Try
    End Sub

    ''' <summary>
    ''' Works like the project handler, on odsTypesEditForms. It neither updates the wrapper's
    ''' Enabled nor saves the table.
    ''' </summary>
    Private Sub GridEXActivityTypesEdit_CellValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            If e.Column.ActAsSelector Then

                ' get current item 
                Dim isSelected As Boolean = False

                isSelected = Me.GridEXActivityTypesEdit.GetRow.IsChecked
                Dim currentKey As String = Me.GridEXActivityTypesEdit.GetRow.DataRow.Key

                For Each drCol As DataRow In odsTypesEditForms.Tables("Rules").Rows
                    If Not drCol.Item("Column2") Is DBNull.Value Then
                        If drCol.Item("Column2") = currentKey Then
                            drCol.Item("isEnabled") = isSelected
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesEdit : ")
        End Try
    End Sub
    Private Sub GridEXActivityTypesEdit_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXActivityTypesEdit.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = (CType(e.Row.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition)).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesEdit_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' A selected row enables the design button and labels it with that row's key, so a key of
    ''' "Meeting" gives "Design Meeting". With no selection the button is disabled and reverts to
    ''' "Design...".
    ''' </summary>
    Private Sub GridEXActivityTypesEdit_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEXActivityTypesEdit.SelectionChanged
        Try
            If GridEXActivityTypesEdit.SelectedItems.Count > 0 Then
                LabelDesign.Enabled = True
                uiBtnDesignDataEntry.Enabled = True
                uiBtnDesignDataEntry.Text = "Design " & (CType(GridEXActivityTypesEdit.GetRow.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition)).Key
            Else
                LabelDesign.Enabled = False
                uiBtnDesignDataEntry.Enabled = False
                uiBtnDesignDataEntry.Text = "Design..."
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXActivityTypesEdit_SelectionChanged : ")
        End Try
    End Sub

    ''' <summary>
    ''' Both handlers are removed before rebinding and added back afterwards, so after any number of
    ''' calls each is subscribed exactly once.
    ''' </summary>
    Private Sub BindGoogleCalendar()

        Try
            RemoveHandler GridEX_Google.CellValueChanged, AddressOf GridEX_Google_CellValueChanged
            RemoveHandler GridEX_Google.LoadingRow, AddressOf GridEX_Google_LoadingRow

            ' oDSCalendarGoogle is kept in a field because the Google CellValueChanged handler
            ' updates it and writes it back to the same file.
            oDSCalendarGoogle = LoadCalendarGoogleFromXML(PreferencesCVP.xmlFileNameCalendarGoogle)
            'Collection object that will hold our encapsulated objects!
            Dim arrObject As New ArrayList

            Dim itemKey As Guid
            'Populate the collection
            For Each dRow As DataRow In oDSCalendarGoogle.Tables("Rules").Rows
                arrObject.Add(GridEx.GridExFunctions.GridExBase(GridEX_Google, dRow, 0, "COLUMN2", itemKey))
            Next
            ' sort the collection on SortID
            Arrays.SortObjectCol(arrObject, 0, arrObject.Count - 1, "SortID")
            ' set GridEx for collection
            GridEX_Google.SetDataBinding(arrObject, "")

            AddHandler GridEX_Google.CellValueChanged, AddressOf GridEX_Google_CellValueChanged
            AddHandler GridEX_Google.LoadingRow, AddressOf GridEX_Google_LoadingRow
        Catch ex As Exception
            LogError.Write(ex, "frmAbout:BindGoogleCalendar")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' This handler has no Handles clause and is attached only in BindGoogleCalendar.
    ''' </summary>
    Private Sub GridEX_Google_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = (CType(e.Row.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition)).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Google_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' Same matching as the other CellValueChanged handlers, except that it also updates the bound
    ''' wrapper and saves the table immediately.
    ''' </summary>
    Private Sub GridEX_Google_CellValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            If e.Column.ActAsSelector Then

                ' get current item
                Dim isSelected As Boolean = False

                isSelected = Me.GridEX_Google.GetRow.IsChecked
                Dim currentKey As String = Me.GridEX_Google.GetRow.DataRow.Key

                For Each drCol As DataRow In oDSCalendarGoogle.Tables("Rules").Rows
                    If Not drCol.Item("Column2") Is DBNull.Value Then
                        If drCol.Item("Column2") = currentKey Then
                            drCol.Item("isEnabled") = isSelected
                            ' Setting the wrapper's Enabled as well lets GridEX_Google_LoadingRow
                            ' show the new state when the row is loaded again.
                            CType(Me.GridEX_Google.GetRow.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition).Enabled = isSelected
                        End If
                    End If
                Next
                ' AcceptChanges marks the edits as committed, then the whole table is rewritten
                ' with its schema on every toggle, so the file always matches the grid.
                oDSCalendarGoogle.Tables("Rules").AcceptChanges()
                oDSCalendarGoogle.WriteXml(PreferencesCVP.xmlFileNameCalendarGoogle, XmlWriteMode.WriteSchema)

            End If


        Catch ex As Exception
            LogError.Write(ex, "GridEX_Google_CellValueChanged : ")
        End Try
    End Sub


End Class
