' Part of a user control that filters the current contact list from three sets of saved rules.
' Each set is held in the "Rules" table of its own DataSet: Act lookup queries, this control's own
' lookup queries, and saved .LST contact lists. RefreshContactList runs the enabled rows of all
' three, writes a FilterCount into each row, and makes the result the application's current
' contact list. It then saves and rebinds the tables and tags every contact. LookupLoad and
' BindLookupsLists fill the tables from disk beforehand, and the All Contacts button clears every
' enabled flag. Most failures are logged through LogError rather than thrown.
Imports System.ComponentModel
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.Extensions
Imports Act.Shared.Extensions.Collections
Imports Act.UI
Imports Act.UI.Core
Imports Act.UI.UILookupManager
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.UI.Core
Imports Gallanex.UI.Forms
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Tab
Imports System.Reflection


Partial Public Class usrNavigationGallanex
  Inherits System.Windows.Forms.UserControl


#Region "Enums"

#End Region

#Region "Fields"

#End Region

#Region "Properties"

#End Region

#Region "Constructors"

#End Region

#Region "Public Methods"

#Region "Contact lists"

#Region "Filter by List - Refresh"
  ''' <summary>
  ''' Syncs the "Rules" table of oDSFilesLookupLists with the *.Lst files in this database's lookup
  ''' folder. A .Lst file without a row gets a new row, and a row whose .LST file is gone is
  ''' removed. Any exception is logged, and the table may be left partly updated.
  ''' </summary>
  Private Sub BindLookupsLists()

    Try
      ' AppLookupFolder is joined to the database name with no separator, so it must already end
      ' with one for the path to name a per-database subfolder.
      Dim appListLocation As String = AppLookupFolder + HostFramework.CurrentDatabase
      If Not Computer.FolderExists(appListLocation) Then
        Directory.CreateDirectory(appListLocation)
      End If
      ' ReadXml adds to rows that are already present, so clearing first stops rows from an
      ' earlier call from surviving or being duplicated.
      oDSFilesLookupLists.Tables("Rules").Rows.Clear()
      Dim filename As String
      filename = AppLookupFolder + HostFramework.CurrentDatabase
      filename = filename + "\ContactListRules.xml"
      If File.Exists(filename) Then
        oDSFilesLookupLists.ReadXml(filename)
        ' Rows read without a KEY are dropped here, because the matching and path building below
        ' depend on Key.
        For Each dr As DataRow In oDSFilesLookupLists.Tables(0).Select()
          If dr("KEY") Is DBNull.Value Then
            dr.Delete()
          End If
        Next
      Else
        ' With no rules file yet, only the empty schema is written so a file exists; rows added
        ' later in this method are not written here.
        oDSFilesLookupLists.WriteXml(filename, XmlWriteMode.WriteSchema)
      End If
      Dim di As New IO.DirectoryInfo(appListLocation)

      Dim aryFi As IO.FileInfo() = di.GetFiles("*.Lst")
      Dim fi As IO.FileInfo

      Dim drLookup, drRow As DataRow
      Dim iFound As Integer

      For Each fi In aryFi
        iFound = 0
        For Each drLookup In oDSFilesLookupLists.Tables("Rules").Rows
          ' Substring drops the last four characters, the extension, so "Hot.Lst" gives the key
          ' "Hot".
          If drLookup("Key") = fi.Name.Substring(0, fi.Name.Length - 4) Then
            iFound = 1
            Exit For
          End If
        Next

        If iFound = 0 Then
          drRow = oDSFilesLookupLists.Tables("Rules").NewRow
          ' New lists start disabled, so a refresh ignores them until the user enables them.
          drRow("isEnabled") = False
          drRow("Key") = fi.Name.Substring(0, fi.Name.Length - 4)
          drRow("FilterType") = "List"
          oDSFilesLookupLists.Tables("Rules").Rows.Add(drRow)
        End If
      Next
      For Each drOk As DataRow In oDSFilesLookupLists.Tables("Rules").Select()
        If Not File.Exists(appListLocation + "\" + drOk("Key") + ".LST") Then
          ' Select() returns a copy of the rows, so removing from Rows while walking it is safe.
          oDSFilesLookupLists.Tables("Rules").Rows.Remove(drOk)
        End If
      Next
    Catch ex As Exception
      LogError.Write(ex, "BindLookupsLists")
    End Try
  End Sub

  ''' <summary>
  ''' TableName is the path of an XML rules file. If it is missing, three disabled default rules are
  ''' seeded and written. The table is then always reloaded from the file, so it holds the file's
  ''' contents.
  ''' </summary>
  Public Sub LookupLoad(ByVal TableName As String)
    Try
      If Not File.Exists(TableName) Then
        Dim dataRowT As DataRow
        Dim dt As DataTable = oDSFilesCLPLookups.Tables("Rules")

        dataRowT = dt.NewRow()

        dataRowT("AllowMerge") = True
        dataRowT("Column2") = "TBL_CONTACT.CATEGORY"
        dataRowT("ConditionOperator") = 8
        dataRowT("isEnabled") = False
        dataRowT("FormatStyle_Appearance") = "Empty"
        dataRowT("FormatStyle_BackColor") = "-32576"
        dataRowT("FormatStyle_BackColorGradient") = "0"
        dataRowT("FormatStyle_BackgroundGradientMode") = 0
        dataRowT("FormatStyle_Blend") = -1
        dataRowT("FormatStyle_BlendGradient") = -1
        dataRowT("FormatStyle_Font") = "Arial"
        dataRowT("FormatStyle_FontSize") = 8
        dataRowT("FormatStyle_FontBold") = False
        dataRowT("FormatStyle_FontItalic") = False
        dataRowT("FormatStyle_FontStrikeout") = False
        dataRowT("FormatStyle_FontUnderline") = False
        dataRowT("FormatStyle_ForeColor") = "-16777216"
        dataRowT("FormatStyle_Key") = ""
        dataRowT("Key") = "IDStatus = Prospect"
        dataRowT("TargetColumn") = "TBL_CONTACT.CATEGORY"
        dataRowT("Value1") = "Prospect"
        dataRowT("FilterType") = "VALUE"
        dataRowT("FilterDateFrom") = 0
        dataRowT("FilterDateTo") = 0
        dataRowT("FilterNumeric") = 0
        dataRowT("FilterString") = ""
        dt.Rows.Add(dataRowT)

        dataRowT = dt.NewRow()

        dataRowT("AllowMerge") = True
        dataRowT("Column2") = "TBL_CONTACT.CATEGORY"
        dataRowT("ConditionOperator") = 8
        dataRowT("isEnabled") = False
        dataRowT("FormatStyle_Appearance") = "Empty"
        dataRowT("FormatStyle_BackColor") = "-32576"
        dataRowT("FormatStyle_BackColorGradient") = "0"
        dataRowT("FormatStyle_BackgroundGradientMode") = 0
        dataRowT("FormatStyle_Blend") = -1
        dataRowT("FormatStyle_BlendGradient") = -1
        dataRowT("FormatStyle_Font") = "Arial"
        dataRowT("FormatStyle_FontSize") = 8
        dataRowT("FormatStyle_FontBold") = False
        dataRowT("FormatStyle_FontItalic") = False
        dataRowT("FormatStyle_FontStrikeout") = False
        dataRowT("FormatStyle_FontUnderline") = False
        dataRowT("FormatStyle_ForeColor") = "-16777216"
        dataRowT("FormatStyle_Key") = ""
        dataRowT("Key") = "IDStatus = Customer"
        dataRowT("TargetColumn") = "TBL_CONTACT.CATEGORY"
        dataRowT("Value1") = "Customer"
        dataRowT("FilterType") = "VALUE"
        dataRowT("FilterDateFrom") = 0
        dataRowT("FilterDateTo") = 0
        dataRowT("FilterNumeric") = 0
        dataRowT("FilterString") = ""
        dt.Rows.Add(dataRowT)


        dataRowT = dt.NewRow()

        dataRowT("AllowMerge") = True
        dataRowT("Column2") = "TBL_CONTACT.CATEGORY"
        dataRowT("ConditionOperator") = 15
        dataRowT("isEnabled") = False
        dataRowT("FormatStyle_Appearance") = "Empty"
        dataRowT("FormatStyle_BackColor") = "0"
        dataRowT("FormatStyle_BackColorGradient") = "0"
        dataRowT("FormatStyle_BackgroundGradientMode") = 0
        dataRowT("FormatStyle_Blend") = -1
        dataRowT("FormatStyle_BlendGradient") = -1
        dataRowT("FormatStyle_Font") = "Arial"
        dataRowT("FormatStyle_FontSize") = 8
        dataRowT("FormatStyle_FontBold") = False
        dataRowT("FormatStyle_FontItalic") = False
        dataRowT("FormatStyle_FontStrikeout") = False
        dataRowT("FormatStyle_FontUnderline") = False
        dataRowT("FormatStyle_ForeColor") = "-16777216"
        dataRowT("FormatStyle_Key") = ""
        dataRowT("Key") = "IDStatus = Not Empty"
        dataRowT("TargetColumn") = "TBL_CONTACT.CATEGORY"
        dataRowT("Value1") = ""
        dataRowT("Value2") = ""
        dataRowT("FilterType") = "VALUE"
        dataRowT("FilterDateFrom") = 0
        dataRowT("FilterDateTo") = 0
        dataRowT("FilterNumeric") = 0
        dataRowT("FilterString") = ""
        dt.Rows.Add(dataRowT)

        ' Count is used as a Boolean and is nonzero after the three adds above, so the file is
        ' always written in this branch.
        If oDSFilesCLPLookups.Tables("Rules").Rows.Count Then
          oDSFilesCLPLookups.WriteXml(TableName, XmlWriteMode.WriteSchema)
        End If
      End If
      ' The seeded rows are discarded and replaced by the file's copy; without Clear, each call
      ' would add the file's rows on top of the existing ones.
      oDSFilesCLPLookups.Tables("Rules").Clear()
      oDSFilesCLPLookups.ReadXml(TableName)
    Catch ex As Exception
      LogError.Write(ex, "LookupLoad")
    End Try
  End Sub

  ''' <summary>
  ''' Runs the three rule sets, then applies any result to the application, persists the FilterCount
  ''' values and tags the resulting contacts.
  ''' </summary>
  Private Sub RefreshContactList()
    Dim lookupLayout As String = String.Empty
    Dim cLookupAll As ContactLookup = Nothing
    Dim cSavedContactList As ContactList = Nothing

    Try
      ' Each refresher has its own Try so a failure in one still lets the others run. cLookupAll
      ' and lookupLayout are passed ByRef and build up across both lookup sets.
      RefreshContactListActLookups(HostApplication.ApplicationState.CurrentContactList, cLookupAll, lookupLayout)
    Catch ex As Exception
      LogError.Write(ex, "RefreshContactListActLookups")
    End Try

    Try
      RefreshContactListCLPLookups(HostApplication.ApplicationState.CurrentContactList, cLookupAll, lookupLayout)
    Catch ex As Exception
      LogError.Write(ex, "RefreshContactListCLPLookups")
    End Try

    Try
      cSavedContactList = RefreshContactListCLPLists(cSavedContactList, lookupLayout)
    Catch ex As Exception
      LogError.Write(ex, "RefreshContactListCLPLists")
    End Try

    ' Or evaluates both sides; the block runs when at least one source produced a result.
    If Not cLookupAll Is Nothing Or Not cSavedContactList Is Nothing Then
      Try

        If Not cSavedContactList Is Nothing Then
          HostApplication.ApplicationState.SetCurrentContactList(cSavedContactList, New SimpleContactQuery, False)
        End If

        ' When both results exist, this second call replaces the saved list just set, so the
        ' combined lookup becomes current.
        If Not cLookupAll Is Nothing Then
          HostApplication.ApplicationState.SetCurrentContactList(cLookupAll.GetContacts, New SimpleContactQuery, False)
        End If

        ' Saving and then rebinding persists and shows the FilterCount values just written into
        ' the rows.
        uiBtnLookupSave.Enabled = False
        LookupsTablesSave()
        LookupsTablesBind()

      Catch ex As Exception
        LogError.Write(ex, "GetContactListFromCriteria:cSavedContactList")
      End Try

      Try
        ' Tags every contact of whichever list was made current above.
        For Each c As Contact In HostApplication.ApplicationState.CurrentContactList
          HostApplication.ApplicationState.CurrentContactList.TaggedEntities.Add(c.ID)
        Next
      Catch ex As Exception
        LogError.Write(ex, "GetContactListFromCriteria:TagAllContacts")
      End Try
    Else
      ' if both are empty do nothing.
    End If
  End Sub

  ''' <summary>
  ''' Sets each row's FilterCount to the contact count, to "0" when the query yields nothing, or to
  ''' "" when the row is disabled.
  ''' </summary>
  Public Sub RefreshContactListActLookups(ByVal AllContactsList As ContactList, ByRef cLookupAll As ContactLookup, ByRef LookupLayoutName As String)
    If oDSFilesACTLookups.Tables("Rules") IsNot Nothing Then
      Dim cSavedContactList As ContactList
      For Each drACT As DataRow In oDSFilesACTLookups.Tables("Rules").Rows      'Act Lookups
        If drACT("IsEnabled") = True Then
          ' Act queries are read from the workgroup's Queries folder as KEY plus ".qry", with KEY
          ' trimmed.
          cSavedContactList = GetContactListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + drACT("KEY").trim + ".qry", cLookupAll)
          If cSavedContactList IsNot Nothing Then
            ' The layout name is taken only when the query returned a list; the last such row
            ' wins.
            If Not drACT("LayoutName") Is DBNull.Value Then
              LookupLayoutName = drACT("LayoutName")
            End If
            drACT.Item("FilterCount") = cSavedContactList.Count
          Else
            drACT.Item("FilterCount") = "0"
          End If
        Else
          drACT.Item("FilterCount") = ""
        End If
      Next
    End If
  End Sub

  Public Sub RefreshContactListCLPLookups(ByVal AllContactsList As ContactList, ByRef cLookupAll As ContactLookup, ByRef LookupLayoutName As String)
    If oDSFilesCLPLookups.Tables("Rules") IsNot Nothing Then
      Dim cSavedContactList As ContactList
      For Each drCLP As DataRow In oDSFilesCLPLookups.Tables("Rules").Rows 'CLP Lookups
        If drCLP("IsEnabled") = True Then
          ' These queries sit directly in AppLookupFolder, not in the per-database subfolder used
          ' for .LST files.
          cSavedContactList = GetContactListFromCriteria(AppLookupFolder + drCLP("KEY").trim + ".qry", cLookupAll)
          ' Unlike the Act set, the layout name is taken even when the query returned nothing.
          If Not drCLP("LayoutName") Is DBNull.Value Then
            LookupLayoutName = drCLP("LayoutName")
          End If
          If cSavedContactList IsNot Nothing Then
            drCLP.Item("FilterCount") = cSavedContactList.Count
          Else
            drCLP.Item("FilterCount") = "0"
          End If
        Else
          drCLP.Item("FilterCount") = ""
        End If
      Next
    End If
  End Sub

  ''' <summary>
  ''' Only the first enabled list whose file exists is loaded; the Return ends the loop, so later
  ''' rows keep their old FilterCount. Returns Nothing when no enabled list file is found.
  ''' </summary>
  Public Function RefreshContactListCLPLists(ByVal cSavedContactList As ContactList, ByRef LookupLayoutName As String) As ContactList
    If oDSFilesLookupLists.Tables("Rules") IsNot Nothing Then
      For Each drCLPList As DataRow In oDSFilesLookupLists.Tables("Rules").Rows  'CLP Saved Lists
        If drCLPList("IsEnabled") = True Then
          Dim LstFilename As String = AppLookupFolder + HostFramework.CurrentDatabase + "\" + drCLPList("KEY").trim + ".LST"
          If File.Exists(LstFilename) Then
            cSavedContactList = LoadContactList(LstFilename, cSavedContactList)
            If Not drCLPList("LayoutName") Is DBNull.Value Then
              LookupLayoutName = drCLPList("LayoutName")
            End If
            drCLPList.Item("FilterCount") = cSavedContactList.Count.ToString
            Return cSavedContactList
          Else
            ' A missing file for an enabled row shows a message, and the loop moves on to the next
            ' row.
            MessageBox.Show("File is missing:" + Chr(13) + LstFilename, AssemblyInfo.Description, MessageBoxButtons.OK)
          End If
        Else
          drCLPList.Item("FilterCount") = ""
        End If
      Next
    End If
    Return Nothing
  End Function

  ''' <summary>
  ''' Loads the criteria from a query file and runs them on their own for this query's contacts. The
  ''' same criteria also start or extend the caller's combined lookup in cLookupAll. Returns Nothing
  ''' when the file can't be loaded or the lookup fails.
  ''' </summary>
  Public Function GetContactListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As ContactLookup) As ContactList
    Dim cCriteria() As Criteria = Nothing
    Dim cFile As FileStream = Nothing
    Dim cLookup As ContactLookup = Nothing
    Dim cLookupOne As ContactLookup = Nothing

    Dim cSavedContactList As ContactList = Nothing
    Dim gridCollection As ContactList = Nothing

    Try
      cFile = New FileStream(cFilename, FileMode.Open)
      cCriteria = HostFramework.Lookups.LoadLookupCriteria(cFile)
      cFile.Close()
      Try
        ' The criteria are run twice for the first query: once here for this query's own result,
        ' and once more below to start cLookupAll.
        cLookup = HostFramework.Lookups.LookupContactsReplace(cCriteria, True, True)

        Try
          If Not cLookup Is Nothing Then
            If cLookupAll Is Nothing Then
              cLookupAll = HostFramework.Lookups.LookupContactsReplace(cCriteria, True, True)
            Else
              ' Later queries go through LookupContactsAppend with the existing cLookupAll, and
              ' the result replaces it.
              cLookupAll = HostFramework.Lookups.LookupContactsAppend(cCriteria, cLookupAll)

            End If
            cSavedContactList = cLookup.GetContacts
          Else
            ' A CriteriaValidationException is caught below without logging, leaving the result
            ' Nothing, which callers record as "0".
            cSavedContactList = Nothing
          End If
        Catch ex As CriteriaValidationException
        Catch ex As Exception
          LogError.Write(ex, "GetContactListFromCriteria:cLookup.GetContacts")
        End Try
      Catch ex As CriteriaValidationException
      Catch ex As Exception
        LogError.Write(ex, "GetContactListFromCriteria:cLookup")
      End Try
    Catch ex As LoadLookupException
      ' The load error is shown only while the control is visible; otherwise it is dropped without
      ' logging.
      If Me.Visible = True Then
        MessageBox.Show(cFilename + vbCrLf + vbCrLf + ex.Message.ToString + " : " + If(ex.InnerException Is Nothing, "", ex.InnerException.Message.ToString) + vbCrLf + vbCrLf + "HINT: This lookup could be from another database.", AssemblyInfo.Description, MessageBoxButtons.OK)
      End If
    Catch ex As Exception
      ' The inner handlers catch every exception from the lookup calls, so this handler only sees
      ' failures from opening the file or loading the criteria, such as a missing .qry file.
      LogError.Write(ex, "GetContactListFromCriteria:LoadLookupException")
    Finally
      ' This covers a LoadLookupCriteria failure that skipped the Close above; Stream.Close on an
      ' already closed stream has no further effect.
      If cFile IsNot Nothing Then
        cFile.Close()
      End If
    End Try

    Return cSavedContactList
  End Function

#End Region

#End Region

  ''' <summary>
  ''' Clears the enabled flag in all three rule tables and persists it, so the next refresh applies
  ''' none of them.
  ''' </summary>
  Private Sub TurnOffAllSavedLookups()
    For Each drLookupList As DataRow In oDSFilesCLPLookups.Tables("Rules").Rows
      drLookupList("isEnabled") = False
    Next
    For Each drLookupList As DataRow In oDSFilesACTLookups.Tables("Rules").Rows
      drLookupList("isEnabled") = False
    Next
    For Each drLookupList As DataRow In oDSFilesLookupLists.Tables("Rules").Rows
      drLookupList("isEnabled") = False
    Next
    LookupsTablesSave()
    LookupsTablesBind()
  End Sub

  Private Sub UiTab1_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles UiTab1.SelectedTabChanged
    ' Both grids get the same Row value on every tab change, whichever tab is selected.
    GridEX_Lookups.Row = -3
    GridEX_Favorites.Row = -3
  End Sub

#End Region

#Region "Private Methods"

  Private Sub UiBtnAllContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAllContacts.Click
    ' Saved lookups are disabled first so a later refresh does not narrow the list again.
    TurnOffAllSavedLookups()

    ' ShowAllContacts runs only when the current query isn't already all contacts, which avoids
    ' reloading a list that is already shown.
    If Not HostApplication.ApplicationState.IsCurrentContactQueryAllContacts Then
      HostApplication.UIContactManager.ShowAllContacts()
    End If

    ' The view is switched only when the current view name is not the contact list view.
    If Not HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
      HostApplication.UIContactManager.ShowListView()
    End If
  End Sub

#End Region

#Region "Events"

#End Region

#Region "Event Delegates"

#End Region

End Class
