Imports Gallanex.Common.Data.DBConnection
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Common.Utilities
Imports Act.Shared
Imports System.IO
Imports System.Data


Imports Act.Framework.Common.Utilities.Structures
Imports Act.Framework.Common
Imports Act.Shared.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.LookUp


Imports Janus.Data


Imports System.Net

Imports Gallanex.Common.Utilities.HTMLEditor
Imports Gallanex.Common.Udf
Imports Gallanex.Common.Utilities.Win.Delegates


Public Class frmCampaignLink


    Private HostFramework As Act.Framework.ActFramework
    Private HostApplication As Act.UI.ActApplication
    Private ACTDatabasesTypes As ACTData.ACTTableName

    Private SampleURL As String = ""
    ''' <summary>
    ''' Fixed for the life of the form; the OK and link button handlers branch on it.
    ''' </summary>
    Private WordPressLink As Boolean

    Public Sub New(ByVal HostApplication As Object, _
                   ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal ACTDatabasesTypes As ACTData.ACTTableName, _
                   ByVal wpSiteURL As String, _
                   ByVal WordPressLink As Boolean _
                    )

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Me.WordPressLink = WordPressLink

        If WordPressLink Then
            ' Set before the download calls because both build the sitemap URL from this text box.
            Me.wpSiteURL = wpSiteURL

            ' Pages are loaded only after the sitemap check succeeds; on failure that check has
            ' already disabled the OK, refresh and destination controls.
            If WPLink2Site() Then
                WPPopulatePages()
            End If


            Me.Text = "WordPress Link"
        Else
            ' Plain mode hides the destination controls and relabels btnWPLink as Open, whose
            ' handler then falls through to launching the page.
            lblDestination.Visible = False
            dddesination.Visible = False
            btnWPRefresh.Visible = False
            lblSIte.Text = "Web page"
            btnWPLink.Text = "Open"

            Me.Text = "Link"


        End If

    End Sub


#Region " Form Properties "

    ReadOnly Property protocal() As String
        Get
            Return "https://"
        End Get
    End Property

    ReadOnly Property target() As String
        Get
            Return "_blank"
        End Get
    End Property

    Property wpSiteURL() As String
        Get
            Return txtWordPressSite.Text
        End Get
        Set(ByVal sValue As String)
            txtWordPressSite.Text = sValue
        End Set
    End Property


    Property innerLink() As String
        Get
            Return txtInnerLink.Text
        End Get
        Set(ByVal sValue As String)
            txtInnerLink.Text = sValue
        End Set
    End Property


    Property desination() As String
        Get
            Return dddesination.Text
        End Get
        Set(ByVal sValue As String)

            If protocal <> "" Then
                sValue = sValue.Replace(protocal, "")
            End If

            ' An empty site text is skipped because String.Replace throws when the search string
            ' is empty.
            If wpSiteURL <> "" Then
                sValue = sValue.Replace(wpSiteURL, "")
            End If
            dddesination.Text = sValue
        End Set
    End Property

    Property TrackPageHit() As Boolean
        Get
            Return chkTrackPageHit.Checked
        End Get
        Set(ByVal sValue As Boolean)
            chkTrackPageHit.Checked = sValue
        End Set
    End Property


    Property TrackCampaign() As Boolean
        Get
            Return chkTrackCampaign.Checked
        End Get
        Set(ByVal sValue As Boolean)
            chkTrackCampaign.Checked = sValue
        End Set
    End Property

#End Region


#Region " form Button "

    ''' <summary>
    ''' Checks run in order: site reachability (WordPress only), non-empty display text, then a
    ''' selected destination (WordPress only). The first failure shows a message and leaves the form
    ''' open.
    ''' </summary>
    Private Sub uibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnWP.Click

        ' In WordPress mode OK checks the site again on every click, so an unreachable site blocks closing with OK.
        If WordPressLink AndAlso Not WPLink2Site() Then
            ' This is NOT a wordpress site
            MessageBox.Show("Not a valid WordPress site.", "Impact")
            Return
        End If


        If txtInnerLink.Text.Length = 0 Then
            MessageBox.Show("Please enter the text to display in the email body.", "Impact", MessageBoxButtons.OK)
            Return
        End If

        ' SelectedIndex is -1 when the list is empty or the typed text matches no listed page.
        If WordPressLink AndAlso dddesination.SelectedIndex = -1 Then
            MessageBox.Show("Please enter a valid destination page.", "Impact", MessageBoxButtons.OK)
            Return
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton1.Click

        ' Rebuilt on each click so the preview follows the current check boxes.
        RefreshSample()

        Dim msg As String = "Impact uses WordPress to track your landing pages and page hits." & ControlChars.Cr & ControlChars.Cr & SampleURL
        MessageBox.Show(msg, "Impact", MessageBoxButtons.OK)

    End Sub
#End Region

    ''' <summary>
    ''' Success means the sitemap downloaded and parsed as XML. The controls are re-enabled first so
    ''' that a success after an earlier failure restores them.
    ''' </summary>
    Private Function WPLink2Site() As Boolean

        Try

            uiBtnWP.Enabled = True
            btnWPRefresh.Enabled = True
            dddesination.Enabled = True


            ' Both download functions overwrite this same temp file on every call.
            Dim XMLFile As String = Path.GetTempPath & "page-sitemap.xml"
            Using WebClient As New WebClient()
                WebClient.DownloadFile("https://" & wpSiteURL & "/page-sitemap.xml", XMLFile)
            End Using

            Dim DataSet As New DataSet
            DataSet.ReadXml(XMLFile)


        Catch ex As Exception
            uiBtnWP.Enabled = False
            btnWPRefresh.Enabled = False
            dddesination.Enabled = False

            Return False

        End Try
        Return True

    End Function


    ''' <summary>
    ''' Clears the list, downloads the sitemap again and adds one path per row; any exception
    ''' disables OK and returns False.
    ''' </summary>
    Private Function WPPopulatePages() As Boolean
        Try

            ' Activate the button
            uiBtnWP.Enabled = True

            ' Clear off the Items in the drop down list
            dddesination.Items.Clear()

            ' Download the XML from wordpress
            Dim XMLFile As String = Path.GetTempPath & "page-sitemap.xml"
            Using WebClient As New WebClient()
                WebClient.DownloadFile("https://" & wpSiteURL & "/page-sitemap.xml", XMLFile)
            End Using

            Dim DataSet As New DataSet
            DataSet.ReadXml(XMLFile)


            ' Rows of the first parsed table must carry a "loc" column; if the table or column is
            ' missing, the exception path returns False.
            Dim DataTable As DataTable = DataSet.Tables(0)

            Dim row As DataRow
            For Each row In DataTable.Rows
                dddesination.Items.Add(row("loc").replace("https://" & txtWordPressSite.Text, ""))
            Next

            If dddesination.Items.Count > 0 Then
                ' Preselecting the first page lets the OK destination check pass without further
                ' input.
                dddesination.SelectedIndex = 0
            End If
        Catch ex As Exception
            uiBtnWP.Enabled = False
            Return False
        End Try
        Return True
    End Function

    Private Function RefreshSample() As Boolean
        SampleURL = "https://" & txtWordPressSite.Text & dddesination.Text
        If TrackCampaign Then
            SampleURL = SampleURL & "?cid=<<CID>>&cam=<<CampaignID>>"

            If TrackPageHit Then
                SampleURL = SampleURL & "&track=1"
            Else
                SampleURL = SampleURL & "&track=0"
            End If

        End If
        Return True
    End Function


    Private Sub btnWordPressRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWPLink.Click
        ' In WordPress mode the button only tests the connection and returns.
        If WordPressLink Then

            If Not WPLink2Site() Then
                ' This is NOT a wordpress site
                MessageBox.Show("Not a valid WordPress site.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            Else
                MessageBox.Show("Connected to WordPress!", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

        End If

        Try
            ' Hands the site text to the shell, which normally opens a URL in the default browser;
            ' any launch error is caught and reported.
            System.Diagnostics.Process.Start(txtWordPressSite.Text)
        Catch ex As Exception
            MessageBox.Show("Unable to open the web page.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnWPRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWPRefresh.Click
        ' Reloading resets the selection to the first page.
        If Not WPPopulatePages() Then
            MessageBox.Show("Unable to load the pages from the WordPress site.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
End Class
