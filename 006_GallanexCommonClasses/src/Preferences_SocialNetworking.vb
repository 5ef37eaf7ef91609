' Keeps social-networking preferences as name/value rows in an XML-backed DataSet stored in a
' preference folder. The constructor must run first. It makes sure the folder exists, writes a
' default settings file with twenty tab definitions when none is there, loads that file into the
' shared oDataSetConfig keyed on PreferenceName, and rewrites a static HTML page beside it.
' GetValue and SetValue then find rows by trimmed name through that key. SetValue changes the row
' in memory and then rewrites the whole file on every call. Failures are logged through LogError
' rather than thrown, so callers get Nothing or String.Empty instead of an exception.
Imports Gallanex.Common.Utilities
Imports System.IO

Public Class Preferences_SocialNetworking
    ''' <summary>
    ''' Names the default table and is used for lookups by name in GetValue and SetValue; it must
    ''' match the table element in the saved file, because ReadXml names the loaded table after that
    ''' element.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"

    ''' <summary>
    ''' Has no initializer, so it is Nothing until the setter runs; the getter calls EndsWith on it,
    ''' so the constructor assigns the property before it ever reads it.
    ''' </summary>
    Private _PreferenceFolder As String
    Private _AppDataFolder As String = String.Empty
    Private _AppDataFolderNetwork As String = String.Empty

    Private _AppACTDataBaseFolder As String = String.Empty
    Private _AppACTDataBaseFilesFolder As String = String.Empty

    Private _AppConfigFilename As String = String.Empty
    ''' <summary>
    ''' Supplies Product, which names the HTML page that the constructor writes.
    ''' </summary>
    Private AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Holds the live settings loaded from the file; GetValue reads from it, and SetValue changes
    ''' it and writes it back to disk in full.
    ''' </summary>
    Private oDataSetConfig As New DataSet
    Public Property AppACTDataBaseFolder As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(value As String)
            _AppACTDataBaseFolder = value
        End Set
    End Property

    Public Property AppACTDataBaseFilesFolder As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(value As String)
            _AppACTDataBaseFilesFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Set in the constructor from PreferenceFolder; SetValue saves to whatever path this holds at
    ''' call time, so changing it redirects later saves but does not reload the data already in
    ''' memory.
    ''' </summary>
    Public Property AppConfigFilename As String
        Get
            Return _AppConfigFilename
        End Get
        Set(value As String)
            _AppConfigFilename = value
        End Set
    End Property

    Public Property PreferenceFolder() As String
        Get
            ' The getter stores the trailing backslash back into the field, so later
            ' concatenations such as the config file name always get a separator; for example
            ' "C:\Prefs" is returned, and kept, as "C:\Prefs\".
            If _PreferenceFolder.EndsWith("\") = False Then
                _PreferenceFolder = _PreferenceFolder + "\"
            End If
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            ' The raw value is stored as given; the backslash is only added on the next read
            ' through the getter.
            _PreferenceFolder = Value
            Try
                ' A failed create is logged and swallowed, so after this setter the property can
                ' name a folder that does not exist.
                If Computer.FolderExists(_PreferenceFolder) = False Then
                    Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As Exception
                Common.Utilities.LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property

    Public Sub New(ByVal sPreferenceFolder As String)
        Try
            ' The default location is the shared preference path followed by the support folder
            ' name; if that folder is missing, the two upgrade routines below run.
            Dim sDefPreferenceFolder As String = Common.Utilities.GallanexEnumorators.GetPreferencePath & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder
            If System.IO.Directory.Exists(sDefPreferenceFolder) = False Then ' might never happen
                ' Runs only when the default folder is absent, and always in this order: the
                ' V6-to-V7 upgrade first, then the upgrade to V12.
                Gallanex.Common.Classes.UpgradePreferences.UpgradePreferencesV6toV7()
                ' Upgrade to version 12
                Gallanex.Common.Classes.UpgradePreferences.UpgradePreferencesToV12()
            End If

            ' Must come before any read of PreferenceFolder, because the getter needs a non-null
            ' field.
            PreferenceFolder = sPreferenceFolder
            ' Reads back through the getter, so the separator is present; for example, an argument
            ' of "D:\Data" gives "D:\Data\SocialNetworking.v7.Config.xml".
            AppConfigFilename = PreferenceFolder & "SocialNetworking.v7.Config.xml"

            ' Checked again because the setter only logs a failed create; a failure here throws
            ' into the outer catch and skips the rest of the setup.
            If FolderExists(PreferenceFolder) = False Then
                Directory.CreateDirectory(PreferenceFolder)
            End If

            Dim ofs As System.IO.FileStream
            Dim osw As System.IO.StreamWriter

            ' Defaults are written only when the file is missing, and an existing file is never
            ' merged with them; a name added to this list reaches only new files, and GetValue
            ' returns String.Empty for names an older file lacks.
            If System.IO.File.Exists(AppConfigFilename) = False Then ' create the default config the first time round
                Dim oLocalDataSetConfig As New DataSet
                Dim oLocalDataTableConfig As New DataTable(ConfigTableName)
                Dim dcID As DataColumn
                ' The id column numbers rows automatically as they are added; it is not the key.
                dcID = oLocalDataTableConfig.Columns.Add("id", Type.GetType("System.Int32"))
                dcID.AutoIncrement = True
                oLocalDataTableConfig.Columns.Add("PreferenceName", Type.GetType("System.String"))
                oLocalDataTableConfig.Columns.Add("PreferenceValue", Type.GetType("System.String"))

                'Make the key the pk
                Dim oPrimaryKeyColumns(0) As DataColumn
                ' With PreferenceName as the key, each name may appear only once; adding a
                ' duplicate default would raise a constraint error and end the constructor in the
                ' outer catch.
                oPrimaryKeyColumns(0) = oLocalDataTableConfig.Columns("PreferenceName")
                oLocalDataTableConfig.PrimaryKey = oPrimaryKeyColumns

                ' Add default Config info in local variable
                Dim oRow As DataRow

                ' The defaults are five general rows, then three rows for each of tabs 1 to 20
                ' (label, address template, active flag), then TabLabelText: 5 + 60 + 1 = 66 rows.
                ' Every value is a string, with flags held as "TRUE" or "FALSE".
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "MasterSwitch"
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "ViewToolBar"
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "PrimaryNavigateField"
                oRow("PreferenceValue") = ""
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "DefaultTab" 'if True, always launch with default tab
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "DefaultTabNumber"
                ' Stored as text like every other value; callers must convert it to a number
                ' themselves.
                oRow("PreferenceValue") = "6"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 1 Home page
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab1Text"
                oRow("PreferenceValue") = "1 Home Page"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab1NavString"
                ' Address templates hold placeholders in angle brackets naming a table and a
                ' column; they are saved as literal text, and nothing in this class fills them in.
                oRow("PreferenceValue") = "<TBL_CONTACT.CONTACTWEBADDRESS>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab1Active"
                ' Tabs 1 through 9 start active; tabs 10 through 20 start inactive.
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 2
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab2Text"
                oRow("PreferenceValue") = "2. YouTube"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab2NavString"
                oRow("PreferenceValue") = "http://www.youtube.com/results?search_type=&search_query=<TBL_CONTACT.FULLNAME>&aq=f"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab2Active"
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 3
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab3Text"
                oRow("PreferenceValue") = "3. Google"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab3NavString"
                oRow("PreferenceValue") = "http://www.google.com/search?q=<TBL_CONTACT.FULLNAME>+<TBL_CONTACT.BUSINESS_CITY>+<TBL_CONTACT.BUSINESS_STATE>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab3Active"
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 4
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab4Text"
                oRow("PreferenceValue") = "4. Yahoo"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab4NavString"
                oRow("PreferenceValue") = "http://search.yahoo.com/search?p=<TBL_CONTACT.FULLNAME>+<TBL_CONTACT.COMPANYNAME>&state=<TBL_CONTACT.BUSINESS_STATE>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab4Active"
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 5
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab5Text"
                oRow("PreferenceValue") = "5. FaceBook"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab5NavString"
                oRow("PreferenceValue") = "http://www.facebook.com/srch.php?nm=<TBL_CONTACT.FULLNAME>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab5Active"
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 6
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab6Text"
                oRow("PreferenceValue") = "6. LinkedIn Profile"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab6NavString"
                oRow("PreferenceValue") = "http://www.linkedin.com/in/<TBL_CONTACT.FULLNAME>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab6Active"
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 7
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab7Text"
                oRow("PreferenceValue") = "7. LinkedIn "
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab7NavString"
                oRow("PreferenceValue") = "http://www.linkedin.com/search?pplSearchOrigin=GLHD&keywords=<TBL_CONTACT.FULLNAME>&search="
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab7Active"
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 8
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab8Text"
                oRow("PreferenceValue") = "8. MySpace"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab8NavString"
                oRow("PreferenceValue") = "http://searchservice.myspace.com/index.cfm?fuseaction=sitesearch.results&orig=search_Header&type=Web&qry=<TBL_CONTACT.FULLNAME>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab8Active"
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 9
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab9Text"
                oRow("PreferenceValue") = "9. Twitter"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab9NavString"
                oRow("PreferenceValue") = "http://search.twitter.com/search?q=<TBL_CONTACT.FULLNAME>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab9Active"
                oRow("PreferenceValue") = "TRUE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 10
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab10Text"
                oRow("PreferenceValue") = "10. Flickr"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab10NavString"
                oRow("PreferenceValue") = "http://www.flickr.com/search/?q=<TBL_CONTACT.FULLNAME>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab10Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 11
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab11Text"
                oRow("PreferenceValue") = "11. Reddit"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab11NavString"
                oRow("PreferenceValue") = "http://www.reddit.com/search?q=<TBL_CONTACT.FULLNAME>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab11Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 12
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab12Text"
                oRow("PreferenceValue") = "12. Digg"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab12NavString"
                oRow("PreferenceValue") = "http://digg.com/search?section=all&s=<TBL_CONTACT.FULLNAME>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab12Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 13
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab13Text"
                oRow("PreferenceValue") = "13. Propeller"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab13NavString"
                oRow("PreferenceValue") = "http://www.propeller.com/search/?q=<TBL_CONTACT.FULLNAME>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab13Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 14
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab14Text"
                oRow("PreferenceValue") = "14. Scribd"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab14NavString"
                oRow("PreferenceValue") = "http://www.scribd.com/search?&q=<TBL_CONTACT.FULLNAME>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab14Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 15
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab15Text"
                oRow("PreferenceValue") = "15. USA People Search"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab15NavString"
                oRow("PreferenceValue") = "http://www.usa-people-search.com/?i=<TBL_CONTACT.FULLNAME>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab15Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 16
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab16Text"
                oRow("PreferenceValue") = "16. Local Time"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab16NavString"
                oRow("PreferenceValue") = "http://search.yahoo.com/search?va=time+in+<TBL_CONTACT.BUSINESS_CITY>+<TBL_CONTACT.BUSINESS_STATE>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab16Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 17
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab17Text"
                oRow("PreferenceValue") = "17. NYSE Ticker Tracker"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab17NavString"
                ' This template uses a <TickerSymbol> placeholder instead of the table.column form
                ' used by the other tabs.
                oRow("PreferenceValue") = "http://www.nyse.com/listed/lcddata.html?ticker=<TickerSymbol>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab17Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 18
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab18Text"
                oRow("PreferenceValue") = "18. Google Maps"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab18NavString"
                oRow("PreferenceValue") = "http://maps.google.com/maps?ie=UTF8&hl=en&q=<TBL_CONTACT.BUSINESS_LINE1>,+<TBL_CONTACT.BUSINESS_CITY>,+<TBL_CONTACT.BUSINESS_STATE>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab18Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 19
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab19Text"
                oRow("PreferenceValue") = "19. Google Phone"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab19NavString"
                oRow("PreferenceValue") = "http://www.google.com/search?hl=en&lr=&q=<TBL_CONTACT.BUSINESS_PHONE>"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab19Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab 20
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab20Text"
                oRow("PreferenceValue") = "20. Unused"
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab20NavString"
                ' Tab 20 has an empty address and starts inactive.
                oRow("PreferenceValue") = ""
                oLocalDataTableConfig.Rows.Add(oRow)

                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "Tab20Active"
                oRow("PreferenceValue") = "FALSE"
                oLocalDataTableConfig.Rows.Add(oRow)

                ' Tab label
                oRow = oLocalDataTableConfig.NewRow
                oRow("PreferenceName") = "TabLabelText"
                oRow("PreferenceValue") = ""
                oLocalDataTableConfig.Rows.Add(oRow)

                oLocalDataSetConfig.Tables.Add(oLocalDataTableConfig)
                ' WriteSchema saves the column types and the key together with the data for this
                ' first save; SetValue later saves in the default mode, which leaves the schema
                ' out.
                oLocalDataSetConfig.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)

                ' Do Not use Clear because we nolonger want to drop the table from the Config.
                oLocalDataSetConfig.Tables.Remove(oLocalDataTableConfig)
                oLocalDataSetConfig.Dispose()
            End If

            With oDataSetConfig
                ' Loads the single table from the file; once SetValue has saved a file without a
                ' schema, ReadXml infers the columns from the data, and that file does not carry
                ' the key.
                .ReadXml(AppConfigFilename) ' read from file
                Dim oPrimaryKeyColumns(0) As DataColumn
                ' Rows.Find in GetValue and SetValue needs a primary key, so the key is set after
                ' every load whatever form the file was saved in; a file edited by hand to contain
                ' a repeated name would make this assignment fail and end the constructor in the
                ' outer catch.
                oPrimaryKeyColumns(0) = oDataSetConfig.Tables(0).Columns("PreferenceName")
                .Tables(0).PrimaryKey = oPrimaryKeyColumns
            End With

            ' FileMode.Create replaces the page on every construction; its name is the folder plus
            ' AssemblyInfo.Product plus ".html", for example "D:\Data\X.html" for a product named
            ' X.
            ofs = New System.IO.FileStream(PreferenceFolder & AssemblyInfo.Product & ".html", IO.FileMode.Create, IO.FileAccess.Write)
            osw = New System.IO.StreamWriter(ofs)
            Try
            ' Writes a static placeholder page that tells the user no page is available and asks
            ' for a web site or email address on the contact.
            osw.WriteLine("<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 3.2 Final//EN'>")
            osw.WriteLine("<html>")
            osw.WriteLine("	<head>")
            osw.WriteLine("		<title>Cannot find server</title>")
            osw.WriteLine("		<meta HTTP-EQUIV='Content-Type' Content='text-html; charset=Windows-1252'>")
            osw.WriteLine("	</head>")
            osw.WriteLine("	<body bgcolor='white'>")
            osw.WriteLine("		<table width='424' cellpadding='3' cellspacing='5' ID='Table1' style='WIDTH: 424px; HEIGHT: 218px'>")
            osw.WriteLine("            			<tr>")
            osw.WriteLine("				<td id='tableProps' valign='top' align='left'>")
            osw.WriteLine("				 </td>")
            osw.WriteLine("				<td id='tableProps2' align='left' valign='middle' width='360'><h1 id='textSection1' style='FONT: 13pt/15pt verdana; COLOR: black'><span id='errorText'>")
            osw.WriteLine("							<P style='FONT: 10pt/11pt verdana; COLOR: black'>Partner Toolkit brought to you by:<BR>")
            osw.WriteLine("								<BR>")
            osw.WriteLine("								<A href='https://www.vendor.example'><FONT color='#0000cc'><STRONG>www.vendor.example</STRONG></FONT></A></P>")
            osw.WriteLine("						</span>")
            osw.WriteLine("					</h1>")
            osw.WriteLine("				</td>")
            osw.WriteLine("			</tr>")
            osw.WriteLine("			<tr>")
            osw.WriteLine("				<td id='tablePropsWidth' width='400' colspan='2'><font style='FONT: 8pt/11pt verdana; COLOR: black'>The ")
            osw.WriteLine("						page you are looking for is unavailable or no page has been requested. Please ")
            osw.WriteLine("						enter a <STRONG>Web Site</STRONG> or <STRONG>Email</STRONG> address in the ")
            osw.WriteLine("						contact.</font></td>")
            osw.WriteLine("			</tr>")
            osw.WriteLine("			<tr>")
            osw.WriteLine("				<td id='tablePropsWidth' width='400' colspan='2'><font id='LID1' style='FONT: 8pt/11pt verdana; COLOR: black'>")
            osw.WriteLine("						<P><hr color='#c0c0c0' noshade>")
            osw.WriteLine("						<P></P>")
            osw.WriteLine("						<P>Internet Explorer")
            osw.WriteLine("						</P>")
            osw.WriteLine("						<P>")
            osw.WriteLine("					</font>&nbsp;</P>")
            osw.WriteLine("				</td>")
            osw.WriteLine("			</tr>")
            osw.WriteLine("		</table>")
            osw.WriteLine("	</body>")
            osw.WriteLine("</html>")
            Finally
            ' Closing the writer also closes the underlying FileStream; doing it in Finally
            ' releases the file handle even when a write fails.
            osw.Close()
            End Try

        Catch ex As Exception
            ' Any failure in the constructor is only logged, so the object is still created; if
            ' loading failed, oDataSetConfig has no table, and GetValue and SetValue then fall
            ' into their own catch blocks.
            Common.Utilities.LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ' Read and write preference object codes

    <System.Diagnostics.DebuggerStepThrough()> Public Function GetValue _
               (ByVal AttributeName As String) As String
        ' Has three outcomes: the stored text, String.Empty for an unknown name or a null value,
        ' or Nothing when the lookup itself throws, as with no loaded table or a Nothing name;
        ' names are trimmed, so " MasterSwitch " finds MasterSwitch.
        Try
            Dim RowConfig As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim) ' find existing row
            If RowConfig Is Nothing Then
                Return String.Empty
            Else
                If RowConfig("PreferenceValue") Is DBNull.Value Then 'Value Entry needs to check for Nulls!
                    Return String.Empty
                Else
                    Return CStr(RowConfig("PreferenceValue"))
                End If
            End If
        Catch Ex As Exception
            Common.Utilities.LogError.Write(Ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Updates the matching row, or adds a new one, in memory before saving the whole set; returns
    ''' Value on success and Nothing after any failure.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Function SetValue _
    (ByVal AttributeName As String, ByVal Value As String) As String
        Try
            ' Trims the name exactly as GetValue does, so a value stored under a padded name can
            ' be read back under the trimmed name.
            Dim RowConfig As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim) ' find existing row
            If RowConfig Is Nothing Then 'create new row
                Dim DataRowConfig As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                DataRowConfig("PreferenceName") = AttributeName.Trim
                DataRowConfig("PreferenceValue") = Value
                ' Tables(0) is the same table as Tables(ConfigTableName) as long as the set holds
                ' only the one table loaded by the constructor.
                oDataSetConfig.Tables(0).Rows.Add(DataRowConfig)
            Else
                ' replace existing value
                RowConfig("PreferenceValue") = Value
            End If

            Dim icount As Integer = 0

            ' Polls every 100 ms and leaves the loop when icount reaches 51, which is about 5.1
            ' seconds; it then writes whether or not the file is still in use.
            Do While Computer.FileInUse(AppConfigFilename)
                System.Threading.Thread.Sleep(100)
                icount += 1
                If icount > 50 Then
                    Exit Do
                End If
            Loop

            ' Uses the default write mode, which omits the schema; this is why the constructor
            ' sets the primary key again after each read.
            oDataSetConfig.WriteXml(AppConfigFilename) ' must be written in readable xml (not encrytped) since we allow access to the text file.
            Return Value
        Catch Ex As Exception
            Common.Utilities.LogError.Write(Ex, "PreferencesDataSet:SetValue")
            ' Any failure above lands here, including a failed lookup or add. The row in
            ' memory may already hold the new value, so GetValue can return it even when the
            ' file was not written. One retry follows after 1 second, unless the settings
            ' table was never loaded: writing the empty data set would erase the file.
            If oDataSetConfig.Tables(ConfigTableName) Is Nothing Then
                ' Logs the same exception a second time for the case with no loaded table, then
                ' gives up without writing.
                Common.Utilities.LogError.Write(Ex, "PreferencesDataSet:SetValue")
                Return Nothing
            End If
            ' Pauses one second before a single retry of the full save.
            System.Threading.Thread.Sleep(1000)
            Try
                oDataSetConfig.WriteXml(AppConfigFilename) ' must be written in readable xml (not encrytped) since we allow access to the text file.
            Catch exml As Exception
                Common.Utilities.LogError.Write(exml, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try

            ' Nothing is also returned when the retry succeeds, so a Nothing result does not show
            ' whether the file was saved.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shared helper used by the constructor; DirectoryInfo.Exists returns False when the path
    ''' names a file rather than a folder, or when the folder cannot be reached.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim oDirectoryInfo As New System.IO.DirectoryInfo(FolderPath)
        Return oDirectoryInfo.Exists
    End Function

End Class
