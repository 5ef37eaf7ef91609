' Keeps name/value string preferences in an XML file inside a preference folder, held in memory as
' a DataSet whose single table is keyed by PreferenceName. The constructor must run first. It may
' run the preference upgrade routines, then sets and creates the folder. If the config file is
' missing it seeds one with defaults, then loads the file into oDataSetConfig. Last it rewrites a
' fixed HTML page in the same folder. GetValue and SetValue then work only on that loaded DataSet,
' and SetValue writes the whole table back to the file after each change. Errors are logged
' through LogError rather than thrown, so callers see Nothing or an empty string instead of an
' exception.
Imports System.Xml
Imports Gallanex.Common.Utilities

Public Class Preferences_SocialNetworking
#Region " Variables "
    ''' <summary>
    ''' GetValue and SetValue look the table up by this name, so it must match the table element
    ''' name stored in the XML file. The constructor's key setup uses Tables(0) instead.
    ''' </summary>
    Const ConfigTableName As String = "ConfigDataSet"

    Private _AppDataFolder As String = String.Empty
    Private _AppDataFolderNetwork As String = String.Empty
    Private _AppACTDataBaseFolder As String = String.Empty
    Private _AppACTDataBaseFilesFolder As String = String.Empty
    Private _AppConfigFilename As String = String.Empty
    ''' <summary>
    ''' Starts as Nothing, unlike the fields above, so it must be assigned before PreferenceFolder
    ''' is read; the constructor assigns it first.
    ''' </summary>
    Private _PreferenceFolder As String

    Public Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFolder = value
        End Set
    End Property

    Public Property AppACTDataBaseFilesFolder() As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal value As String)
            _AppACTDataBaseFilesFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the constructor from PreferenceFolder. Assigning it later changes only where SetValue
    ''' writes; the loaded data is not reread from the new path.
    ''' </summary>
    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal value As String)
            _AppConfigFilename = value
        End Set
    End Property

    ''' <summary>
    ''' Its Product value names the HTML page the constructor writes into the preference folder.
    ''' </summary>
    Private AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' The only live copy of the settings, filled once by the constructor and never reloaded. Edits
    ''' made to the file by anyone else after loading are not seen, and the next SetValue overwrites
    ''' them.
    ''' </summary>
    Private oDataSetConfig As New DataSet
#End Region

#Region " Properties "
    ''' <summary>
    ''' The getter appends a trailing backslash to the stored field itself, so file names can be
    ''' concatenated directly; for example "C:\Prefs" becomes "C:\Prefs\", giving
    ''' "C:\Prefs\SocialNetworking.v7.Config.xml" in the constructor.
    ''' </summary>
    Property PreferenceFolder() As String
        Get
            If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder &= "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            ' The setter stores the value unchanged, without the backslash, and creates the folder
            ' if it is absent. A failure to create it is only logged, so the setter never throws
            ' for that reason.
            _PreferenceFolder = Value
            Try
                If Not Utilities.Computer.FolderExists(_PreferenceFolder) Then IO.Directory.CreateDirectory(_PreferenceFolder)
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property

#End Region

#Region " Loading Procedures "
    ''' <summary>
    ''' Everything here runs inside one Try, so a failure at any step skips the remaining steps and
    ''' is only logged. The object can therefore exist with no loaded table, in which case GetValue
    ''' and SetValue fall into their own Catch blocks.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String)
        Try
            ' When this folder under My Documents is missing, both upgrade routines run, in this
            ' order. They run before the preference folder is set or the config file is checked,
            ' so they finish first.
            If Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V11\") Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesV7orV8toV9toV10toV11()
            End If

            ' This must come before AppConfigFilename, which is built from the getter's
            ' backslash-terminated value.
            PreferenceFolder = sPreferenceFolder
            AppConfigFilename = PreferenceFolder & "SocialNetworking.v7.Config.xml"

            ' A second existence check through the shared FolderExists. If the setter's attempt
            ' failed and was only logged, this attempt throws into the outer Catch, so nothing
            ' further runs.
            If Not FolderExists(PreferenceFolder) Then IO.Directory.CreateDirectory(PreferenceFolder)

            ' Declared here so the HTML block further down can use them, whichever branch the file
            ' check takes.
            Dim fs As IO.FileStream
            Dim sw As IO.StreamWriter
            ' Defaults are written only when no file exists. An existing file is never merged with
            ' this list, so a default added below does not reach a folder that already has a
            ' config file.
            If Not IO.File.Exists(AppConfigFilename) Then
                Dim myDataSet As New DataSet
                Dim myTable As New DataTable(ConfigTableName)
                ' The auto-increment id is not the key; the key set below is PreferenceName.
                Dim myColumn As DataColumn = myTable.Columns.Add("id", Type.GetType("System.Int32"))
                Dim myPrimaryKeyColumns(0) As DataColumn
                Dim myRow As DataRow

                myColumn.AutoIncrement = True
                myTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
                myTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))
                ' With PreferenceName as the primary key, adding a second seed row with a name
                ' already used throws a ConstraintException. That aborts the constructor before
                ' the file is written.
                myPrimaryKeyColumns(0) = myTable.Columns("PreferenceName")
                myTable.PrimaryKey = myPrimaryKeyColumns

                ' Every value, including the TRUE and FALSE flags and numbers such as
                ' DefaultTabNumber, is stored as text, and GetValue returns it as text.
                myRow = myTable.NewRow
                myRow("PreferenceName") = "MasterSwitch"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "ViewToolBar"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "PrimaryNavigateField"
                myRow("PreferenceValue") = ""
                myTable.Rows.Add(myRow)


                ' DefaultTab is seeded as FALSE, while DefaultTabNumber holds "6". Both are plain
                ' strings, and nothing in this class relates them.
                myRow = myTable.NewRow
                myRow("PreferenceName") = "DefaultTab"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "DefaultTabNumber"
                myRow("PreferenceValue") = "6"
                myTable.Rows.Add(myRow)

                ' Each tab from 1 to 20 gets three rows named TabNText, TabNNavString and
                ' TabNActive. The same naming pattern must be followed for any name looked up by
                ' composing the tab number.
                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab1Text"
                myRow("PreferenceValue") = "1 Home Page"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab1NavString"
                ' Tokens in angle brackets, such as <TBL_CONTACT.CONTACTWEBADDRESS>, are stored
                ' verbatim, and nothing in this class replaces them.
                myRow("PreferenceValue") = "<TBL_CONTACT.CONTACTWEBADDRESS>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab1Active"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)


                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab2Text"
                myRow("PreferenceValue") = "2. YouTube"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab2NavString"
                ' Navigation strings are search addresses with the same angle-bracket tokens
                ' embedded in the query part. Several tokens can appear in one string, as the next
                ' tabs show.
                myRow("PreferenceValue") = "http://www.youtube.com/results?search_type=&search_query=<TBL_CONTACT.FULLNAME>&aq=f"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab2Active"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)


                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab3Text"
                myRow("PreferenceValue") = "3. Google"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab3NavString"
                myRow("PreferenceValue") = "http://www.google.com/search?q=<TBL_CONTACT.FULLNAME>+<TBL_CONTACT.BUSINESS_CITY>+<TBL_CONTACT.BUSINESS_STATE>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab3Active"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab4Text"
                myRow("PreferenceValue") = "4. Yahoo"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab4NavString"
                myRow("PreferenceValue") = "http://search.yahoo.com/search?p=<TBL_CONTACT.FULLNAME>+<TBL_CONTACT.COMPANYNAME>&state=<TBL_CONTACT.BUSINESS_STATE>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab4Active"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab5Text"
                myRow("PreferenceValue") = "5. FaceBook"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab5NavString"
                myRow("PreferenceValue") = "http://www.facebook.com/srch.php?nm=<TBL_CONTACT.FULLNAME>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab5Active"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab6Text"
                myRow("PreferenceValue") = "6. LinkedIn Profile"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab6NavString"
                myRow("PreferenceValue") = "http://www.linkedin.com/in/<TBL_CONTACT.FULLNAME>"

                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab6Active"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab7Text"
                myRow("PreferenceValue") = "7. LinkedIn "
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab7NavString"
                myRow("PreferenceValue") = "http://www.linkedin.com/search?pplSearchOrigin=GLHD&keywords=<TBL_CONTACT.FULLNAME>&search="

                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab7Active"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab8Text"
                myRow("PreferenceValue") = "8. MySpace"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab8NavString"
                myRow("PreferenceValue") = "http://searchservice.myspace.com/index.cfm?fuseaction=sitesearch.results&orig=search_Header&type=Web&qry=<TBL_CONTACT.FULLNAME>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab8Active"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab9Text"
                myRow("PreferenceValue") = "9. Twitter"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab9NavString"
                myRow("PreferenceValue") = "http://search.twitter.com/search?q=<TBL_CONTACT.FULLNAME>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab9Active"
                myRow("PreferenceValue") = "TRUE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab10Text"
                myRow("PreferenceValue") = "10. Flickr"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab10NavString"
                myRow("PreferenceValue") = "http://www.flickr.com/search/?q=<TBL_CONTACT.FULLNAME>"
                myTable.Rows.Add(myRow)

                ' Tabs 1 to 9 are seeded active, and tabs 10 through 20 are seeded with Active set
                ' to FALSE.
                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab10Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab11Text"
                myRow("PreferenceValue") = "11. Reddit"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab11NavString"
                myRow("PreferenceValue") = "http://www.reddit.com/search?q=<TBL_CONTACT.FULLNAME>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab11Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab12Text"
                myRow("PreferenceValue") = "12. Digg"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab12NavString"
                myRow("PreferenceValue") = "http://digg.com/search?section=all&s=<TBL_CONTACT.FULLNAME>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab12Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab13Text"
                myRow("PreferenceValue") = "13. Propeller"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab13NavString"
                myRow("PreferenceValue") = "http://www.propeller.com/search/?q=<TBL_CONTACT.FULLNAME>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab13Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab14Text"
                myRow("PreferenceValue") = "14. Scribd"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab14NavString"
                myRow("PreferenceValue") = "http://www.scribd.com/search?&q=<TBL_CONTACT.FULLNAME>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab14Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab15Text"
                myRow("PreferenceValue") = "15. USA People Search"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab15NavString"
                myRow("PreferenceValue") = "http://www.usa-people-search.com/?i=<TBL_CONTACT.FULLNAME>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab15Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab16Text"
                myRow("PreferenceValue") = "16. Local Time"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab16NavString"
                myRow("PreferenceValue") = "http://search.yahoo.com/search?va=time+in+<TBL_CONTACT.BUSINESS_CITY>+<TBL_CONTACT.BUSINESS_STATE>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab16Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab17Text"
                myRow("PreferenceValue") = "17. NYSE Ticker Tracker"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab17NavString"
                ' This token has a different form from the TBL_CONTACT.* tokens used by the other
                ' tabs.
                myRow("PreferenceValue") = "http://www.nyse.com/listed/lcddata.html?ticker=<TickerSymbol>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab17Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab18Text"
                myRow("PreferenceValue") = "18. Google Maps"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab18NavString"
                myRow("PreferenceValue") = "http://maps.google.com/maps?ie=UTF8&hl=en&q=<TBL_CONTACT.BUSINESS_LINE1>,+<TBL_CONTACT.BUSINESS_CITY>,+<TBL_CONTACT.BUSINESS_STATE>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab18Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab19Text"
                myRow("PreferenceValue") = "19. Google Phone"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab19NavString"
                myRow("PreferenceValue") = "http://www.google.com/search?hl=en&lr=&q=<TBL_CONTACT.BUSINESS_PHONE>"
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab19Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)



                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab20Text"
                myRow("PreferenceValue") = "20. Unused"
                myTable.Rows.Add(myRow)

                ' Tab 20 and PrimaryNavigateField are seeded with empty strings rather than left
                ' null, so GetValue returns an empty string for them from the stored value itself.
                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab20NavString"
                myRow("PreferenceValue") = ""
                myTable.Rows.Add(myRow)

                myRow = myTable.NewRow
                myRow("PreferenceName") = "Tab20Active"
                myRow("PreferenceValue") = "FALSE"
                myTable.Rows.Add(myRow)


                ' The last seed row; this name is seeded with an empty value like
                ' PrimaryNavigateField.
                myRow = myTable.NewRow
                myRow("PreferenceName") = "TabLabelText"
                myRow("PreferenceValue") = ""
                myTable.Rows.Add(myRow)

                myDataSet.Tables.Add(myTable)
                ' WriteSchema embeds the column definitions in the first file. Later saves from
                ' SetValue write without a schema.
                myDataSet.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
                myDataSet.Tables.Remove(myTable)
                myDataSet.Dispose()
            End If

            With oDataSetConfig
                .ReadXml(AppConfigFilename)
                ' Files saved by SetValue carry no schema, so after the first save the reloaded
                ' table has no key. Setting it here restores the key that Rows.Find in GetValue
                ' and SetValue needs; without it, Find throws.
                .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
            End With

            ' FileMode.Create overwrites the page every time the class is constructed. The page
            ' content is fixed text, with nothing taken from the settings.
            fs = New IO.FileStream(PreferenceFolder & AssemblyInfo.Product & ".html", IO.FileMode.Create, IO.FileAccess.Write)
            sw = New IO.StreamWriter(fs)
            ' The Finally closes the writer, and with it the underlying FileStream, even if a
            ' WriteLine fails. The exception still reaches the outer Catch.
            Try
            sw.WriteLine("<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 3.2 Final//EN'>")
            sw.WriteLine("<html>")
            sw.WriteLine(vbTab & "<head>")
            sw.WriteLine(vbTab & vbTab & "<title>Cannot find server</title>")
            sw.WriteLine(vbTab & vbTab & "<meta HTTP-EQUIV='Content-Type' Content='text-html; charset=Windows-1252'>")
            sw.WriteLine(vbTab & "</head>")
            sw.WriteLine(vbTab & "<body bgcolor='white'>")
            sw.WriteLine(vbTab & vbTab & "<table width='424' cellpadding='3' cellspacing='5' ID='Table1' style='WIDTH: 424px; HEIGHT: 218px'>")
            sw.WriteLine("            " & vbTab & vbTab & vbTab & "<tr>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & "<td id='tableProps' valign='top' align='left'>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & " </td>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & "<td id='tableProps2' align='left' valign='middle' width='360'><h1 id='textSection1' style='FONT: 13pt/15pt verdana; COLOR: black'><span id='errorText'>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<P style='FONT: 10pt/11pt verdana; COLOR: black'>Impact Suite brought to you by:<BR>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<BR>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<A href='https://www.vendor.example'><FONT color='#0000cc'><STRONG>www.vendor.example</STRONG></FONT></A></P>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</span>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & "</h1>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & "</td>")
            sw.WriteLine(vbTab & vbTab & vbTab & "</tr>")
            sw.WriteLine(vbTab & vbTab & vbTab & "<tr>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & "<td id='tablePropsWidth' width='400' colspan='2'><font style='FONT: 8pt/11pt verdana; COLOR: black'>The ")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "page you are looking for is unavailable or no page has been requested. Please ")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "enter a <STRONG>Web Site</STRONG> or <STRONG>Email</STRONG> address in the ")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "contact.</font></td>")
            sw.WriteLine(vbTab & vbTab & vbTab & "</tr>")
            sw.WriteLine(vbTab & vbTab & vbTab & "<tr>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & "<td id='tablePropsWidth' width='400' colspan='2'><font id='LID1' style='FONT: 8pt/11pt verdana; COLOR: black'>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<P><hr color='#c0c0c0' noshade>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<P></P>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<P>Internet Explorer")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</P>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<P>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & "</font>&nbsp;</P>")
            sw.WriteLine(vbTab & vbTab & vbTab & vbTab & "</td>")
            sw.WriteLine(vbTab & vbTab & vbTab & "</tr>")
            sw.WriteLine(vbTab & vbTab & "</table>")
            sw.WriteLine(vbTab & "</body>")
            sw.WriteLine("</html>")
            Finally
            sw.Close()
            End Try

        Catch ex As Exception
            ' Reached for any failure above, including a missing or unreadable config file. The
            ' object is still created, with whatever state had been reached.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub
#End Region

#Region " Default Methods "
    ''' <summary>
    ''' Returns the stored text for a name, an empty string when the name is absent or its value is
    ''' DBNull, and Nothing when the lookup itself fails. An example of such a failure is a table
    ''' that was never loaded because the constructor failed. Callers must treat Nothing and an
    ''' empty string as different outcomes.
    ''' </summary>
    <Diagnostics.DebuggerStepThrough()>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim ConfigRow As DataRow

            ' The name is trimmed before the lookup, so " MasterSwitch " finds the MasterSwitch
            ' row. Find matches against the primary key that the constructor set.
            ConfigRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            ' An unknown name is not an error and is not added; only SetValue creates rows.
            If ConfigRow Is Nothing Then Return String.Empty

            If ConfigRow("PreferenceValue") Is DBNull.Value Then
                Return String.Empty
            Else
                Return CType(ConfigRow("PreferenceValue"), String)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' Nothing is returned here, which differs from the empty string returned for an
            ' unknown name.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Changes the value in memory first and then rewrites the whole file, returning the value
    ''' passed in on success. The in-memory change stays even if the write fails, so later GetValue
    ''' calls see the new value either way.
    ''' </summary>
    <Diagnostics.DebuggerStepThrough()>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim Counter As Integer
            Dim ConfigRow As DataRow

            ' Uses the same trimmed-name lookup as GetValue, so an existing row is updated rather
            ' than duplicated.
            ConfigRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If ConfigRow Is Nothing Then
                Dim DataRowInsert As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow

                ' A new row is stored under the trimmed name, the one the lookup above uses.
                DataRowInsert("PreferenceName") = AttributeName.Trim
                DataRowInsert("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(DataRowInsert)
            Else
                ConfigRow("PreferenceValue") = Value
            End If

            ' Polls every 100 ms while the file is in use. Counter passes 50 on the 51st pass, so
            ' the wait ends after about 5.1 seconds, and the write below is attempted regardless.
            Counter = 0
            While Utilities.Computer.FileInUse(AppConfigFilename)
                Threading.Thread.Sleep(100)
                Counter += 1
                If Counter > 50 Then
                    Exit While
                End If
            End While

            ' Written without the schema mode used for the seed file. That is why the constructor
            ' sets the primary key itself after reading.
            oDataSetConfig.WriteXml(AppConfigFilename)

            Return Value
        Catch ex As Exception
            ' Any failure in the block above waits 5 seconds and retries the write once, provided
            ' the settings table was loaded. The result is Nothing whether or not the retry
            ' succeeds, so Nothing here does not mean the file was left unsaved.
            If oDataSetConfig.Tables(ConfigTableName) Is Nothing Then
                LogError.Write(ex, "PreferencesDataSet:SetValue")
                Return Nothing
            End If
            LogError.Write(ex, "PreferencesDataSet:SetValue")
            Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename)
            Catch ex2 As Exception
                LogError.Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function

#End Region

#Region " Static Methods "
    ''' <summary>
    ''' Returns False both for a missing path and for a path that names a file rather than a folder.
    ''' A null or empty path makes the DirectoryInfo constructor throw, and the exception reaches
    ''' the caller.
    ''' </summary>
    Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim fi As New IO.DirectoryInfo(FolderPath)

        Return fi.Exists
    End Function
#End Region

End Class
