' Manages the lookup rules behind the navigation panel. There are three rule tables: Act queries,
' application lookups, and saved contact list files. They are loaded from XML and from disk, and
' their enabled rows decide which contacts become the current list. BindLookupsLists keeps the
' list table in step with the .Lst files in the per-database lookup folder, and LookupLoad seeds
' and reads the application lookup file. RefreshContactList runs the three refresh routines in
' order and shares a ByRef lookup and layout name across them, so enabled query rules are folded
' into one lookup while only the first usable list file is applied. It then sets the current list,
' saves and rebinds the tables, and tags every contact, while the All Contacts button clears every
' enabled flag before showing all contacts.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Shared.Collections
Imports Act.UI
Imports Janus.Windows.ButtonBar
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.GridEX

Imports System
Imports System.Windows.Forms
Imports System.Data
Imports System.IO
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.DocEngine


Partial Public Class usrNavigationGallanex
    Inherits System.Windows.Forms.UserControl

#Region "Private Declarations"

#End Region

    Private Sub BindLookupsLists()

        Try

            ' The per-database folder is built by plain concatenation of AppLookupFolder() and the
            ' current database name; the rules file and every .Lst file are looked up inside it.
            Dim filePath As String = AppLookupFolder() + HostFramework.CurrentDatabase

            'Build Lookup Subfolder if it doesn't already exist
            If Computer.FolderExists(filePath) = False Then IO.Directory.CreateDirectory(filePath)

            ' Clearing first matters because ReadXml adds the file's rows to the table already in
            ' the dataset, so rows from an earlier bind would otherwise be doubled.
            oDSFilesLookupLists.Tables("Rules").Rows.Clear()

            Dim rulesFilePath As String = AppLookupFolder() + HostFramework.CurrentDatabase + "\ContactListRules.xml"
            If File.Exists(rulesFilePath) Then
                ' Rows read without a KEY are marked deleted, since every later step matches rows
                ' by key and builds file paths from it.
                oDSFilesLookupLists.ReadXml(rulesFilePath)
                For i As Integer = oDSFilesLookupLists.Tables(0).Rows.Count - 1 To 0 Step -1
                    Dim drRow As DataRow = oDSFilesLookupLists.Tables(0).Rows(i)
                    If drRow.Item("KEY") Is DBNull.Value Then
                        ' The rows are walked from the end, so deleting one does not disturb the
                        ' rows still to be visited, and every row without a key is removed.
                        drRow.Delete()
                    End If
                Next
            Else
                ' When no rules file exists yet, the just-cleared dataset is written out with its
                ' schema, so the next bind finds a file to read.
                oDSFilesLookupLists.WriteXml(rulesFilePath, XmlWriteMode.WriteSchema)
            End If

            Dim dir As New System.IO.DirectoryInfo(filePath)
            ' Each .Lst file stands for one saved contact list, and its name minus the
            ' four-character extension becomes the row key: "Hot Leads.Lst" is 13 characters,
            ' minus 4 gives "Hot Leads".
            Dim filesLst As System.IO.FileInfo() = dir.GetFiles("*.Lst")
            Dim dirPath As System.IO.DirectoryInfo
            Dim files As System.IO.FileInfo

            dirPath = Nothing
            files = Nothing

            For Each files In filesLst

                ' dup is a flag set to 1 as soon as a row with the same key exists, so a file
                ' already listed in the rules keeps its existing row and settings.
                Dim dup As Int32 = 0
                For Each drRow As DataRow In oDSFilesLookupLists.Tables("Rules").Rows
                    'If the table already has the file, do not add another one
                    If drRow.Item("Key") = files.Name.Substring(0, files.Name.Length - 4) Then dup = 1 : Exit For
                Next
                If dup = 0 Then
                    ' New files start disabled with FilterType "List", so
                    ' RefreshContactListCLPLists skips them until isEnabled is set.
                    Dim drRow2 As DataRow = oDSFilesLookupLists.Tables("Rules").NewRow
                    drRow2("isEnabled") = False
                    drRow2("Key") = files.Name.Substring(0, files.Name.Length - 4)
                    drRow2("FilterType") = "List"
                    oDSFilesLookupLists.Tables("Rules").Rows.Add(drRow2)
                End If
            Next

            ' This pass works the other way round: rows kept from the rules file whose .LST file
            ' is gone are removed, so after both passes each remaining row has a file in the
            ' folder.
            For i As Integer = oDSFilesLookupLists.Tables("Rules").Rows.Count - 1 To 0 Step -1
                Dim drRow As DataRow = oDSFilesLookupLists.Tables("Rules").Rows(i)
                'If the lookup is missing, delete it from the grid row
                If File.Exists(filePath + "\" + drRow.Item("Key") + ".LST") = False Then
                    ' The rows are walked from the end, so removing one does not disturb the
                    ' rows still to be visited, and every row whose list file has vanished is
                    ' dropped.
                    oDSFilesLookupLists.Tables("Rules").Rows.Remove(drRow)
                End If
            Next

        Catch ex As Exception
            ' Any failure is only logged, and the table is left in whatever state the steps before
            ' it reached.
            LogError.Write(ex, "BindLookupsLists")
        End Try

    End Sub

    'Application level Lookups (working, saved, and lists)
    Public Sub LookupLoad(ByVal TableName As String)

        ' TableName is used as the full path of the XML file, not as a table name; the Rules table
        ' of oDSFilesCLPLookups is what gets filled.
        Try

            'If the Lookups XML does not exist, add the defaults and save it
            If File.Exists(TableName) = False Then

                Dim drRow As DataRow
                ' When the file is missing, three default rules are seeded: Prospect, Customer and
                ' Not Empty. All of them target TBL_CONTACT.CATEGORY and all start disabled, so
                ' the first load has sample rules that change nothing until enabled.
                Dim oDt As DataTable = oDSFilesCLPLookups.Tables("Rules")
                drRow = oDt.NewRow
                drRow("AllowMerge") = True
                drRow("Column2") = "TBL_CONTACT.CATEGORY"
                drRow("ConditionOperator") = 8
                drRow("isEnabled") = False
                drRow("FormatStyle_Appearance") = "Empty"
                drRow("FormatStyle_BackColor") = "-32576"
                drRow("FormatStyle_BackColorGradient") = "0"
                drRow("FormatStyle_BackgroundGradientMode") = 0
                drRow("FormatStyle_Blend") = -1
                drRow("FormatStyle_BlendGradient") = -1
                drRow("FormatStyle_Font") = "Arial"
                drRow("FormatStyle_FontSize") = 8
                drRow("FormatStyle_FontBold") = False
                drRow("FormatStyle_FontItalic") = False
                drRow("FormatStyle_FontStrikeout") = False
                drRow("FormatStyle_FontUnderline") = False
                drRow("FormatStyle_ForeColor") = "-16777216"
                drRow("FormatStyle_Key") = ""
                drRow("Key") = "IDStatus = Prospect"
                drRow("TargetColumn") = "TBL_CONTACT.CATEGORY"
                drRow("Value1") = "Prospect"
                drRow("FilterType") = "VALUE"
                drRow("FilterDateFrom") = 0
                drRow("FilterDateTo") = 0
                drRow("FilterNumeric") = 0
                drRow("FilterString") = ""
                oDt.Rows.Add(drRow)

                drRow = oDt.NewRow
                drRow("AllowMerge") = True
                drRow("Column2") = "TBL_CONTACT.CATEGORY"
                drRow("ConditionOperator") = 8
                drRow("isEnabled") = False
                drRow("FormatStyle_Appearance") = "Empty"
                drRow("FormatStyle_BackColor") = "-32576"
                drRow("FormatStyle_BackColorGradient") = "0"
                drRow("FormatStyle_BackgroundGradientMode") = 0
                drRow("FormatStyle_Blend") = -1
                drRow("FormatStyle_BlendGradient") = -1
                drRow("FormatStyle_Font") = "Arial"
                drRow("FormatStyle_FontSize") = 8
                drRow("FormatStyle_FontBold") = False
                drRow("FormatStyle_FontItalic") = False
                drRow("FormatStyle_FontStrikeout") = False
                drRow("FormatStyle_FontUnderline") = False
                drRow("FormatStyle_ForeColor") = "-16777216"
                drRow("FormatStyle_Key") = ""
                drRow("Key") = "IDStatus = Customer"
                drRow("TargetColumn") = "TBL_CONTACT.CATEGORY"
                drRow("Value1") = "Customer"
                drRow("FilterType") = "VALUE"
                drRow("FilterDateFrom") = 0
                drRow("FilterDateTo") = 0
                drRow("FilterNumeric") = 0
                drRow("FilterString") = ""
                oDt.Rows.Add(drRow)

                drRow = oDt.NewRow
                drRow("AllowMerge") = True
                drRow("Column2") = "TBL_CONTACT.CATEGORY"
                ' The third rule differs from the first two in its ConditionOperator, its
                ' background colour value and its empty Value1/Value2 pair.
                drRow("ConditionOperator") = 15
                drRow("isEnabled") = False
                drRow("FormatStyle_Appearance") = "Empty"
                drRow("FormatStyle_BackColor") = "0"
                drRow("FormatStyle_BackColorGradient") = "0"
                drRow("FormatStyle_BackgroundGradientMode") = 0
                drRow("FormatStyle_Blend") = -1
                drRow("FormatStyle_BlendGradient") = -1
                drRow("FormatStyle_Font") = "Arial"
                drRow("FormatStyle_FontSize") = 8
                drRow("FormatStyle_FontBold") = False
                drRow("FormatStyle_FontItalic") = False
                drRow("FormatStyle_FontStrikeout") = False
                drRow("FormatStyle_FontUnderline") = False
                drRow("FormatStyle_ForeColor") = "-16777216"
                drRow("FormatStyle_Key") = ""
                drRow("Key") = "IDStatus = Not Empty"
                drRow("TargetColumn") = "TBL_CONTACT.CATEGORY"
                drRow("Value1") = ""
                drRow("Value2") = ""
                drRow("FilterType") = "VALUE"
                drRow("FilterDateFrom") = 0
                drRow("FilterDateTo") = 0
                drRow("FilterNumeric") = 0
                drRow("FilterString") = ""
                oDt.Rows.Add(drRow)

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'Save the file  
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If oDSFilesCLPLookups.Tables("Rules").Rows.Count Then
                    ' Rows.Count is converted to Boolean, so any nonzero count saves; after the
                    ' three adds it is at least 3 here.
                    oDSFilesCLPLookups.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)
                End If

            End If

            'Read the file
            oDSFilesCLPLookups.Tables("Rules").Clear()
            ' Clearing Rules just before this read drops the in-memory defaults, so reading the
            ' freshly saved file back does not duplicate them; the same clear-and-read also runs
            ' when the file already existed.
            oDSFilesCLPLookups.ReadXml(TableName)

        Catch ex As Exception
            ' Errors such as an unreadable XML file are logged, and the table keeps whatever it
            ' held at that point.
            LogError.Write(ex, "LookupLoad")
        End Try

    End Sub

    ''' <summary>
    ''' Runs the three refresh steps in separate Try blocks so that one failing source does not stop
    ''' the others. s and cLookup are passed ByRef and collect the layout name and the combined
    ''' query lookup across the steps.
    ''' </summary>
    Private Sub RefreshContactList()
        Dim s As String = String.Empty
        Dim cLookup As Act.Framework.Lookups.ContactLookup = Nothing
        Dim cSavedContacts As Act.Framework.Contacts.ContactList = Nothing

        'Refresh Act Lookups
        Try
            RefreshContactListActLookups(HostApplication.ApplicationState.CurrentContactList, cLookup, s)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshContactListActLookups")
        End Try

        Try
            RefreshContactListCLPLookups(HostApplication.ApplicationState.CurrentContactList, cLookup, s)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshContactListCLPLookups")
        End Try

        Try
            ' Returns the first enabled list file's contacts, or Nothing when no enabled row has
            ' an existing file.
            cSavedContacts = RefreshContactListCLPLists(cSavedContacts, s)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshContactListCLPLists")
        End Try

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Load contact list from criteria file
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Not cLookup Is Nothing Or Not cSavedContacts Is Nothing Then
            Try

                If Not (cSavedContacts Is Nothing) Then
                    HostApplication.ApplicationState.SetCurrentContactList(cSavedContacts, _
                    New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Lookup), False)
                End If

                ' When both exist, this second call replaces the list set just above, so query
                ' results take precedence over a saved list file.
                If Not (cLookup Is Nothing) Then
                    HostApplication.ApplicationState.SetCurrentContactList(cLookup.GetContacts(Nothing), _
                        New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Lookup), False)
                End If

                ' The refresh steps rewrote the FilterCount cells, so the tables are saved and
                ' rebound here, with the save button disabled first.
                uiBtnLookupSave.Enabled = False
                LookupsTablesSave()
                LookupsTablesBind()

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "GetContactListFromCriteria:cSavedContactList")
            End Try

            Try
                ' Every contact in the newly set current list is added to its TaggedItems; a
                ' failure part-way is logged and leaves the earlier contacts tagged.
                For Each C As Contact In HostApplication.ApplicationState.CurrentContactList
                    HostApplication.ApplicationState.CurrentContactList.TaggedItems.Add(C)
                Next
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "GetContactListFromCriteria:TagAllContacts")
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Each enabled Act rule names a saved query in the workgroup's Queries folder: KEY trimmed,
    ''' plus ".qry". FilterCount holds how many contacts it matched, "0" when no list came back, and
    ''' an empty string for disabled rows.
    ''' </summary>
    Public Sub RefreshContactListActLookups(ByVal AllContactsList As Act.Framework.Contacts.ContactList, _
        ByRef cLookupAll As Act.Framework.Lookups.ContactLookup, ByRef LookupLayoutName As String)

        '-----------------------------------------------------------------------------------------------------------
        '   Routine: Refresh List
        '   Called By: Application.ApplicationState.RefreshContactList() override
        '   Description: Loop through the filters dataset for enabled filters and regrab the contact list based upon 
        '                the saved rules/criteria.
        '-----------------------------------------------------------------------------------------------------------

        If Not oDSFilesACTLookups.Tables("Rules") Is Nothing Then

            For Each drRow As DataRow In oDSFilesACTLookups.Tables("Rules").Rows
                If drRow.Item("IsEnabled") = True Then

                    Dim cContactList As Act.Framework.Contacts.ContactList = GetContactListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + drRow.Item("KEY").trim + ".qry", cLookupAll)

                    If Not cContactList Is Nothing Then
                        ' The layout name is taken only when the query returned a list, and each
                        ' later enabled rule overwrites it, so the last successful rule's layout
                        ' is the one passed back.
                        If Not drRow.Item("LayoutName") Is DBNull.Value Then LookupLayoutName = drRow.Item("LayoutName")
                        drRow.Item("FilterCount") = cContactList.Count
                    Else
                        drRow.Item("FilterCount") = "0"
                    End If

                Else
                    drRow.Item("FilterCount") = ""
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Works like the Act version, but the .qry files are read from AppLookupFolder directly,
    ''' without the database subfolder that the list files use.
    ''' </summary>
    Public Sub RefreshContactListCLPLookups(ByVal AllContactsList As Act.Framework.Contacts.ContactList, _
        ByRef cLookupAll As Act.Framework.Lookups.ContactLookup, ByRef LookupLayoutName As String)

        '-----------------------------------------------------------------------------------------------------------
        '   Routine: Refresh List
        '   Called By: Application.ApplicationState.RefreshContactList() override
        '   Description: Loop through the filters dataset for enabled filters and regrab the contact list based upon 
        '                the saved rules/criteria.
        '-----------------------------------------------------------------------------------------------------------

        If Not oDSFilesCLPLookups.Tables("Rules") Is Nothing Then

            For Each drRow As DataRow In oDSFilesCLPLookups.Tables("Rules").Rows
                If drRow.Item("IsEnabled") = True Then

                    Dim cContactList As Act.Framework.Contacts.ContactList = GetContactListFromCriteria(AppLookupFolder + drRow.Item("KEY").trim + ".qry", cLookupAll)
                    ' Here the layout name is taken even when the query returned no list, unlike
                    ' the Act rules.
                    If Not drRow.Item("LayoutName") Is DBNull.Value Then LookupLayoutName = drRow.Item("LayoutName")

                    If Not cContactList Is Nothing Then
                        drRow.Item("FilterCount") = cContactList.Count
                    Else
                        drRow.Item("FilterCount") = "0"
                    End If

                Else
                    drRow.Item("FilterCount") = ""
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Unlike the two lookup routines, this stops at the first enabled row whose .LST file exists
    ''' and returns its loaded list, so only one saved list is applied per refresh. Rows after that
    ''' one keep their previous FilterCount.
    ''' </summary>
    Public Function RefreshContactListCLPLists(ByVal cSavedContactList As Act.Framework.Contacts.ContactList, _
            ByRef LookupLayoutName As String) As Act.Framework.Contacts.ContactList

        '-----------------------------------------------------------------------------------------------------------
        '   Routine: Refresh List
        '   Called By: Application.ApplicationState.RefreshContactList() override
        '   Description: Loop through the filters dataset for enabled filters and regrab the contact list based upon 
        '                the saved rules/criteria.
        '-----------------------------------------------------------------------------------------------------------

        If Not oDSFilesLookupLists.Tables("Rules") Is Nothing Then

            For Each drRow As DataRow In oDSFilesLookupLists.Tables("Rules").Rows
                If drRow.Item("IsEnabled") = True Then

                    Dim filePath As String = AppLookupFolder() + HostFramework.CurrentDatabase + "\" + drRow.Item("KEY").trim + ".LST"

                    If File.Exists(filePath) Then

                        ' The incoming list is passed along with the path, and the loaded result
                        ' replaces it; RefreshContactList passes Nothing.
                        cSavedContactList = LoadContactList(filePath, cSavedContactList)

                        If Not drRow.Item("LayoutName") Is DBNull.Value Then LookupLayoutName = drRow.Item("LayoutName")
                        drRow.Item("FilterCount") = cSavedContactList.Count.ToString
                        Return cSavedContactList

                    Else
                        ' A missing file only shows a message and the loop moves on, so a later
                        ' enabled list can still be used.
                        MessageBox.Show("File is missing:" + Chr(13) + filePath, AssemblyInfo.Description, MessageBoxButtons.OK)
                    End If

                Else
                    drRow.Item("FilterCount") = ""
                End If
            Next
        End If

        ' Reached when no enabled row had an existing file, including when the table is missing or
        ' empty.
        Return Nothing

    End Function

    ''' <summary>
    ''' Returns the contacts matched by one saved query file and, as a side effect, folds its
    ''' criteria into cLookupAll. The first successful call replaces cLookupAll, and later calls
    ''' append to it. With rules A then B enabled, cLookupAll ends as A's lookup with B's criteria
    ''' appended, while each call returns only its own file's contacts.
    ''' </summary>
    Public Function GetContactListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As Act.Framework.Lookups.ContactLookup) As Act.Framework.Contacts.ContactList

        Dim criteria() As Act.Framework.Lookups.Criteria = Nothing
        Dim fs As FileStream = Nothing
        Dim cLookup As Act.Framework.Lookups.ContactLookup = Nothing
        Dim cTempLookup As Act.Framework.Lookups.ContactLookup = Nothing
        Dim cFilterContactList As Act.Framework.Contacts.ContactList = Nothing
        Dim cSavedContactList As Act.Framework.Contacts.ContactList = Nothing

        Try

            ' FileMode.Open throws when the file does not exist; the outer general handler logs it
            ' and the method returns Nothing.
            fs = New FileStream(cFilename, FileMode.Open)
            criteria = HostFramework.Lookups.LoadLookupCriteria(fs)
            fs.Close()

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Validate lookup criteria 
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Try

                ' Running the criteria also validates them; a CriteriaValidationException is
                ' swallowed without logging, which leaves the result Nothing.
                cLookup = HostFramework.Lookups.LookupContactsReplace(criteria, True, True)

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'Populate lookup object based upon validated criteria
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Try
                    If Not cLookup Is Nothing Then

                        If cLookupAll Is Nothing Then
                            ' On the first call cLookupAll comes from its own replace call with
                            ' the same criteria rather than from cLookup.
                            cLookupAll = HostFramework.Lookups.LookupContactsReplace(criteria, True, True)
                        Else
                            cLookupAll = HostFramework.Lookups.LookupContactsAppend(criteria, cLookupAll)
                        End If

                        cFilterContactList = cLookup.GetContacts(Nothing) 'Get results of that lookup

                    Else
                        cFilterContactList = Nothing
                    End If

                Catch cve As Act.Framework.Lookups.CriteriaValidationException
                Catch ex As Exception
                    LogError.Write(ex, "GetContactListFromCriteria:cLookup.GetContacts")
                End Try

            Catch cve As Act.Framework.Lookups.CriteriaValidationException
            Catch ex As Exception
                LogError.Write(ex, "GetContactListFromCriteria:cLookup")
            End Try

        Catch lle As Act.Framework.Lookups.LoadLookupException
            ' A file that cannot be loaded is reported only while the control is visible;
            ' otherwise the method just returns Nothing.
            If Me.Visible Then
                MessageBox.Show(cFilename + vbCrLf + vbCrLf + lle.Message.ToString + " : " + If(lle.InnerException Is Nothing, "", lle.InnerException.Message.ToString) + vbCrLf + vbCrLf + "HINT: This lookup could be from another database.", AssemblyInfo.Description, MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactListFromCriteria:LoadLookupException")
        Finally
            ' Closes the stream when an exception skipped the close that follows loading the
            ' criteria.
            If Not fs Is Nothing Then fs.Close()
        End Try

       Return cFilterContactList

    End Function

    ''' <summary>
    ''' Clears the enabled flag in all three rule tables, then saves and rebinds, so the next
    ''' RefreshContactList finds no enabled rule to apply.
    ''' </summary>
    Private Sub TurnOffAllSavedLookups()

        For Each drRow As DataRow In oDSFilesCLPLookups.Tables("Rules").Rows
            drRow.Item("isEnabled") = False
        Next

        For Each drRow As DataRow In oDSFilesACTLookups.Tables("Rules").Rows
            drRow.Item("isEnabled") = False
        Next

        For Each drRow As DataRow In oDSFilesLookupLists.Tables("Rules").Rows
            drRow.Item("isEnabled") = False
        Next

        LookupsTablesSave()
        LookupsTablesBind()

    End Sub

    Private Sub UiTab1_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles UiTab1.SelectedTabChanged

        ' Both grids are set to the same Row value on every tab change, whichever tab is now
        ' selected.
        GridEX_Lookups.Row = -3
        GridEX_Favorites.Row = -3

    End Sub

    ''' <summary>
    ''' The saved rules are switched off first, so a later refresh does not reapply a filter on top
    ''' of the all-contacts list.
    ''' </summary>
    Private Sub UiBtnAllContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAllContacts.Click
        '
        ' --- TURN SELECTED SAVED LOOKUPS OFF 
        '
        TurnOffAllSavedLookups()

        ' The all-contacts query is issued only if it is not already current, and the list view is
        ' opened only when another view is showing.
        If Not HostApplication.ApplicationState.IsCurrentContactQueryAllContacts Then
            HostApplication.UIContactManager.ShowAllContacts()
        End If

        If HostApplication.CurrentViewName <> "Act.UI.IContactListView" Then
            HostApplication.UIContactManager.ShowListView()
        End If
 
    End Sub

End Class
