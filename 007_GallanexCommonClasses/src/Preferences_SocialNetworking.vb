' Keeps named string preferences in an XML file inside a preference folder, loaded into a DataSet
' whose one table is keyed on the preference name. The constructor settles the folder and creates
' the file with default rows and an inline schema on first run. It then loads the file, re-applies
' the key and rewrites an HTML page in the same folder. GetValue and SetValue both find rows by
' trimmed name through that key, and SetValue writes the whole table back to the same file after
' each change, so the constructor must load successfully before either can return stored values.
#Region " Imports "
Imports System.IO

Imports Gallanex.Common.Utilities
#End Region

Public Class Preferences_SocialNetworking
#Region " Private Consts "
    ''' <summary>
    ''' Name given to the DataTable when the default file is built; it becomes the row element name
    ''' in the XML, which is how ReadXml recreates a table that GetValue and SetValue can fetch by
    ''' this same name.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
#End Region
#Region " Private Vars "
    ''' <summary>
    ''' Holds the folder as assigned; the getter, not the setter, adds the trailing backslash, and
    ''' the constructor assigns it before anything reads it.
    ''' </summary>
    Private _PreferenceFolder As String
    Private _AppDataFolder As String = String.Empty
    Private _AppDataFolderNetwork As String = String.Empty
    Private _AppACTDataBaseFolder As String = String.Empty
    Private _AppACTDataBaseFilesFolder As String = String.Empty

    ''' <summary>
    ''' Full path of the XML preference file, derived from the folder in the constructor and used
    ''' for every load and save.
    ''' </summary>
    Private _AppConfigFilename As String = String.Empty
    ''' <summary>
    ''' Supplies Product, which names the HTML page the constructor writes.
    ''' </summary>
    Private AssemblyInfo As New AssemblyInfo

    ''' <summary>
    ''' In-memory copy of the preference file, filled once by the constructor and written back whole
    ''' by each SetValue call.
    ''' </summary>
    Private oDataSetConfig As New DataSet
#End Region
#Region " Public Properties "
    Public Property AppACTDataBaseFolder() As String
        Get
            Return _AppACTDataBaseFolder
        End Get
        Set(ByVal Value As String)
            _AppACTDataBaseFolder = Value
        End Set
    End Property
    Public Property AppACTDataBaseFilesFolder() As String
        Get
            Return _AppACTDataBaseFilesFolder
        End Get
        Set(ByVal Value As String)
            _AppACTDataBaseFilesFolder = Value
        End Set
    End Property
    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal Value As String)
            _AppConfigFilename = Value
        End Set
    End Property
    ''' <summary>
    ''' Preference folder, always returned with a trailing backslash so callers can append a file
    ''' name directly.
    ''' </summary>
    Public Property PreferenceFolder() As String
        Get
            ' Normalises on read and stores the result, so "D:\Prefs" becomes "D:\Prefs\" and
            ' later reads skip the append.
            If _PreferenceFolder.EndsWith("\") = False Then _PreferenceFolder = _PreferenceFolder & "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            _PreferenceFolder = Value
            ' A failure to create the folder is only logged, so the property keeps a path that may
            ' not exist; the constructor tests and creates it again.
            Try
                If Computer.FolderExists(_PreferenceFolder) = False Then Directory.CreateDirectory(_PreferenceFolder)
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property
#End Region

#Region " New "
    ''' <summary>
    ''' Settles the folder, creates the preference file with defaults if it is absent, loads it into
    ''' oDataSetConfig with PreferenceName as key, and writes the HTML page; any exception along the
    ''' way is logged and the object is still returned.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String)
        Try
            Me.PreferenceFolder = sPreferenceFolder
            ' The property getter has already appended the separator, so a folder of "D:\Prefs"
            ' gives "D:\Prefs\SocialNetworking.v4.Config.xml".
            Me.AppConfigFilename = PreferenceFolder & "SocialNetworking.v4.Config.xml"
            ' Second existence check with the shared DirectoryInfo test; if the setter's attempt
            ' failed, this one's failure drops straight to the outer Catch and nothing is loaded.
            If FolderExists(PreferenceFolder) = False Then Directory.CreateDirectory(PreferenceFolder)
            If System.IO.File.Exists(AppConfigFilename) = False Then
                'create new config data set
                Dim ds As New DataSet
                Dim dt As New DataTable(ConfigTableName)
                Dim dc As DataColumn

                ' Auto-increment id numbers the default rows from 0 upward in insertion order;
                ' lookups never use it.
                dc = dt.Columns.Add("id", Type.GetType("System.Int32"))
                dc.AutoIncrement = True
                dt.Columns.Add("PreferenceName", Type.GetType("System.String"))
                dt.Columns.Add("PreferenceValue", Type.GetType("System.String"))

                Dim cols(0) As System.Data.DataColumn
                cols(0) = dt.Columns("PreferenceName")
                ' Keying on PreferenceName makes names unique, so adding a second row with an
                ' existing name would throw and each default name must appear only once.
                dt.PrimaryKey = cols
                Dim dr As DataRow
                dr = dt.NewRow
                ' Defaults: five general settings, then for each tab N from 1 to 20 a TabNText
                ' label, a TabNNavString template and a TabNActive flag, then TabLabelText, 66
                ' rows in all. Flags are the strings "TRUE" and "FALSE" because the value column
                ' is String.
                dr("PreferenceName") = "MasterSwitch"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "ViewToolBar"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "PrimaryNavigateField"
                dr("PreferenceValue") = ""
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "DefaultTab"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "DefaultTabNumber"
                ' Stored as the text "6"; any numeric use needs a conversion by the caller, since
                ' GetValue returns strings only.
                dr("PreferenceValue") = "6"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab1Text"
                dr("PreferenceValue") = "1 Home Page"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab1NavString"
                ' Templates hold angle-bracketed tokens such as <TBL_CONTACT.FULLNAME>; this class
                ' stores them verbatim and performs no substitution.
                dr("PreferenceValue") = "<TBL_CONTACT.CONTACTWEBADDRESS>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab1Active"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab2Text"
                dr("PreferenceValue") = "2. YouTube"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab2NavString"
                dr("PreferenceValue") = "http://www.youtube.com/results?search_type=&search_query=<TBL_CONTACT.FULLNAME>&aq=f"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab2Active"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab3Text"
                dr("PreferenceValue") = "3. Google"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab3NavString"
                dr("PreferenceValue") = "http://www.google.com/search?q=<TBL_CONTACT.FULLNAME>+<TBL_CONTACT.BUSINESS_CITY>+<TBL_CONTACT.BUSINESS_STATE>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab3Active"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab4Text"
                dr("PreferenceValue") = "4. Yahoo"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab4NavString"
                dr("PreferenceValue") = "http://search.yahoo.com/search?p=<TBL_CONTACT.FULLNAME>+<TBL_CONTACT.COMPANYNAME>&state=<TBL_CONTACT.BUSINESS_STATE>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab4Active"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab5Text"
                dr("PreferenceValue") = "5. FaceBook"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab5NavString"
                dr("PreferenceValue") = "http://www.facebook.com/srch.php?nm=<TBL_CONTACT.FULLNAME>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab5Active"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab6Text"
                dr("PreferenceValue") = "6. LinkedIn Profile"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab6NavString"
                dr("PreferenceValue") = "http://www.linkedin.com/in/<TBL_CONTACT.FULLNAME>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab6Active"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab7Text"
                dr("PreferenceValue") = "7. LinkedIn "
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab7NavString"
                dr("PreferenceValue") = "http://www.linkedin.com/search?pplSearchOrigin=GLHD&keywords=<TBL_CONTACT.FULLNAME>&search="
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab7Active"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab8Text"
                dr("PreferenceValue") = "8. MySpace"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab8NavString"
                dr("PreferenceValue") = "http://searchservice.myspace.com/index.cfm?fuseaction=sitesearch.results&orig=search_Header&type=Web&qry=<TBL_CONTACT.FULLNAME>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab8Active"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab9Text"
                dr("PreferenceValue") = "9. Twitter"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab9NavString"
                dr("PreferenceValue") = "http://search.twitter.com/search?q=<TBL_CONTACT.FULLNAME>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab9Active"
                dr("PreferenceValue") = "TRUE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab10Text"
                dr("PreferenceValue") = "10. Flickr"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab10NavString"
                dr("PreferenceValue") = "http://www.flickr.com/search/?q=<TBL_CONTACT.FULLNAME>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab10Active"
                ' From tab 10 on the default flag is "FALSE"; tabs 1 through 9 start as "TRUE".
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab11Text"
                dr("PreferenceValue") = "11. Reddit"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab11NavString"
                dr("PreferenceValue") = "http://www.reddit.com/search?q=<TBL_CONTACT.FULLNAME>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab11Active"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab12Text"
                dr("PreferenceValue") = "12. Digg"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab12NavString"
                dr("PreferenceValue") = "http://digg.com/search?section=all&s=<TBL_CONTACT.FULLNAME>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab12Active"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab13Text"
                dr("PreferenceValue") = "13. Propeller"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab13NavString"
                dr("PreferenceValue") = "http://www.propeller.com/search/?q=<TBL_CONTACT.FULLNAME>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab13Active"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab14Text"
                dr("PreferenceValue") = "14. Scribd"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab14NavString"
                dr("PreferenceValue") = "http://www.scribd.com/search?&q=<TBL_CONTACT.FULLNAME>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab14Active"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab15Text"
                dr("PreferenceValue") = "15. USA People Search"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab15NavString"
                dr("PreferenceValue") = "http://www.usa-people-search.com/?i=<TBL_CONTACT.FULLNAME>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab15Active"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab16Text"
                dr("PreferenceValue") = "16. Local Time"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab16NavString"
                dr("PreferenceValue") = "http://search.yahoo.com/search?va=time+in+<TBL_CONTACT.BUSINESS_CITY>+<TBL_CONTACT.BUSINESS_STATE>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab16Active"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab17Text"
                dr("PreferenceValue") = "17. NYSE Ticker Tracker"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab17NavString"
                ' This template uses a <TickerSymbol> token instead of a TBL_CONTACT field token.
                dr("PreferenceValue") = "http://www.nyse.com/listed/lcddata.html?ticker=<TickerSymbol>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab17Active"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab18Text"
                dr("PreferenceValue") = "18. Google Maps"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab18NavString"
                dr("PreferenceValue") = "http://maps.google.com/maps?ie=UTF8&hl=en&q=<TBL_CONTACT.BUSINESS_LINE1>,+<TBL_CONTACT.BUSINESS_CITY>,+<TBL_CONTACT.BUSINESS_STATE>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab18Active"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab19Text"
                dr("PreferenceValue") = "19. Google Phone"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab19NavString"
                dr("PreferenceValue") = "http://www.google.com/search?hl=en&lr=&q=<TBL_CONTACT.BUSINESS_PHONE>"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab19Active"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "Tab20Text"
                dr("PreferenceValue") = "20. Unused"
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab20NavString"
                dr("PreferenceValue") = ""
                dt.Rows.Add(dr)
                dr = dt.NewRow
                dr("PreferenceName") = "Tab20Active"
                dr("PreferenceValue") = "FALSE"
                dt.Rows.Add(dr)

                dr = dt.NewRow
                dr("PreferenceName") = "TabLabelText"
                dr("PreferenceValue") = ""
                dt.Rows.Add(dr)

                ' The table must belong to a DataSet for WriteXml to emit it, and WriteSchema
                ' embeds the column types and key so the first ReadXml below rebuilds them.
                ds.Tables.Add(dt)
                'write out the skeleton xml file
                ds.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
                ' The table is detached and the temporary DataSet disposed; the class then works
                ' only from what ReadXml loads, so the file is the single source of the defaults.
                ds.Tables.Remove(dt)
                ds.Dispose()
            End If
            'continue to read config file
            With oDataSetConfig
                ' A file last saved by SetValue carries no inline schema, so ReadXml then infers
                ' the columns from the XML data instead of using declared types.
                .ReadXml(AppConfigFilename)
                With .Tables(0)
                    Dim cols(0) As DataColumn
                    cols(0) = oDataSetConfig.Tables(0).Columns("PreferenceName")
                    ' The key is set again because Rows.Find in GetValue and SetValue needs a
                    ' primary key and a schema-less file does not carry one; Tables(0) is taken to
                    ' be the preference table.
                    .PrimaryKey = cols
                End With
            End With
            ' ** create a new html file to be used as anchor target
            ' ** used for main form header
            ' ** this will kill the annoying windows that popup when program starts
            ' ** when trying to reach the web site to download the applications latest version
            Dim oStream As New FileStream(Me.PreferenceFolder & AssemblyInfo.Product & ".html", FileMode.Create, FileAccess.Write)
            ' Disposing the writer at End Using also closes the FileStream passed to it.
            Using oSWriter As New StreamWriter(oStream)
            ' The page content is fixed text; no preference values are written into it.
            oSWriter.WriteLine("<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 3.2 Final//EN'>")
            oSWriter.WriteLine("<html>")
            oSWriter.WriteLine(vbTab & "<head>")
            oSWriter.WriteLine(vbTab & vbTab & "<title>Cannot find server</title>")
            oSWriter.WriteLine(vbTab & vbTab & "<meta HTTP-EQUIV='Content-Type' Content='text-html; charset=Windows-1252'>")
            oSWriter.WriteLine(vbTab & "</head>")
            oSWriter.WriteLine(vbTab & "<body bgcolor='white'>")
            oSWriter.WriteLine(vbTab & vbTab & "<table width='424' cellpadding='3' cellspacing='5' ID='Table1' style='WIDTH: 424px; HEIGHT: 218px'>")
            oSWriter.WriteLine("            " & vbTab & vbTab & vbTab & "<tr>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & "<td id='tableProps' valign='top' align='left'>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & " </td>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & "<td id='tableProps2' align='left' valign='middle' width='360'><h1 id='textSection1' style='FONT: 13pt/15pt verdana; COLOR: black'><span id='errorText'>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<P style='FONT: 10pt/11pt verdana; COLOR: black'>Impact Suite brought to you by:<BR>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<BR>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<A href='http://www.ZennoZa.com'><FONT color='#0000cc'><STRONG>www.ZennoZa.com</STRONG></FONT></A></P>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</span>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & "</h1>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & "</td>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & "</tr>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & "<tr>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & "<td id='tablePropsWidth' width='400' colspan='2'><font style='FONT: 8pt/11pt verdana; COLOR: black'>The ")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "page you are looking for is unavailable or no page has been requested. Please ")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "enter a <STRONG>Web Site</STRONG> or <STRONG>Email</STRONG> address in the ")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "contact.</font></td>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & "</tr>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & "<tr>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & "<td id='tablePropsWidth' width='400' colspan='2'><font id='LID1' style='FONT: 8pt/11pt verdana; COLOR: black'>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<P><hr color='#c0c0c0' noshade>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<P></P>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<P>Internet Explorer")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</P>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<P>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & vbTab & "</font>&nbsp;</P>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & vbTab & "</td>")
            oSWriter.WriteLine(vbTab & vbTab & vbTab & "</tr>")
            oSWriter.WriteLine(vbTab & vbTab & "</table>")
            oSWriter.WriteLine(vbTab & "</body>")
            oSWriter.WriteLine("</html>")
            End Using
        Catch ex As Exception
            ' Failures in folder creation, XML load or page writing all land here; afterwards
            ' Tables(ConfigTableName) may be Nothing, which GetValue and SetValue meet in their
            ' own Catch blocks.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub
#End Region
#Region " Functions "

    ''' <summary>
    ''' Looks up a preference by name and returns its value, String.Empty when the name is absent or
    ''' its value is null, and Nothing when the lookup throws.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim oRow As DataRow
            ' Trimming lets padded names match the trimmed names SetValue stores; Find uses the
            ' PreferenceName key and returns Nothing when no row matches.
            oRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oRow Is Nothing Then
                Return String.Empty
            Else
                ' ** if this value not yet populated
                If oRow("PreferenceValue") Is System.DBNull.Value Then
                    ' A row can exist with a null value, for instance one added through SetValue
                    ' with Value = Nothing; it reads back as empty rather than raising a cast
                    ' error.
                    Return String.Empty
                Else
                    ' The value column is String in both the written schema and an inferred one,
                    ' so this conversion only unboxes the stored text.
                    Return CType(oRow("PreferenceValue"), String)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' Returns Nothing rather than String.Empty, e.g. when the constructor failed and the
            ' table lookup raised; callers calling String methods on the result must allow for it.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Adds or updates a preference in memory, then saves the whole table to the file; returns
    ''' Value when the first save succeeds and Nothing when anything fails.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim oRow As DataRow
            oRow = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oRow Is Nothing Then
                Dim newrow As DataRow
                newrow = oDataSetConfig.Tables(ConfigTableName).NewRow
                ' The name is stored trimmed so later GetValue and SetValue lookups, which also
                ' trim, find this row; the value is stored unchanged.
                newrow("PreferenceName") = AttributeName.Trim
                newrow("PreferenceValue") = Value
                ' Adds through Tables(0) while the row came from Tables(ConfigTableName); both
                ' refer to the same table while it is the DataSet's only one.
                oDataSetConfig.Tables(0).Rows.Add(newrow)
            Else
                oRow("PreferenceValue") = Value
            End If
            ' Waits while the file is reported in use: each pass sleeps 100 ms and the loop leaves
            ' after the 51st pass, so at most about 5.1 seconds are spent before writing anyway.
            Dim Looplimit As Integer = 0
            While Computer.FileInUse(AppConfigFilename) = True
                Threading.Thread.Sleep(100)
                Looplimit = Looplimit + 1
                If Looplimit > 50 Then Exit While
            End While
            ' WriteXml without a mode omits the schema, so this save replaces the file, first
            ' written with a schema, by plain data rows.
            oDataSetConfig.WriteXml(AppConfigFilename)
            Return Value
        Catch ex As Exception
            ' A missing table means the constructor never loaded the file, so there is nothing to
            ' save and the retry is skipped.
            If oDataSetConfig.Tables(ConfigTableName) Is Nothing Then
                LogError.Write(ex, "PreferencesDataSet:SetValue")
                Return Nothing
            End If
            LogError.Write(ex, "PreferencesDataSet:SetValue")
            'wait a few seconds then try once more
            Threading.Thread.Sleep(5000)
            ' One more save after the five-second pause, for a file that was briefly locked.
            Try
                Me.oDataSetConfig.WriteXml(AppConfigFilename)
            Catch exx As Exception
                LogError.Write(exx, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            ' Nothing is returned whenever the first attempt threw, whether or not the retry above
            ' saved the data, so a Nothing result does not prove the file is unchanged.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reports whether a directory exists at the path using DirectoryInfo.Exists, which is false
    ''' both for a missing path and for a path naming a file; the constructor uses it for its second
    ''' folder check.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        ' If folder is not found, returns false.
        ' Use the DirectoryInfo object Exists method to determine
        ' if the folder exists.
        Dim TestDir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(FolderPath)
        If TestDir.Exists = True Then
            FolderExists = True
        Else
            FolderExists = False
        End If
    End Function
#End Region

End Class
