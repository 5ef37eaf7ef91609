' Loads the list of holiday calendar feeds kept as a Rules dataset in an XML file, and handles the
' buttons, list and switches of this designer form. LoadCalendarGoogleFromXML reads the file, or
' seeds a default list when the file is missing, then writes the dataset back and rereads it. The
' other handlers open modal dialogs, save or cancel the form, and set a back color on the rule
' that matches the selected list entry. Toggling the project switch fills cboCustomTables the
' first time it runs. The selection change on that combo then picks the matching
' AvailViewsDataTable row into drEntityProject and fills the project drop-downs.
' AvailViewsDataTable, drEntityProject, odsAvailUsers and cboCustomTables are the form state these
' methods share.
Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports System.Threading

Imports Act.Framework
Imports Act.Framework.Framework.Types
Imports Act.Framework.Interfaces
Imports Act.Framework.Utilities
Imports Act.Support.Types
Imports Act.UI.Core
Imports Act.UI.Mail

Imports Microsoft.Win32.TaskScheduler

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.GallanexEnumorators.TaskViewType
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Controls
Imports Gallanex.Common.WebService
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.Enums
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.CustomControls
Imports ActToolbar = Act.UI.ActToolbar
Partial Public Class frmDesignerCal
    Inherits FormGallanex

#Region " Apps & Frameworks"

#End Region

    ''' <summary>
    ''' Returns a Rules dataset for the given path, and the file on disk ends up holding it with its
    ''' schema. An existing file is read as is. A missing file gets a default list of disabled feed
    ''' rows. In both cases the dataset is written back once the file is free, then cleared and read
    ''' again from disk. Any exception is logged with the file name, and an empty Rules is returned
    ''' instead, so callers get a dataset rather than Nothing.
    ''' </summary>
    Friend Function LoadCalendarGoogleFromXML(ByVal FileName As String) As Rules

        ' The "Rules" table is used below with the columns Column2 (display name), isEnabled, Key
        ' (feed address) and SortID, and this method relies on that shape.
        Dim objRules As New Rules
        Try
            ' When the file exists, its rows are loaded into the new dataset and no defaults are
            ' added. An existing file therefore keeps whatever enabled flags and order the user
            ' saved earlier.
            If IO.File.Exists(FileName) Then
                objRules.ReadXml(FileName)
            Else

                ' One row is reused to build each default entry: NewRow, set the fields, then
                ' Rows.Add. Every default is added with isEnabled False, so no feed is active
                ' until the user turns it on. SortID runs from 1 to 39 in the order the rows are
                ' added here, and that number sets each entry's place in the list.
                Dim newrow As DataRow

                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "United States Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/usa__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 1
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "United Kingdom Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/uk__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 2
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Canadian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/canadian__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 3
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "French Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/french__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 4
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "German Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/german__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 5
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Australian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/australian__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 6
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Austrian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/austrian__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 7
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Brazilian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/brazilian__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 8
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "China Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/china__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 9
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Christian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/christian__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 10
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Danish Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/danish__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 11
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Dutch Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/dutch__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 12
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Finnish Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/finnish__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 13
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Greek Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/greek__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 14
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Hong Kong (C) Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/hong_kong_c__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 15
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Hong Kong Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/hong_kong__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 16
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Indian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/indian__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 17
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Indonesian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/indonesian__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 18
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Irish Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/irish__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 19
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Islamic Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/islamic__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 20
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Italian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/italian__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 21
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Japanese Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/japanese__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 22
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Jewish Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/jewish__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 23
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Malaysian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/malaysia__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 24
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Mexican Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/mexican__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 25
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "New Zealand Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/new_zealand__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 26
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Norwegian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/norwegian__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 27
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Philippines Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/philippines__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 28
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Polish Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/polish__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 29
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Portuguese Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/portuguese__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 30
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Russian Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/russian__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 31
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Singapore Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/singapore__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 32
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "South Africa Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/sa__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 33
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "South Korean Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/south_korea__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 34
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Spain Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/spain__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 35
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Swedish Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/swedish__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 36
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Taiwan Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/taiwan__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 37
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Thai Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/thai__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 38
                objRules.Tables("Rules").Rows.Add(newrow)
                newrow = objRules.Tables("Rules").NewRow()
                newrow("Column2") = "Vietnamese Holidays" : newrow("isEnabled") = False : newrow("Key") = "http://www.google.com/calendar/feeds/vietnamese__en@holiday.calendar.google.com/public/full" : newrow("SortID") = 39
                ' The last default row gets SortID 39, so a newly seeded file holds 39 entries.
                objRules.Tables("Rules").Rows.Add(newrow)

            End If

            ' Polls up to 50 times before giving up. Each pass sleeps 100 ms and adds one to
            ' iCount, and the loop exits once iCount reaches 51. A file that stays busy therefore
            ' holds the calling thread for about 5.1 seconds before the method goes on.
            Dim iCount As Integer = 0
            Do Until Not Computer.FileInUse(FileName)
                Thread.Sleep(100)
                iCount += 1
                If iCount > 50 Then
                    Exit Do
                End If
            Loop

            ' The file is checked again because the loop above may have ended on its count rather
            ' than on the file becoming free. The write happens only when the file is not in use.
            ' WriteSchema stores the table structure next to the rows, so a later ReadXml can
            ' rebuild the columns from the file itself.
            If Not Computer.FileInUse(FileName) Then
                objRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            End If

            ' Only the Rules table's rows are cleared before the reread, so the rows already in
            ' memory are not combined with the ones read back. After this step the returned
            ' dataset reflects what the file on disk holds.
            objRules.Tables("Rules").Rows.Clear()
            objRules.ReadXml(FileName)

            Return objRules

        Catch ex As Exception
            ' The log message carries the file name to show which path failed. Control then falls
            ' through to the fallback return below.
            LogError.Write(ex, "LoadCalendarGoogleFromXML : " & FileName)
        End Try

        ' Reached only after an exception, because the Try block returns on success. Callers get
        ' an empty dataset in place of a partly built one.
        Return New Rules

    End Function

    ''' <summary>
    ''' Shows the loaded-assemblies form modally and passes on the host application, framework and
    ''' preferences toolkit. A form shown with ShowDialog is not disposed when it closes, so it is
    ''' disposed here once the dialog returns.
    ''' </summary>
    Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim DlgMore As New frmAboutImpactMore(HostApplication, HostFramework, PreferencesToolkit)
        DlgMore.ShowDialog()
        DlgMore.Dispose()
    End Sub

    Private Sub usrPnlRegistration_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Opens the admin module form modally with the host objects and the current plugin mode, and
    ''' disposes it after it closes, as with the dialog above.
    ''' </summary>
    Private Sub uiBtnAdminPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim DlgAdminPanel As New frmAboutImpactAdminModule(HostApplication, HostFramework, PluginMode)
        DlgAdminPanel.ShowDialog()
        DlgAdminPanel.Dispose()

    End Sub


#Region "Variables"


#End Region

    ''' <summary>
    ''' Finds the rule in odsAvailUsers whose Column2 equals the Name of the entry selected in
    ''' lstOrder. It stores the picker's color in that rule's FormatStyle_BackColor as an ARGB
    ''' integer.
    ''' </summary>
    Private Sub UiColorButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objOnitm As ObjectNamed = CType(lstOrder.SelectedItem, ObjectNamed)
            Dim iOrder As Integer = lstOrder.SelectedIndex
            If iOrder < lstOrder.Items.Count Then
                ' Names are compared exactly, and only the first matching rule gets the color
                ' because the loop exits on a match. If no rule matches, nothing changes.
                For Each drRule As DataRow In odsAvailUsers.Tables("Rules").Rows
                    If CType(lstOrder.Items(lstOrder.SelectedIndex), Gallanex.Common.Classes.Objects.ObjectNamed).Name = drRule("Column2") Then
                        drRule("FormatStyle_BackColor") = UiColorButtonUsers.SelectedColor.ToArgb
                        Exit For
                    End If
                Next
                ' Invalidate makes lstOrder repaint, so the new back color shows at once without
                ' waiting for another redraw.
                lstOrder.Invalidate()

            End If
        Catch ex As Exception
            ' Errors are logged under a different handler name than this method's. Searches of the
            ' log should use that logged text.
            LogError.Write(ex, "uiBtnColumnsBackGroundColor_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Preferences are saved before DialogResult is set and the form is closed. A caller that
    ''' checks for OK therefore runs after the save has already been tried.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click

        SavePreferences()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without saving. Setting DialogResult to Cancel lets the code that showed the form
    ''' tell this path apart from the Save button.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' Opens the calendar options dialog for the custom table selected in cboCustomTables. It
    ''' passes the dialog the AvailViewsDataTable row that belongs to that table.
    ''' </summary>
    Private Sub xxxOpenCalendarOptions()
        Try

            Dim objType As Act.Framework.CustomEntities.CustomEntityDescriptor = CType(cboCustomTables.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor)

            For Each dr As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                ' Names are upper-cased on both sides, so the table match ignores case. A dialog
                ' opens for each row that matches, one after another, because the loop does not
                ' stop at the first match.
                If dr.ViewCustomTableName.ToUpper = objType.Name.ToUpper Then


                    Dim dlgCalOptions As New frmAboutImpactCalendarOptions(HostFramework, objType.Name, dr)

                    Select Case dlgCalOptions.ShowDialog
                        Case System.Windows.Forms.DialogResult.Yes


                    End Select
                    ' Disposed after ShowDialog returns, since a modal form stays undisposed after
                    ' it closes.
                    dlgCalOptions.Dispose()


                End If
            Next

        Catch ex As Exception
            ' The log message names a different method than this one, so log searches need that
            ' text.
            LogError.Write(ex, "OpenEditInterface")
        End Try
    End Sub


    ''' <summary>
    ''' Fills cboCustomTables only while it has no items, so the lookup below runs at most until the
    ''' first successful fill. After that, toggling the switch only enables or disables the project
    ''' controls.
    ''' </summary>
    Private Sub chkProjectMasterSwitch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProjectMasterSwitch.CheckedChanged
        If cboCustomTables.Items.Count = 0 Then
            Try
                ' Builds the preferences object from the preference folder plus the support folder
                ' and toolkit subfolder, the workgroup path and the current database. The
                ' installed-tables check needs this object.
                Dim objPreferences_Impact As New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                ' The combo is filled only when the extended custom tables check returns True.
                ' Otherwise the combo stays empty, and the next toggle tries the check again.
                If CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, Nothing, objPreferences_Impact, AvailViewsDataTable, CType(True, Boolean), CType(True, Boolean)) Then
                    If True Then

                        ' Binds the list of custom sub-entities and shows each one by its
                        ' "Displayname" property. Selecting index 0 selects the first entity,
                        ' which leads through the selection change to
                        ' cboCustomTables_SelectedIndexChanged filling the project drop-downs. If
                        ' the list is empty, setting index 0 throws, and the catch below logs it.
                        cboCustomTables.DataSource = CType(CustomSubEntity.GetCustomSubEntities(HostFramework, False, False), List(Of Object))
                        cboCustomTables.DisplayMember = "Displayname"
                        cboCustomTables.SelectedIndex = 0
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "chkProjectMasterSwitch_CheckedChanged")
            End Try
        End If

        ' IIf returns an Object that is converted back to Boolean. The panel and the combo are
        ' therefore enabled exactly when the switch is checked, whether or not the fill above
        ' succeeded.
        pnlProjectOptions.Enabled = IIf(chkProjectMasterSwitch.Checked, True, False)
        cboCustomTables.Enabled = IIf(chkProjectMasterSwitch.Checked, True, False)
    End Sub

    Private Sub chkProjectMasterSwitchTimeLine_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProjectMasterSwitchTimeLine.CheckedChanged
        ' The hide option on the timeline can only be changed while the timeline switch is on.
        ' Turning the switch off greys it out but keeps its checked state.
        chkProjectMasterSwitchTimeLineHide.Enabled = chkProjectMasterSwitchTimeLine.Checked
    End Sub



    ''' <summary>
    ''' Stores the AvailViewsDataTable row whose custom table name matches the selected entity in
    ''' drEntityProject, ignoring case. It then fills the project drop-downs for that entity,
    ''' passing the name upper-cased.
    ''' </summary>
    Private Sub cboCustomTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCustomTables.SelectedIndexChanged
        Try

            ' Only the first matching row is used because of Exit For. If no row matches,
            ' drEntityProject keeps its earlier value and the drop-downs are not refilled. A
            ' missing selection raises an exception that the catch logs.
            For Each dr As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                If dr.ViewCustomTableName.ToUpper = CType(cboCustomTables.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor).Name.ToUpper Then
                    drEntityProject = dr
                    PopulateProjectDropDowns(CType(cboCustomTables.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor).Name.ToUpper)
                    Exit For
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "cboCustomTables_SelectedIndexChanged")
        End Try
    End Sub

End Class
