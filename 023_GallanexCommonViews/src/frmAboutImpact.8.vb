' Opens a layout designer for the activity type selected in a grid, and fills contact and company
' latitude, longitude and time-coordinate fields from postcode geocode files. PopulateGeoCodes
' lists the geocode files in the plugin GeoCodes folder and preselects the one saved in
' preferences, and the update handlers then read that selection. Each update caller stores the
' field descriptors in class-level fields and creates the shared progress form oProgressBarDual
' before calling the per-file worker, which reads both without checking them. The long loops call
' DoEvents so the progress form repaints and can register an Escape press.
Imports Act.Framework.Lookups
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Strings
Imports Gallanex.Common.GridEx
Imports System.Globalization
Imports Janus.Windows.GridEX
Imports System.Runtime.CompilerServices

Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Other declarations "

    ' GALLANEX PREFERENCES

#End Region

    ''' <summary>
    ''' Builds a .dly path under the shared CALENDAR folder from the selected activity type, then
    ''' opens a designer on it. The master template must exist in the plugin CalendarTemplates
    ''' folder or nothing opens.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim shortname As String = Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY
            Dim sPrefPath As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
            Dim workingPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString

            Dim oUserPreferences_View As New Gallanex.Common.Classes.Preferences_View(sPrefPath, workingPath, Me.HostFramework.CurrentDatabase, shortname, True, String.Empty)

            Dim sActivityTypeDesigner As String = String.Empty
            ' The key of the selected grid row names the activity type, with spaces changed to
            ' underscores, for example "Sales Call" becomes "Sales_Call". The cast needs a
            ' selected row whose DataRow is a format condition; otherwise it throws and the outer
            ' handler logs the error.
            sActivityTypeDesigner = CType(Me.GridEXActivityTypesEdit.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Key.ToString.Replace(" ", "_")

            Dim sFilePath As String = String.Empty
            ' StripInvalidCharacters removes characters that may not appear in a file name, so
            ' "Sales_Call" gives "...\CALENDAR\Sales_Call.dly".
            sFilePath = Preferences.PreferenceFolderShared & "\CALENDAR\" & StripInvalidCharacters(sActivityTypeDesigner.ToString.Replace(" ", "_"), "") & ".dly"

            Dim oDesigner As Gallanex.UI.Designer.DesignerShell

            Dim FileTemplate As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\CalendarTemplates\_masterActivity.dly"

            ' Checked before InstallTemplates runs, so a missing master template stops the method
            ' before any file is written and before a designer is built.
            If System.IO.File.Exists(FileTemplate) = False Then
                MessageBox.Show("ERROR: Could not find the template: " & vbCr & vbCr & vbCr & FileTemplate _
                             , "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The two branches differ only in the last two Boolean arguments, True/True when
            ' InstallTemplates returns an empty string and False/False when it returns any text.
            If Activities.InstallTemplates(sFilePath, sActivityTypeDesigner) = String.Empty Then
                oDesigner = New Gallanex.UI.Designer.DesignerShell(sFilePath, Me.FindForm, ACTData.ACTTableName.Activity, shortname,
                                                                    Me.HostApplication, Me.HostFramework,
                                                                    CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, shortname), True, True)
            Else
                'use template added above
                oDesigner = New Gallanex.UI.Designer.DesignerShell(sFilePath, Me.FindForm, ACTData.ACTTableName.Activity, shortname,
                                                                    Me.HostApplication, Me.HostFramework,
                                                                    CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, shortname), False, False)
            End If

            Try
                ' The dialog is modal, so the Finally below disposes the designer only after the
                ' user closes it.
                oDesigner.ShowDialog(Me.HostApplication) 'the owner is a WinForm with its .Owner set to the parent form of the tab

            Catch err As System.IO.FileLoadException
                Dim sourceDll As String
                ' The literal prefix is exactly 31 characters, so this compares the start of the
                ' message with that text. Only load failures with this wording get the copy offer;
                ' every other FileLoadException is logged.
                If err.Message.Substring(0, 31) = "Could not load file or assembly" Then
                    'example: Could not load file or assembly 'System.Deployment.Internal.CodeSigning,
                    'Version=2.0.0.0, Culture=neutral, PublicKeyToken=31bf3856ad364e35' or one of its dependencies. 
                    'Access is denied.
                    'pop a messagebox asking user yes to copy to plugin folder
                    sourceDll = "C:\Windows\Microsoft.NET\Framework\" & err.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(err.FileName).Name & ".dll"
                    Dim destDll As String = System.Windows.Forms.Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(err.FileName).Name & ".dll"
                    ' The copy is offered only when the framework file exists and the plugin
                    ' folder has no copy yet. Because of the second check, File.Copy never
                    ' overwrites, and a later failure with the file already copied shows nothing.
                    If System.IO.File.Exists(sourceDll) Then
                        If System.IO.File.Exists(destDll) = False Then
                            If MessageBox.Show("ERROR: Could not load file or assembly: " & err.FileName & vbCr &
                                               "Microsoft framework files access was denied." & vbCr & vbCr &
                                               "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                                'if yes do the copy command for them and pop a messagebox 
                                ' saying restart if the dll exists in plugin folder
                                System.IO.File.Copy(sourceDll, destDll)
                                ' The restart notice appears only if the copy is on disk
                                ' afterwards. A failing File.Copy throws into the outer handler
                                ' and is logged as "ToolKitDesigner".
                                If System.IO.File.Exists(destDll) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." &
                                                    vbCr & vbCr &
                                                    "Please restart ACT!.", "Impact Suite",
                                                    MessageBoxButtons.OK,
                                                    MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If
                Else
                    LogError.Write(err, err.Message)
                End If

            Catch ex As Exception
                LogError.Write(ex, "ToolKitDesigner.ShowDialog")
            Finally
                ' Runs on every path out of ShowDialog, including the logged failures, so the
                ' designer is disposed even when it failed to show.
                oDesigner.Dispose()
            End Try

        Catch ex As Exception
            LogError.Write(ex, "ToolKitDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the geocode tab state: the add or update button text, the headers, the contact count on
    ''' the checkbox, and the list of .csv geocode files with the saved file preselected. It runs
    ''' again after fields are added, so the button switches from "Add Fields" to "Update Now".
    ''' </summary>
    Private Sub PopulateGeoCodes()
        Try

            isGeocodeFieldsInstalled = ACTData.IsGeocodingFieldsInstalledContact(Me.HostFramework, False)
            ' The second assignment replaces the first, so isGeocodeFieldsInstalled ends up
            ' holding only the company result. The completion messages later read it to decide
            ' whether to suggest a restart.
            isGeocodeFieldsInstalled = ACTData.IsGeocodingFieldsInstalledCompany(Me.HostFramework, False)

            ' Writes defaults only when a preference is empty, so existing user choices survive
            ' each call. The saved file name drives the preselection below.
            If Preferences.GetValue("PostaCodeFileName") = String.Empty Then Preferences.SetValue("PostaCodeFileName", "US_UnitedStateAmerica_Postcodes.csv")
            If Preferences.GetValue("RadiusDistanceType") = String.Empty Then Preferences.SetValue("RadiusDistanceType", CType(0, String))

            Dim bTypeExists As Boolean = False
            bTypeExists = ACTData.IsGeocodingFieldsInstalledContact(Me.HostFramework, False)
            ' Both contact and company fields must exist for the "Update Now" state. If either one
            ' is missing, the button keeps offering to add fields.
            bTypeExists = bTypeExists AndAlso ACTData.IsGeocodingFieldsInstalledCompany(Me.HostFramework, False)

            If bTypeExists = False Then
                btnGeocodeAddFields.Text = "Add Fields"
                lblGeoCodeheader.Text = "First add fields for the radius feature."
                lblGeoCodeheader2.Text = "Longitude, Latitude and Universal Time Coordinate fields will be added"
            Else
                btnGeocodeAddFields.Text = "Update Now"
                lblGeoCodeheader.Text = "Update radius geocodes for contacts in the current lookup."
                lblGeoCodeheader2.Text = ""
            End If

            ' "n0" formats the count with group separators and no decimals in the current culture,
            ' for example 12345 shows as "12,345" under an English culture.
            chkGeoUseCurrentLookup.Text = "Update radius geocodes for the current contact lookup" & " (" & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " contacts)"

            ' Cleared first so a repeat call does not add the file names a second time.
            Me.lstGeocodeInstall.Items.Clear()

            ' If the GeoCodes folder is missing, the list stays empty and nothing is preselected.
            If IO.Directory.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\") Then
                Dim di As New IO.DirectoryInfo(Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\")
                Dim aryFi As IO.FileInfo() = di.GetFiles("*.csv")
                Dim fi As IO.FileInfo

                For Each fi In aryFi
                    Me.lstGeocodeInstall.Items.Add(fi.Name)
                Next fi
            End If

            ' Compares whole file names exactly, including the extension and letter case. If no
            ' file matches the saved preference, the list is left with no selection.
            For Each it As Object In lstGeocodeInstall.Items
                If it.ToString = Preferences.GetValue("PostaCodeFileName") Then
                    lstGeocodeInstall.SelectedItem = it
                    Exit For
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateGeoCodes")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Adds the geocoding fields for the current contact lookup with the "US" code and the checkbox
    ''' setting, then rebuilds the tab so the button and headers match the new field state.
    ''' </summary>
    Private Sub btnGeocodeAddFields_Click(sender As Object, e As EventArgs) Handles btnGeocodeAddFields.Click

        Try
            ' ADD FIELDS
            GeoCode.GeocodeAddFields(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentContactList, "US",
                                       Me.chkGeoUseCurrentLookup.Checked)

            ' POPULATE FILE LIST
            Me.PopulateGeoCodes()

        Catch ex As Exception
            LogError.Write(ex, "btnGeocodeAddFields_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Geocodes contacts from the single file selected in the list. It runs only when the contact
    ''' geocoding fields are installed, and all three required descriptors (Latitude, Longitude,
    ''' UniversalTimeCoordinate) must be found.
    ''' </summary>
    Private Sub GeocodeUpdateLocal_Contact()
        Try
            ' UPDATE ONE CODE FILE -------------------------------------
            ' NOTE: removed the 'slow' view and radius filter
            '-----------------------------------------------------------
            If ACTData.IsGeocodingFieldsInstalledContact(Me.HostFramework, False) = True Then

                Cursor.Current = Cursors.WaitCursor
                ' DoEvents lets the wait cursor and the progress form paint before the long
                ' blocking work starts on the UI thread.
                System.Windows.Forms.Application.DoEvents()

                ' These class-level fields are what GeocodeUpdateOneContact passes to
                ' GeoCode.UpdateContactgeocode, so they must be set before the worker runs.
                ' Missing fields give Nothing, and only the first, second and last are checked
                ' below.
                geolongFieldContactLatitude = Contacts.GetContactFieldDescriptorByANY("Latitude", Me.HostFramework)
                geolatiFieldContactLongitude = Contacts.GetContactFieldDescriptorByANY("Longitude", Me.HostFramework)
                geolongFieldContactActLatitude = Contacts.GetContactFieldDescriptorByANY("Act Latitude", Me.HostFramework)
                geolatiFieldContactActLongitude = Contacts.GetContactFieldDescriptorByANY("Act Longitude", Me.HostFramework)
                geolongFieldContactBusLatitude = Contacts.GetContactFieldDescriptorByANY("BusinessLatitude", Me.HostFramework)
                geolatiFieldContactBusLongitude = Contacts.GetContactFieldDescriptorByANY("BusinessLongitude", Me.HostFramework)
                utcField = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", Me.HostFramework)

                ' Create an instance of the progress bar form.
                oProgressBarDual = New Gallanex.Common.Utilities.frmProgressBarDual
                ' The outer bar gets one step per listed file plus one. The worker calls
                ' PerformStep once per file it loads.
                oProgressBarDual.ProgressBar1.Maximum = Me.lstGeocodeInstall.Items.Count + 1
                oProgressBarDual.Text = "Geocoding (Press 'Escape' key to stop)"
                oProgressBarDual.lblTop.Text = "Contacts"
                oProgressBarDual.lblBottom.Text = ""
                oProgressBarDual.ProgressBar1.Value = 0
                oProgressBarDual.Show(Me)
                oProgressBarDual.Invalidate()
                System.Windows.Forms.Application.DoEvents()

                ' Non-short-circuit And evaluates all three tests. That is harmless here because
                ' none of them has side effects.
                If Not geolongFieldContactLatitude Is Nothing _
                    And Not geolatiFieldContactLongitude Is Nothing _
                    And Not utcField Is Nothing Then
                    Dim inView As ContactList = Nothing
                    Dim criteria As CriteriaColumn

                    ' If the latitude field cannot be used as lookup criteria, the user's current
                    ' contact list is geocoded as it stands.
                    criteria = Me.HostFramework.Lookups.GetCriteriaColumn(geolongFieldContactLatitude)
                    If criteria Is Nothing Then
                        inView = Me.HostApplication.ApplicationState.CurrentContactList
                    Else
                        Dim aCriterias As Criteria() = New Criteria() {
                            New Criteria(LogicalOperator.None, 0, 0, criteria, OperatorEnum.IsNotBlank, ValueEnum.All)
                        }
                        ' Replaces the current contact lookup with contacts whose latitude field
                        ' is not blank, so the set processed here is the contacts that already
                        ' hold a latitude value.
                        Dim myLookup As ContactLookup = Me.HostFramework.Lookups.LookupContactsReplace(aCriterias, True, True)
                        inView = myLookup.GetContacts(Nothing)
                    End If

                    Dim zipFieldContact As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("BUSINESS_POSTALCODE", Me.HostFramework)

                    Dim StopGeocodeing As Boolean = False

                    ' FirstDigits False is passed for a single .csv file. The worker returns True
                    ' only when the user confirmed stopping after pressing Escape.
                    StopGeocodeing = GeocodeUpdateOneContact(Me.lstGeocodeInstall.SelectedItem.Value.ToString, inView, zipFieldContact, False)

                    oProgressBarDual.Close()
                    oProgressBarDual = Nothing

                    ' No completion message is shown after a user stop. The restart hint appears
                    ' when the company geocoding fields were found missing on the last
                    ' PopulateGeoCodes run.
                    If StopGeocodeing = False Then
                        If isGeocodeFieldsInstalled = False Then
                            System.Windows.Forms.MessageBox.Show("Geocoding complete: " & Me.lstGeocodeInstall.SelectedItem.Value.ToString & "." & vbCr & vbCr & "If this is the first time installing the radius feature you may need to restart ACT!", "Geocoding", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                        Else
                            System.Windows.Forms.MessageBox.Show("Geocoding complete: " & Me.lstGeocodeInstall.SelectedItem.Value.ToString & ".", "Geocoding", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "GeocodeUpdateLocal_Contact")
        Finally
            ' Closes the progress form if an exception left it open. On the normal path it was
            ' already closed and set to Nothing, so this does nothing.
            If oProgressBarDual IsNot Nothing Then
                oProgressBarDual.Close()
                oProgressBarDual = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Company version of the single-file update. It stores the same contact descriptors as the
    ''' contact version plus the company time-coordinate descriptor, then passes the company list to
    ''' GeocodeUpdateOneCompany.
    ''' </summary>
    Private Sub GeocodeUpdateLocal_Company()
        Try
            ' UPDATE ONE CODE FILE -------------------------------------
            ' NOTE: removed the 'slow' view and radius filter
            '-----------------------------------------------------------
            If ACTData.IsGeocodingFieldsInstalledCompany(Me.HostFramework, False) = True Then

                Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()

                geolongFieldContactLatitude = Contacts.GetContactFieldDescriptorByANY("Latitude", Me.HostFramework)
                geolatiFieldContactLongitude = Contacts.GetContactFieldDescriptorByANY("Longitude", Me.HostFramework)
                geolongFieldContactActLatitude = Contacts.GetContactFieldDescriptorByANY("Act Latitude", Me.HostFramework)
                geolatiFieldContactActLongitude = Contacts.GetContactFieldDescriptorByANY("Act Longitude", Me.HostFramework)
                geolongFieldContactBusLatitude = Contacts.GetContactFieldDescriptorByANY("BusinessLatitude", Me.HostFramework)
                geolatiFieldContactBusLongitude = Contacts.GetContactFieldDescriptorByANY("BusinessLongitude", Me.HostFramework)
                utcFieldCompany = Companies.GetCompanyFieldDescriptorByANY("UniversalTimeCoordinate", Me.HostFramework)

                ' Create an instance of the progress bar form.
                oProgressBarDual = New Gallanex.Common.Utilities.frmProgressBarDual
                oProgressBarDual.ProgressBar1.Maximum = Me.lstGeocodeInstall.Items.Count + 1
                oProgressBarDual.Text = "Geocoding (Press 'Escape' key to stop)"
                oProgressBarDual.lblTop.Text = "Companies"
                oProgressBarDual.lblBottom.Text = ""
                oProgressBarDual.ProgressBar1.Value = 0
                oProgressBarDual.Show(Me)
                oProgressBarDual.Invalidate()
                System.Windows.Forms.Application.DoEvents()

                ' longFieldCompany and latiFieldCompany are class fields that this method does not
                ' assign, so this branch runs only if they already hold descriptors when it is
                ' called.
                If Not longFieldCompany Is Nothing _
                    And Not latiFieldCompany Is Nothing _
                    And Not utcFieldCompany Is Nothing Then

                    Dim inView As CompanyList = Nothing
                    Dim criteria As CriteriaColumn

                    criteria = Me.HostFramework.Lookups.GetCriteriaColumn(longFieldCompany)
                    If criteria Is Nothing Then
                        inView = Me.HostApplication.ApplicationState.CurrentCompanyList
                    Else
                        Dim aCriterias As Criteria() = New Criteria() {
                            New Criteria(LogicalOperator.None, 0, 0, criteria, OperatorEnum.IsNotBlank, ValueEnum.All)
                            }
                        ' Replaces the current company lookup with companies whose
                        ' longFieldCompany value is not blank. Unlike the contact version, no
                        ' extra flags are passed.
                        Dim myLookup As CompanyLookup = Me.HostFramework.Lookups.LookupCompaniesReplace(aCriterias)
                        inView = myLookup.GetCompanies(Nothing)
                    End If

                    Dim zipFieldCompany As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("BUSINESS_POSTALCODE", Me.HostFramework)

                    Dim stopGeoCode As Boolean = False
                    ' The return value of GeocodeUpdateOneCompany is not kept, so stopGeoCode
                    ' stays False and the completion message shows whenever this branch finishes.
                    GeocodeUpdateOneCompany(Me.lstGeocodeInstall.SelectedItem.Value.ToString, inView, zipFieldCompany, False)

                    oProgressBarDual.Close()
                    oProgressBarDual = Nothing

                    If stopGeoCode = False Then
                        If isGeocodeFieldsInstalled = False Then
                            System.Windows.Forms.MessageBox.Show("Geocoding complete: " & Me.lstGeocodeInstall.SelectedItem.Value.ToString & "." & vbCr & vbCr & "If this is the first time installing the radius feature you may need to restart ACT!", "Geocoding", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                        Else
                            System.Windows.Forms.MessageBox.Show("Geocoding complete: " & Me.lstGeocodeInstall.SelectedItem.Value.ToString & ".", "Geocoding", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' This method has no Finally. If an exception happens after the progress form is
            ' shown, the form stays open and oProgressBarDual keeps pointing at it.
            LogError.Write(ex, "btnGeocodeUpdateLocal_Company")
        End Try

    End Sub
    ''' <summary>
    ''' Contacts are processed before companies. The company pass reassigns the shared contact
    ''' descriptor fields with the same lookups, so it does not depend on anything the contact pass
    ''' leaves behind.
    ''' </summary>
    Private Sub btnGeocodeUpdateLocal_Click(sender As Object, e As EventArgs)
        GeocodeUpdateLocal_Contact()
        GeocodeUpdateLocal_Company()
    End Sub

    ''' <summary>
    ''' Geocodes contacts from every .csv file in the list, then from every .cvo file in the
    ''' GeoCodes folder, and stops both passes as soon as one file returns a user stop.
    ''' </summary>
    Private Sub btnGeocodeUpdateALL_Click(sender As Object, e As EventArgs)
        Try
            ' UPDATE ALL CODE FILES -------------------------------------
            If ACTData.IsGeocodingFieldsInstalledContact(Me.HostFramework, False) = True Then

                Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()

                ' Create an instance of the progress bar form.
                oProgressBarDual = New Gallanex.Common.Utilities.frmProgressBarDual
                ' Maximum counts only the listed .csv files plus one. The .cvo pass keeps calling
                ' PerformStep, which stops at Maximum, so the bar stays full during that pass.
                oProgressBarDual.ProgressBar1.Maximum = lstGeocodeInstall.Items.Count + 1
                oProgressBarDual.Text = "Geocoding (Press 'Escape' key to stop)"
                oProgressBarDual.lblTop.Text = "Contacts"
                oProgressBarDual.lblBottom.Text = ""
                oProgressBarDual.ProgressBar1.Value = 0
                oProgressBarDual.Show(Me)
                oProgressBarDual.Invalidate()
                System.Windows.Forms.Application.DoEvents()

                ' These local descriptors are used only for the checks and the lookup criteria.
                ' GeocodeUpdateOneContact still writes through the class-level descriptor fields,
                ' which this handler does not set, so they hold whatever
                ' GeocodeUpdateLocal_Contact or GeocodeUpdateLocal_Company last stored.
                Dim longFieldContact As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Longitude", Me.HostFramework)
                Dim latiFieldContact As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Latitude", Me.HostFramework)
                Dim utcFieldContact As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", Me.HostFramework)

                If Not longFieldContact Is Nothing _
           And Not latiFieldContact Is Nothing _
           And Not utcFieldContact Is Nothing Then
                    Dim inView As ContactList = Nothing

                    Dim criteria As CriteriaColumn

                    criteria = Me.HostFramework.Lookups.GetCriteriaColumn(longFieldContact)
                    If criteria Is Nothing Then
                        inView = Me.HostApplication.ApplicationState.CurrentContactList
                    Else
                        ' When the checkbox is ticked, the current lookup is used as it stands.
                        ' Otherwise the lookup is replaced with contacts that have a longitude
                        ' value, which changes what the user sees in the contact list.
                        If Me.chkGeoUseCurrentLookup.Checked = True Then
                            inView = Me.HostApplication.ApplicationState.CurrentContactList
                        Else
                            Dim aCriterias As Criteria() = New Criteria() {
                            New Criteria(LogicalOperator.None, 0, 0, criteria, OperatorEnum.IsNotBlank, ValueEnum.All)
                            }
                            Dim myLookup As ContactLookup = Me.HostFramework.Lookups.LookupContactsReplace(aCriterias, True, True)
                            inView = myLookup.GetContacts(Nothing)
                        End If

                    End If

                    Dim zipFieldContact As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("BUSINESS_POSTALCODE", Me.HostFramework)

                    Dim bStop As Boolean = False
                    For Each File As Object In Me.lstGeocodeInstall.Items
                        ' The same contact list is passed for every file, so each contact can be
                        ' updated once per file. The per-contact update decides whether a file's
                        ' data applies.
                        bStop = GeocodeUpdateOneContact(File.ToString, inView, zipFieldContact, False)
                        If bStop = True Then Exit For
                    Next

                    If bStop = False Then
                        Dim diFB As New System.IO.DirectoryInfo(Application.StartupPath & "\Plugins\Gallanex Computing\GeoCodes\")
                        Dim aryFiFB As System.IO.FileInfo() = diFB.GetFiles("*.cvo")
                        Dim fiFB As System.IO.FileInfo

                        For Each fiFB In aryFiFB
                            ' .cvo files are passed with FirstDigits True. They are not in the
                            ' list box, and they are read only when the .csv pass finished without
                            ' a stop.
                            bStop = GeocodeUpdateOneContact(fiFB.Name, inView, zipFieldContact, True)
                            If bStop = True Then Exit For
                        Next
                    End If
                    oProgressBarDual.Close()
                    oProgressBarDual = Nothing

                    ' A stop in either pass skips the completion message. The progress form has
                    ' already been closed on this path, so the Finally finds Nothing.
                    If bStop = False Then
                        If isGeocodeFieldsInstalled = False Then
                            System.Windows.Forms.MessageBox.Show("Geocoding complete using ALL." & vbCr & vbCr & "If this is the first time installing the radius feature you may need to restart ACT!", "Geocoding", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                        Else
                            System.Windows.Forms.MessageBox.Show("Geocoding complete using ALL.", "Geocoding", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnGeocodeUpdateALL_Click")
        Finally
            If oProgressBarDual IsNot Nothing Then
                oProgressBarDual.Close()
                oProgressBarDual = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads one geocode file into a table and updates each contact in cContactList from it. It
    ''' returns True only if the user pressed Escape and confirmed the stop. It needs
    ''' oProgressBarDual to be created by the caller, and it needs a selected list item.
    ''' </summary>
    Private Function GeocodeUpdateOneContact(ByVal filename As String, ByVal cContactList As ContactList,
                                             ByVal PostCodeField As ContactFieldDescriptor, ByVal FirstDigits As Boolean) As Boolean

        Dim blnStopGeocode As Boolean

        Try
            ' LOAD DATABASE
            'postcode, longitude, latitude, filename
            Dim dtGeoCodes As DataTable = Nothing

            ' Advances the caller's per-file bar by one step per file, before the file is read.
            oProgressBarDual.ProgressBar1.PerformStep()

            oProgressBarDual.lblTop.Text = "Loading " & filename
            oProgressBarDual.lblBottom.Text = " "
            oProgressBarDual.ProgressBar2.Value = 0
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            System.Windows.Forms.Application.DoEvents()

            Dim bIsUSPostCodes As Boolean = False

            ' The US file is recognised by a substring of its name and read with the US flag.
            ' Every other file is read with the flag False.
            If filename.Contains("US_UnitedStateAmerica_Postcodes") Then bIsUSPostCodes = True

            dtGeoCodes = GeoCode.ReadGeoCodesIntoTable(filename, bIsUSPostCodes)

            ' UPDATE DATA
            oProgressBarDual.lblTop.Text = "Updating " & filename
            oProgressBarDual.Show()
            oProgressBarDual.Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' If ReadGeoCodesIntoTable returns Nothing, no contacts are touched and the method
            ' returns False, so the "update all" loop moves on to the next file.
            If Not dtGeoCodes Is Nothing Then
                Dim [sTop] As String = String.Empty
                oProgressBarDual.lblTop.Text = filename
                ' The inner bar starts at 1 and steps once per contact, ending at Count + 1. For
                ' 200 contacts it runs from 1 to 201.
                oProgressBarDual.ProgressBar2.Maximum = cContactList.Count + 1
                oProgressBarDual.ProgressBar2.Value = 1
                oProgressBarDual.Show()
                oProgressBarDual.Refresh()
                System.Windows.Forms.Application.DoEvents()

                Dim cCount As Integer = 0
                Dim uCount As Integer = 0

                ' The country code comes from the first two letters of the file selected in the
                ' list, not from the filename argument. During the "update all" pass every file
                ' therefore uses the selected file's code, for example "US" from
                ' "US_UnitedStateAmerica_Postcodes.csv". A name shorter than two characters makes
                ' Substring throw, and the outer handler logs it.
                Dim sCountryCode As String = Me.lstGeocodeInstall.SelectedItem.Value.ToString.ToUpper.Substring(0, 2)

                Dim myList As New ArrayList

                For Each oContact As Contact In cContactList
                    ' The Escape flag is checked once per contact. Answering No clears it so the
                    ' loop carries on. Answering Yes leaves the loop at once, and contacts already
                    ' updated keep their new values.
                    If oProgressBarDual.EscapeKeyPressed = True Then
                        If MessageBox.Show("Stop populating Geocode values?", "Geocode", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                            blnStopGeocode = True
                            Exit For
                        Else
                            oProgressBarDual.EscapeKeyPressed = False
                        End If
                    End If

                    ' The counter is shown before it is incremented, so the first contact shows "0
                    ' of N" and the last shows "N-1 of N".
                    oProgressBarDual.lblBottom.Text = cCount.ToString("n0") & " of " & cContactList.Count.ToString("n0")
                    oProgressBarDual.ProgressBar2.PerformStep()
                    oProgressBarDual.Show()
                    oProgressBarDual.Refresh()
                    System.Windows.Forms.Application.DoEvents()

                    Try
                        ' When UpdateContactgeocode returns True, the contact is saved with
                        ' Update. When it returns False, the contact is not saved here.
                        If GeoCode.UpdateContactgeocode(Me.HostFramework, oContact, String.Empty, PostCodeField, geolongFieldContactLatitude, geolatiFieldContactLongitude,
                                                           geolongFieldContactActLatitude, geolatiFieldContactActLongitude,
                                                           geolongFieldContactBusLatitude, geolatiFieldContactBusLongitude, utcField,
                                                           sCountryCode, dtGeoCodes,
                                                           FirstDigits) = True Then
                            oContact.Update()

                            uCount += 1
                        End If
                    Catch ex As Exception
                        ' A failure on one contact is logged with its name, and the loop goes on
                        ' to the next contact instead of ending the whole file.
                        LogError.Write(ex, "UpdateContactgeocode:" & oContact.FullName)
                    End Try

                    cCount += 1

                Next

            End If

        Catch ex As Exception
            ' An error outside the per-contact try, such as while reading the file, is logged
            ' here. The method then returns the stop flag as it stands, which is False unless a
            ' stop was already confirmed.
            LogError.Write(ex, "UpdateContactgeocode")
        End Try

        Return blnStopGeocode

    End Function

End Class
