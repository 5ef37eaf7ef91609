' Holiday calendar feeds are kept as a Rules dataset saved to an XML file, and the form also
' handles its info links, colour and save/cancel buttons, and project options tied to custom
' tables. LoadCalendarGoogleFromXML either reads the file or seeds it with a built-in feed list,
' then writes it back with its schema and reads it again. The project handlers share
' cboCustomTables, AvailViewsDataTable and drEntityProject: the master switch fills the combo the
' first time it is used, and a change of selection picks the matching AvailViews row and refreshes
' the project drop-downs. Errors are caught and sent to LogError instead of reaching the user.
#Region " Imports "

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.Threading
#End Region


Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


#Region " Variables "
#End Region

    ''' <summary>
    ''' Builds the calendar-feed settings for FileName and returns them as a Rules dataset. The
    ''' function has no declared return type, so callers receive the dataset as Object. On any
    ''' exception it logs the error and returns a new, empty Rules instead, so callers always get a
    ''' dataset back.
    ''' </summary>
    Friend Function LoadCalendarGoogleFromXML(ByVal FileName As String)
        ' The Rules dataset must define a "Rules" table with Column2, isEnabled, Key, SortID and
        ' FormatStyle_BackColor columns, because every step below addresses them by name.
        Dim dsSettings As New Rules
        Try

            ' An existing file is loaded as it is, so the user's enabled flags and ordering are
            ' kept. The built-in list is used only when no file exists yet.
            If IO.File.Exists(FileName) = True Then
                dsSettings.ReadXml(FileName)
            Else
                Dim drNew As DataRow

                ' Each seeded row follows the same pattern: Column2 holds the display name, Key
                ' holds the feed address, isEnabled starts False so no feed is active until the
                ' user turns it on, and SortID gives the display order.
                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "United States Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/usa__en@holiday.calendar.google.com/public/full"
                ' SortID values run 1 to 39 in the order the rows are added below, and that order
                ' is mostly alphabetical by display name.
                drNew.Item("SortID") = 1
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "United Kingdom Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/uk__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 2
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Canadian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/canadian__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 3
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "French Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/french__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 4
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "German Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/german__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 5
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Australian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/australian__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 6
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Austrian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/austrian__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 7
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Brazilian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/brazilian__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 8
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "China Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/china__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 9
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Christian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/christian__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 10
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Danish Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/danish__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 11
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Dutch Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/dutch__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 12
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Finnish Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/finnish__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 13
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Greek Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/greek__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 14
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                ' This row and the next one have different display names and different Keys, so
                ' they stay separate entries even though their names are close.
                drNew.Item("Column2") = "Hong Kong (C) Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/hong_kong_c__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 15
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Hong Kong Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/hong_kong__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 16
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Indian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/indian__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 17
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Indonesian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/indonesian__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 18
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Irish Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/irish__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 19
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Islamic Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/islamic__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 20
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Italian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/italian__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 21
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Japanese Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/japanese__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 22
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Jewish Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/jewish__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 23
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Malaysian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/malaysia__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 24
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Mexican Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/mexican__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 25
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "New Zealand Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/new_zealand__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 26
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Norwegian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/norwegian__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 27
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Philippines Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/philippines__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 28
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Polish Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/polish__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 29
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Portuguese Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/portuguese__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 30
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Russian Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/russian__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 31
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Singapore Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/singapore__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 32
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "South Africa Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/sa__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 33
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "South Korean Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/south_korea__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 34
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Spain Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/spain__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 35
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Swedish Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/swedish__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 36
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Taiwan Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/taiwan__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 37
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Thai Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/thai__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 38
                dsSettings.Tables("Rules").Rows.Add(drNew)

                drNew = dsSettings.Tables("Rules").NewRow
                drNew.Item("Column2") = "Vietnamese Holidays"
                drNew.Item("isEnabled") = False
                drNew.Item("Key") = "http://www.google.com/calendar/feeds/vietnamese__en@holiday.calendar.google.com/public/full"
                drNew.Item("SortID") = 39
                dsSettings.Tables("Rules").Rows.Add(drNew)


            End If


            ' Waits for another process to release the file, polling every 100 ms. iKount goes
            ' past 50 on the 51st pass, so the loop gives up after about 5.1 seconds and the code
            ' carries on even if the file is still busy.
            Dim iKount As Int32 = 0
            Do While Computer.FileInUse(FileName) = True
                Thread.Sleep(100)
                iKount += 1
                If iKount > 50 Then Exit Do
            Loop
            ' The dataset is written back whether it was loaded or newly seeded. This means a
            ' freshly seeded list is saved on first use, and every save carries the schema, so the
            ' column types survive the next ReadXml.
            If Computer.FileInUse(FileName) = False Then
                dsSettings.WriteXml(FileName, XmlWriteMode.WriteSchema)
            End If
            ' Only the rows are cleared before the reload, so the table structure stays in place.
            ' Without the clear, ReadXml would add the file's rows to the ones already in memory.
            dsSettings.Tables("Rules").Rows.Clear()
            ' The result is re-read from disk, so the returned data matches the file. If the write
            ' was skipped and no file exists, this read throws, and the catch below returns an
            ' empty Rules.
            dsSettings.ReadXml(FileName)


            Return dsSettings

        Catch ex As Exception
            ' The file name is included in the log entry so the failing path can be found. The
            ' empty Rules returned next has no feed rows.
            LogError.Write(ex, "LoadCalendarGoogleFromXML : " & FileName)
            Return New Rules

        End Try
    End Function

#Region " Page Information "
    Private Sub linkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Opens the purchase page in the default browser through the shell. The link is fixed and
        ' does not depend on any form state.
        Process.Start("http://www.vendor-store.example/item.aspx?sku=DCIMCVP5&Action=Add")
    End Sub
    Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Opens the about dialog modally with the host objects and PreferencesToolkit, passing
        ' Nothing for its third argument.
        Dim [of] As New frmAboutImpactMore(HostApplication, HostFramework, Nothing, PreferencesToolkit)
        [of].ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here to release its window handle.
        [of].Dispose()
    End Sub


    Private Sub usrPnlRegistration_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Private Sub uiBtnAdminPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the admin module dialog modally, passing PluginMode so the dialog knows the
        ' current mode. It is disposed afterwards for the same reason as the about dialog.
        Dim oForm As New frmAboutImpactAdminModule(HostApplication, HostFramework, PluginMode)
        oForm.ShowDialog()
        oForm.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Applies the colour chosen in UiColorButtonUsers to the odsAvailUsers "Rules" row whose
    ''' Column2 matches the name of the selected lstOrder entry. The colour is stored as an ARGB
    ''' integer; for example, opaque red is stored as -65536 (&amp;HFFFF0000).
    ''' </summary>
    Private Sub UiColorButton2_Click(sender As System.Object, e As System.EventArgs)
        Dim oEntry As Common.Classes.Objects.ObjectNamed
        Dim iSelected As Integer
        Dim drNew As DataRow
        Try
            ' oEntry and iSelected are read once from the current selection before the rows are
            ' searched.
            oEntry = lstOrder.SelectedItem
            iSelected = lstOrder.SelectedIndex

            If iSelected < lstOrder.Items.Count Then
                For Each drNew In odsAvailUsers.Tables("Rules").Rows
                    ' The match is an exact comparison of the item's Name with Column2, and it is
                    ' case-sensitive under the default binary text comparison. Only the first
                    ' matching row is changed, so if two rows share a name, the second one keeps
                    ' its old colour.
                    If CStr(CType(lstOrder.Items(lstOrder.SelectedIndex), Common.Classes.Objects.ObjectNamed).Name) = drNew.Item("Column2") Then
                        drNew.Item("FormatStyle_BackColor") = Me.UiColorButtonUsers.SelectedColor.ToArgb()
                        Exit For
                    End If
                Next
                ' The list is repainted so that drawing code reading FormatStyle_BackColor can
                ' show the new colour straight away. Errors are logged under the colour button's
                ' name.
                lstOrder.Invalidate()
            End If


        Catch ex As Exception
            LogError.Write(ex, "uiBtnColumnsBackGroundColor_Click")
        End Try
    End Sub

    Private Sub uiBtnSave_Click(sender As Object, e As EventArgs) Handles uiBtnSave.Click
        ' Preferences are saved before the dialog result is set. If SavePreferences throws, the
        ' exception leaves this handler and the form stays open without returning OK.
        SavePreferences()
        ' The caller of ShowDialog reads OK as confirmation that the preferences were saved.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub uiBtnCancel_Click(sender As Object, e As EventArgs) Handles uiBtnCancel.Click
        ' Nothing is saved here, so any edits made in the form are dropped, and the caller sees
        ' Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the calendar options dialog for the custom table selected in cboCustomTables, passing
    ''' the matching AvailViews row so the dialog edits that view's settings.
    ''' </summary>
    Private Sub xxxOpenCalendarOptions()
        Try
            Dim oEntityDescriptor As CustomEntityDescriptor = CType(Me.cboCustomTables.SelectedItem, CustomEntityDescriptor)
            ' Table names are compared in upper case, so the match ignores case. The loop does not
            ' stop at the first match, so a dialog opens for every row that matches.
            For Each drAvailViews As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                If drAvailViews.ViewCustomTableName.ToUpper = oEntityDescriptor.Name.ToUpper Then

                    Dim oImpactCal As New frmAboutImpactCalendarOptions(HostFramework, oEntityDescriptor.Name, drAvailViews)
                    Select Case oImpactCal.ShowDialog
                        Case System.Windows.Forms.DialogResult.Yes
                    End Select
                    ' Each dialog is disposed after it closes, because ShowDialog does not dispose
                    ' it.
                    oImpactCal.Dispose()
                End If
            Next

        Catch ex As Exception
            ' If nothing is selected, oEntityDescriptor is Nothing and reading .Name throws, so
            ' that case ends up here and is logged.
            LogError.Write(ex, "OpenEditInterface")

        End Try
    End Sub



#Region " Projects "

    ''' <summary>
    ''' Handles the master switch for project options. The first time it is used, it fills the
    ''' custom-table combo, and on every toggle it enables or disables the project controls to match
    ''' the checkbox.
    ''' </summary>
    Private Sub chkProjectMasterSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProjectMasterSwitch.CheckedChanged
        ' The combo is filled only while it is empty. Once it holds items, later toggles skip the
        ' loading step; if loading failed, the next toggle tries again.
        If Me.cboCustomTables.Items.Count = 0 Then
            Try
                ' The preferences object is built from a fixed subfolder of the user's documents
                ' folder, the host's workgroup path and the current database.
                Dim oPrefs As New Preferences_Impact(
                    System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\",
                    HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase)

                ' The combo is filled only when the extended custom tables are reported as
                ' installed. AvailViewsDataTable is passed along so that check can work against
                ' the form's view list.
                If CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, Nothing, oPrefs, Me.AvailViewsDataTable, True, True) Then

                    ' The combo is bound to the available custom sub-entities and shows their
                    ' Displayname property. cboCustomTables_SelectedIndexChanged reads the items
                    ' back as CustomEntityDescriptor.
                    Me.cboCustomTables.DataSource = Classes.CustomSubEntity.GetCustomSubEntities(HostFramework, False, False)
                    Me.cboCustomTables.DisplayMember = "Displayname"
                    ' Setting the first item as selected lets the selection handler find the
                    ' matching view row and fill the project drop-downs. If the entity list is
                    ' empty, this line throws and the error is logged below.
                    Me.cboCustomTables.SelectedIndex = 0
                End If

            Catch ex As Exception
                LogError.Write(ex, "chkProjectMasterSwitch_CheckedChanged")
            End Try
        End If

        ' Runs whether or not loading succeeded, so the project panel and the combo are always
        ' enabled or disabled to match the checkbox.
        pnlProjectOptions.Enabled = IIf(Me.chkProjectMasterSwitch.Checked, True, False)
        Me.cboCustomTables.Enabled = IIf(Me.chkProjectMasterSwitch.Checked, True, False)
    End Sub


    ''' <summary>
    ''' The option to hide the timeline is only usable while the timeline switch is checked.
    ''' </summary>
    Private Sub chkProjectMasterSwitchTimeLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProjectMasterSwitchTimeLine.CheckedChanged
        Me.chkProjectMasterSwitchTimeLineHide.Enabled = Me.chkProjectMasterSwitchTimeLine.Checked
    End Sub

    ''' <summary>
    ''' When the selected custom table changes, finds its AvailViews row and fills the project
    ''' drop-downs for it.
    ''' </summary>
    Private Sub cboCustomTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCustomTables.SelectedIndexChanged
        Try
            For Each drAvailViews As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                ' The table names are compared in upper case, so the match ignores case.
                If drAvailViews.ViewCustomTableName.ToUpper = CType(Me.cboCustomTables.SelectedItem, CustomEntityDescriptor).Name.ToUpper Then
                    ' drEntityProject keeps the view row for the selected table so other code in
                    ' the form can use it. If no row matches, it keeps its previous value.
                    Me.drEntityProject = drAvailViews

                    ' The upper-cased entity name is passed to PopulateProjectDropDowns.
                    PopulateProjectDropDowns(CType(Me.cboCustomTables.SelectedItem, CustomEntityDescriptor).Name.ToUpper)

                    ' Only the first matching row is used, so the drop-downs are filled once for
                    ' each change of selection.
                    Exit For
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "cboCustomTables_SelectedIndexChanged")
        End Try

    End Sub

#End Region

End Class
