' Drives the date filter panel of a generic entity view: a small grid of preset date ranges plus a
' right-click menu that picks which date field the filter applies to. Choices are kept in
' PreferencesEntity under keys built from EntityName plus ".Filter.CurrentDateField",
' ".Filter.CurrentDateRange" and ".Filter.CurrentDateRangeStart/End", and each accepted change
' ends in RefreshList. BindDateRange rebuilds the preset rows through
' LoadXMLFile_DateRangeDefaults, binds them on the first call and restores the saved row with the
' SelectionChanged handler detached, then attaches it again. The context menu rebuilds its
' date-field submenu on every right-click, and DateFieldCommand_Click saves the chosen field and
' retitles the panel. Each handler writes its exceptions to LogError instead of rethrowing them.
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.UI
Imports Gallanex.Common
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Janus.Windows.UI.CommandBars

Partial Public Class usrViewGeneric
  Inherits System.Windows.Forms.UserControl

#Region " Declarations "

#End Region

#Region " Create MenuStrip "

  ''' <summary>
  ''' Wired to MouseDown despite its name, so the menu is rebuilt and shown as the right button goes
  ''' down.
  ''' </summary>
  Private Sub GridEX_DateRange_MouseUp(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.MouseEventArgs) _
      Handles GridEX_DateRange.MouseDown
    Try
      If e.Button = Windows.Forms.MouseButtons.Right Then
        Dim g As Janus.Windows.GridEX.GridArea = Me.GridEX_DateRange.HitTest(e.X, e.Y)
        ' Right-clicks on the column header or the filter row are ignored, so the menu only opens
        ' over the body of the list.
        If g = Janus.Windows.GridEX.GridArea.ColumnHeader OrElse g = Janus.Windows.GridEX.GridArea.Filter Then Exit Sub

        mnuSelectorRefresh.Enabled = CType(Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean)
        ' The Tag names the grid that the shared Select All, Select None and Refresh commands act
        ' on.
        mnuSelectAll.Tag = "GridEX_DateRange"
        mnuSelectNone.Tag = "GridEX_DateRange"
        mnuSelectorRefresh.Tag = "GridEX_DateRange"

        mnuSelectDateField.Enabled = CType(Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean)

        ' The submenu is cleared and refilled on each right-click, so it always follows the
        ' current entity and the saved field; the new command objects get their own Click
        ' handlers.
        mnuSelectDateField.Commands.Clear()

        Dim myNewUICommand As Janus.Windows.UI.CommandBars.UICommand


        ' Two fixed entries come first, with tags EDITDATE and CREATEDATE; each is checked only
        ' when its tag equals the saved CurrentDateField.
        myNewUICommand = New Janus.Windows.UI.CommandBars.UICommand(BaseTeamCommand)
        myNewUICommand.Text = "Edited Date"
        myNewUICommand.TagString = "EDITDATE"
        If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = "EDITDATE" Then
          myNewUICommand.Checked = CType(Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean)
        Else
          myNewUICommand.Checked = CType(Janus.Windows.UI.InheritableBoolean.False, Janus.Windows.UI.InheritableBoolean)
        End If
        mnuSelectDateField.Commands.Add(myNewUICommand)

        AddHandler myNewUICommand.Click, AddressOf DateFieldCommand_Click

        myNewUICommand = New Janus.Windows.UI.CommandBars.UICommand(BaseTeamCommand)
        myNewUICommand.Text = "Created Date"
        myNewUICommand.TagString = "CREATEDATE"
        If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = "CREATEDATE" Then
          myNewUICommand.Checked = CType(Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean)
        Else
          myNewUICommand.Checked = CType(Janus.Windows.UI.InheritableBoolean.False, Janus.Windows.UI.InheritableBoolean)
        End If
        mnuSelectDateField.Commands.Add(myNewUICommand)
        AddHandler myNewUICommand.Click, AddressOf DateFieldCommand_Click

        ' The separator divides the fixed entries from the entity-specific date fields added
        ' below.
        Dim oSeperator23 As New UICommand("Divider234")
        oSeperator23.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        oSeperator23.Key = "Divider234"
        oSeperator23.Name = "Divider234"
        mnuSelectDateField.Commands.Add(oSeperator23)


        ' Picks where the extra date fields come from; for activities nothing follows the
        ' separator, so only the two fixed entries are offered.
        Select Case HostTableName
          Case ACTTableName.ACTTBL_ACTIVITIES

          Case ACTTableName.ACTTBL_COMPANIES

            For Each Company As CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
              ' Only the four date kinds (Date, DateTime and their nullable forms) qualify; every
              ' other field type is passed over.
              If Company.ACTFieldType = Database.FieldDataType.Date _
               Or Company.ACTFieldType = Database.FieldDataType.DateTime _
               Or Company.ACTFieldType = Database.FieldDataType.NullableDate _
               Or Company.ACTFieldType = Database.FieldDataType.NullableDateTime Then
                GridEX_DateRange_AddMenu(Company.Alias, EntityName.ToUpper & " " & Company.ColumnName)
              End If
            Next
          Case ACTTableName.ACTTBL_CONTACTS

            For Each Contact As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
              If Contact.ACTFieldType = Database.FieldDataType.Date _
               Or Contact.ACTFieldType = Database.FieldDataType.DateTime _
               Or Contact.ACTFieldType = Database.FieldDataType.NullableDate _
               Or Contact.ACTFieldType = Database.FieldDataType.NullableDateTime Then
                GridEX_DateRange_AddMenu(Contact.Alias, EntityName.ToUpper & " " & Contact.ColumnName)
              End If
            Next
          ' The users case walks the contact field descriptors.
          Case ACTTableName.ACTTBL_USERS

            For Each Contact As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
              If Contact.ACTFieldType = Database.FieldDataType.Date _
               Or Contact.ACTFieldType = Database.FieldDataType.DateTime _
               Or Contact.ACTFieldType = Database.FieldDataType.NullableDate _
               Or Contact.ACTFieldType = Database.FieldDataType.NullableDateTime Then
                GridEX_DateRange_AddMenu(Contact.Alias, EntityName.ToUpper & " " & Contact.ColumnName)
              End If
            Next

          Case ACTTableName.ACTTBL_GROUPS

            For Each Group As GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
              If Group.ACTFieldType = Database.FieldDataType.Date _
               Or Group.ACTFieldType = Database.FieldDataType.DateTime _
               Or Group.ACTFieldType = Database.FieldDataType.NullableDate _
               Or Group.ACTFieldType = Database.FieldDataType.NullableDateTime Then
                GridEX_DateRange_AddMenu(Group.Alias, EntityName.ToUpper & " " & Group.ColumnName)
              End If
            Next


          Case ACTTableName.ACTTBL_OPPORTUNITIES

            For Each Opportunity As OpportunityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
              If Opportunity.ACTFieldType = Database.FieldDataType.Date _
               Or Opportunity.ACTFieldType = Database.FieldDataType.DateTime _
               Or Opportunity.ACTFieldType = Database.FieldDataType.NullableDate _
               Or Opportunity.ACTFieldType = Database.FieldDataType.NullableDateTime Then
                GridEX_DateRange_AddMenu(Opportunity.Alias, EntityName.ToUpper & " " & Opportunity.ColumnName)
              End If
            Next

          ' Histories and notes use fixed column names; GridEX_DateRange_AddMenu drops EDIT_DATE
          ' and CREATE_DATE, so history adds only START_DATE_TIME and END_DATE_TIME, and notes add
          ' only NOTE_DATE.
          Case ACTTableName.ACTTBL_HISTORYITEMS

            GridEX_DateRange_AddMenu("CREATE_DATE", "HISTORY CREATE_DATE")
            GridEX_DateRange_AddMenu("EDIT_DATE", "HISTORY EDIT_DATE")
            GridEX_DateRange_AddMenu("START_DATE_TIME", "HISTORY START_DATE_TIME")
            GridEX_DateRange_AddMenu("END_DATE_TIME", "HISTORY END_DATE_TIME")

          Case ACTTableName.ACTTBL_NOTES

            GridEX_DateRange_AddMenu("CREATE_DATE", "NOTE CREATE_DATE")
            GridEX_DateRange_AddMenu("EDIT_DATE", "NOTE EDIT_DATE")
            GridEX_DateRange_AddMenu("NOTE_DATE", "NOTE NOTE_DATE")

          ' Any other host table is treated as a custom entity, and its date fields are read from
          ' EntityManager.
          Case Else
            For Each field As CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors
              If field.ACTFieldType = Database.FieldDataType.Date Or field.ACTFieldType = Database.FieldDataType.DateTime _
                Or field.ACTFieldType = Database.FieldDataType.NullableDate _
                Or field.ACTFieldType = Database.FieldDataType.NullableDateTime Then
                GridEX_DateRange_AddMenu(field.Alias, EntityName.ToUpper & " " & field.ColumnName)
              End If
            Next

        End Select

        ContextMenuPanelDates.Show(Me)


      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEX_DateRange_MouseUp")
    End Try
  End Sub

  ''' <summary>
  ''' ColumnName arrives as "&lt;ENTITY&gt; &lt;column&gt;", for example "NOTE NOTE_DATE". The
  ''' grid caption is read from the column keyed by AliasText. AliasText becomes the saved tag.
  ''' </summary>
  Private Sub GridEX_DateRange_AddMenu(ByVal AliasText As String, ByVal ColumnName As String)
    Try

      ' EDIT_DATE and CREATE_DATE are skipped here, which keeps them from appearing twice next to
      ' the fixed Edited Date and Created Date entries.
      If AliasText <> "EDIT_DATE" And AliasText <> "CREATE_DATE" Then
        Dim x As New Janus.Windows.UI.CommandBars.UICommand(BaseTeamCommand)
        Dim s As String = AliasText
        ' The menu text comes from the caption of the main grid column keyed by the alias; when
        ' that grid has no such column, the raw alias is shown.
        Dim y = usrGridExGeneric.GridEX.RootTable.Columns(AliasText)

        If Not (y Is Nothing) Then
          x.Text = y.Caption
        Else
          x.Text = AliasText
        End If


        x.TagString = AliasText
        ' Only a match with the saved field sets Checked; the tag stored on the command is the
        ' value DateFieldCommand_Click later saves.
        If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = AliasText Then _
            x.Checked = CType(Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean)
        mnuSelectDateField.Commands.Add(x)
        AddHandler x.Click, AddressOf DateFieldCommand_Click
      End If
    Catch ex As Exception
      LogError.Write(ex, "GridEX_DateRange_AddMenu")
    End Try
  End Sub

  Private Sub DateFieldCommand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
    Try
      ' In VB a string compared with Nothing also equals an empty string, so neither a missing tag
      ' nor an empty one overwrites the saved field.
      If e.Command.TagString <> Nothing Then PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", e.Command.TagString)
      ' With a Nothing tag, the Replace call in DateFieldPanelCaption throws and is logged there,
      ' and the list is still refreshed.
      DateFieldPanelCaption(e.Command.TagString)

      RefreshList()
    Catch ex As Exception
      LogError.Write(ex, "BaseTeamsCommand_Click")
    End Try
  End Sub

  Private Sub DateFieldPanelCaption(ByVal Caption As String)
    Try
      Dim temp As String = Caption
      ' Underscores become spaces before casing, so "START_DATE_TIME" becomes the ProperCase form
      ' of "START DATE TIME".
      temp = Utilities.Strings.ProperCase(temp.Replace("_", " "))
      ' Captions without "date" in any case get " date" appended, so "EDITDATE" is left as it is
      ' while an alias such as "FOLLOWUP" ends in " date".
      If temp.ToUpper.IndexOf("DATE") = -1 Then temp &= " date"
      uiPanelDates.Text = temp
    Catch ex As Exception
      LogError.Write(ex, "DateFieldPanelCaption")
    End Try
  End Sub

#End Region

  Private Sub GridEX_DateRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.Click
    Try
      ' Only the "Custom..." row opens the range dialog; clicking any other preset does nothing
      ' here, since SelectionChanged handles those.
      If Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then
        Dim DateStart As Date = Now.Date
        Dim DateEnd As Date = Now.Date

        ' Both dates start as today, and a failed parse leaves the rest of the defaults in place:
        ' if the start parses but the end does not, the end stays today.
        Try
          DateStart = Date.Parse(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeStart"))
          DateEnd = Date.Parse(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeEnd"))
        Catch ex As Exception

        End Try

        Dim DateRange As New Gallanex.Common.Utilities.frmDateRange(DateStart, DateEnd)

        If DateRange.ShowDialog(HostApplication) = DialogResult.OK Then
          ' The picked dates are read from shared members of frmDateRange and saved as short date
          ' strings, the text that Date.Parse reads back above.
          PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRangeStart", Gallanex.Common.Utilities.frmDateRange.Calendar1SelectedDate.ToShortDateString)
          PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRangeEnd", Gallanex.Common.Utilities.frmDateRange.Calendar2SelectedDate.ToShortDateString)

          RefreshList()
        End If

      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEX_DateRange_Click")
    End Try
  End Sub



  ''' <summary>
  ''' Attached by BindDateRange and addhandlerGridEX_DateRange rather than by a Handles clause, so
  ''' it can be detached while rows are bound and restored.
  ''' </summary>
  Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      If Not PreferencesEntity Is Nothing Then
        ' The saved value is the late-bound row position of the sender; BindDateRange later
        ' assigns it straight back to GridEX_DateRange.Row.
        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRange", sender.row)
      End If

      Dim OKToRefresh As Boolean = True

      ' If nothing is selected, SelectedItems(0) throws, the error is swallowed, and OKToRefresh
      ' stays True.
      Try
        ' Selecting "Custom..." does not refresh by itself; the Click handler refreshes once the
        ' dialog is confirmed.
        If Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then
          OKToRefresh = False

        End If
      Catch ex As Exception

      End Try

      ' A main grid with no columns yet is not refreshed.
      If usrGridExGeneric.GridEX.RootTable.Columns.Count = 0 Then
        OKToRefresh = False
      End If

      ' The CHORDS view mode saves the selection but never refreshes from here.
      If OKToRefresh And EntityViewMode <> Utilities.GallanexEnumorators.EntityViewMode.CHORDS Then
        RefreshList()
      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
    End Try
  End Sub

  Private Sub GridEX_DateRange_CellValueChanged(ByVal sender As System.Object, _
                                                ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
  Handles GridEX_DateRange.CellValueChanged

  End Sub

  Private Sub GridEX_DateRanges_FormattingRow(ByVal sender As System.Object, _
                                              ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) _
  Handles GridEX_DateRange.FormattingRow

  End Sub

  Private Sub GridEX_DateRange_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) _
  Handles GridEX_DateRange.LoadingRow
    Try
      If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

        ' Each record's check box mirrors the Enabled flag of its bound item; an item that is not
        ' a myGridEXFormatCondition makes the cast throw, and that is logged.
        e.Row.IsChecked = DirectCast(e.Row.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition).Enabled

      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEX_DateRange_LoadingRow")
    End Try
  End Sub

  ''' <summary>
  ''' SetHandlerOnStartUp decides whether the saved range row is restored or the first row is
  ''' selected.
  ''' </summary>
  Private Sub BindDateRange(ByVal SetHandlerOnStartUp As Boolean)
    Try
      LoadXMLFile_DateRangeDefaults()

      AryDatesRange = New ArrayList
      Dim MyGuid As Guid

      For Each row As DataRow In oDSDateRange.Tables("Rules").Rows
        ' Every preset row is converted by GridExBase, keyed on its "KEY" column, into an item of
        ' the new list.
        AryDatesRange.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBase(Me.GridEX_DateRange, row, 0, "KEY", MyGuid))
      Next

      ' The list is sorted on SortID across the whole range, from 0 to Count - 1, so saved row
      ' positions refer to this sorted order.
      Utilities.Arrays.SortObjectCol(AryDatesRange, 0, AryDatesRange.Count - 1, "SortID")

      ' Binding and row selection only happen while the grid has no data source; later calls
      ' rebuild AryDatesRange but leave the grid's binding and its handler as they are.
      If Me.GridEX_DateRange.DataSource Is Nothing Then

        ' The handler is detached first so that binding and setting the starting row neither write
        ' preferences nor call RefreshList.
        RemoveHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
        GridEX_DateRange.SetDataBinding(AryDatesRange, "")
        If SetHandlerOnStartUp Then
          Dim temp As String = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRange")

          ' HISTORY and NOTE ignore the saved value and always start at row 1, the second preset
          ' after sorting.
          If EntityName.ToUpper = "HISTORY" Or EntityName.ToUpper = "NOTE" Then
            temp = "1"
          End If

          If temp <> String.Empty Then
            ' The stored string is used as the row index; an empty or missing value falls back to
            ' row 0.
            If GridEX_DateRange.RowCount > 0 Then GridEX_DateRange.Row = IIf(temp = String.Empty, 0, temp)
          Else
            If GridEX_DateRange.RowCount > 0 Then GridEX_DateRange.Row = 0
          End If
        Else
          If GridEX_DateRange.RowCount > 0 Then GridEX_DateRange.Row = 0
        End If

        ' The handler is attached again only after the starting row is set, so later user
        ' selections trigger refreshes.
        AddHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
      End If

    Catch ex As Exception
      LogError.Write(ex, "BindDateRange")
    End Try
  End Sub

  ''' <summary>
  ''' Clears the "Rules" table and refills it with the 19 presets built here in code; Column2 is the
  ''' display text and Key the value the handlers compare against.
  ''' </summary>
  Private Sub LoadXMLFile_DateRangeDefaults()

    Try
      oDSDateRange.Tables("Rules").Rows.Clear()

      Dim row As DataRow
      row = oDSDateRange.Tables("Rules").NewRow
      ' "All Dates" is the only preset created with isEnabled set to True.
      row("Column2") = "All Dates" : row("isEnabled") = True : row("Key") = "All Dates" : row.Item("SortID") = 1
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Today" : row("isEnabled") = False : row("Key") = "Today" : row.Item("SortID") = 2
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Tomorrow" : row("isEnabled") = False : row("Key") = "Tomorrow" : row.Item("SortID") = 3
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Yesterday" : row("isEnabled") = False : row("Key") = "Yesterday" : row.Item("SortID") = 4
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Past" : row("isEnabled") = False : row("Key") = "Past" : row.Item("SortID") = 5
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Future" : row("isEnabled") = False : row("Key") = "Future" : row.Item("SortID") = 6
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Today and Future" : row("isEnabled") = False : row("Key") = "Today and Future" : row.Item("SortID") = 7
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Today and Next 7 days" : row("isEnabled") = False : row("Key") = "Today and Next 7 days" : row.Item("SortID") = 8
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Today and Next 30 days" : row("isEnabled") = False : row("Key") = "Today and Next 30 days" : row.Item("SortID") = 9
      oDSDateRange.Tables("Rules").Rows.Add(row)


      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Today and Last 7 days" : row("isEnabled") = False : row("Key") = "Today and Last 7 days" : row.Item("SortID") = 8
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Today and Last 30 days" : row("isEnabled") = False : row("Key") = "Today and Last 30 days" : row.Item("SortID") = 9
      oDSDateRange.Tables("Rules").Rows.Add(row)


      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Today and Past" : row("isEnabled") = False : row("Key") = "Today and Past" : row.Item("SortID") = 10
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Last Week" : row("isEnabled") = False : row("Key") = "Last Week" : row.Item("SortID") = 11
      oDSDateRange.Tables("Rules").Rows.Add(row)


      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Last Month" : row("isEnabled") = False : row("Key") = "Last Month" : row.Item("SortID") = 12
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Current Week" : row("isEnabled") = False : row("Key") = "Current Week" : row.Item("SortID") = 13
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Current Month" : row("isEnabled") = False : row("Key") = "Current Month" : row.Item("SortID") = 14
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Next Week" : row("isEnabled") = False : row("Key") = "Next Week" : row.Item("SortID") = 15
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      row("Column2") = "Next Month" : row("isEnabled") = False : row("Key") = "Next Month" : row.Item("SortID") = 16
      oDSDateRange.Tables("Rules").Rows.Add(row)

      row = oDSDateRange.Tables("Rules").NewRow
      ' The "Custom..." key must match the literal tested in the Click and SelectionChanged
      ' handlers, or the dialog path stops working.
      row("Column2") = "Custom..." : row("isEnabled") = False : row("Key") = "Custom..." : row.Item("SortID") = 17
      oDSDateRange.Tables("Rules").Rows.Add(row)
    Catch ex As Exception
      LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
    End Try

  End Sub


  Private Sub addhandlerGridEX_DateRange()
    ' Removing before adding leaves exactly one subscription, even when this is called again after
    ' BindDateRange has already attached the handler; removing a handler that is not attached does
    ' nothing.
    RemoveHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
    AddHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
  End Sub
End Class
