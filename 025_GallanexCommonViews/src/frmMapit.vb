' Shows a map or a driving route in an embedded web browser for addresses taken from contacts,
' from an activity, or from plain address strings. Each constructor fills the Start text box, and
' sometimes the End text box. The contact-list and activity constructors also bind a grid of
' destination contacts to a DataTable. The Load handler then points the browser at a maps query
' built from those boxes and grid rows. Contact addresses are read through field descriptors that
' only the contact-list and activity constructors resolve. Ribbon commands and grid column buttons
' re-run the map, reorder stops, or open the browser's save, print, page-setup and file dialogs.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Contacts
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Act.UI
Imports Act.Framework
Imports Act.Shared
Imports Act.Shared.Utilities
Imports Act.Shared.Collections
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Janus.Windows.Common
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes.Dialogs
Imports System.Text
Public Class frmMapit
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    ''' <summary>
    ''' Host objects passed in by the contact-list and activity constructors; the activity path uses
    ''' both to find the user contact and the activity's contacts.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' ContactListFrom supplies the start address from its first contact; ContactListTo supplies
    ''' the rows of the destination grid.
    ''' </summary>
    Private Property ContactListFrom As ContactList
    Private Property ContactListTo As ContactList
    ''' <summary>
    ''' Set only by the activity constructor; the populate methods and the checkbox handler test it
    ''' for Nothing to choose between activity mode and contact-list mode.
    ''' </summary>
    Private Property Activity As Act.Framework.Activities.Activity
    ''' <summary>
    ''' Start (gF) and destination (gD) address parts stored by the string constructors; the text
    ''' boxes receive the same parts joined with spaces.
    ''' </summary>
    Private gFAddress As String
    Private gFCity As String
    Private gFState As String
    Private gFZip As String
    Private gFCountry As String
    Private gDAddress As String
    Private gDCity As String
    Private gDState As String
    Private gDZip As String
    Private gDCountry As String

    ''' <summary>
    ''' Field descriptors resolved once in the contact-list and activity constructors and then read
    ''' by GetContactAddress and the grid builders; the string constructors leave them Nothing.
    ''' </summary>
    Private fldStreet As ContactFieldDescriptor
    Private fldCIty As ContactFieldDescriptor
    Private fldState As ContactFieldDescriptor
    Private fldSPsotCode As ContactFieldDescriptor
    Private fldCountry As ContactFieldDescriptor
    Private fldIsUser As ContactFieldDescriptor

    ''' <summary>
    ''' Contact-list mode: the first contact of ContactListFrom becomes the start and ContactListTo
    ''' fills the grid. Exceptions are logged, so the form can still open only partly filled.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, _
                    ByVal HostFramework As ActFramework, _
                    ByVal ContactListFrom As ContactList, _
                    ByVal ContactListTo As ContactList)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try
            ' Add any initialization after the InitializeComponent() call.
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.ContactListFrom = ContactListFrom
            Me.ContactListTo = ContactListTo

            ' The descriptors are looked up by table.column names. They must be set before
            ' PopulatGridExFromContactList runs, because that method reads every contact through
            ' them.
            fldStreet = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_LINE1", Me.HostFramework)
            fldCIty = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", Me.HostFramework)
            fldState = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", Me.HostFramework)
            fldSPsotCode = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", Me.HostFramework)
            fldCountry = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", Me.HostFramework)
            fldIsUser = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.ISUSER", Me.HostFramework)


            ' Hidden by default; the grid builder shows this panel again only when the grid ends
            ' up with more than one row.
            pnlActivity.Visible = False

            ' Guarded because indexing an empty list would throw; with no "from" contact the Start
            ' box stays empty.
            If ContactListFrom.Count > 0 Then
                PopulateStartLocation(ContactListFrom(0))
            End If

            PopulatGridExFromContactList()
            ' Activity is never set by this constructor, so this call leaves the Start box as it
            ' was filled from ContactListFrom.
            PopulateStartLocation()
        Catch ex As Exception
            LogError.Write(ex, "New:ContactListFrom")
        End Try
    End Sub
    ''' <summary>
    ''' Activity mode: the grid lists the activity's contacts, and the start is the address of the
    ''' user contact found from the activity's AccessorId.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, _
                    ByVal HostFramework As ActFramework, _
                    ByVal Activity As Act.Framework.Activities.Activity)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try
            ' Add any initialization after the InitializeComponent() call.
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.Activity = Activity

            ' The street descriptor is looked up by "Address 1" here, unlike the table.column name
            ' used by the contact-list constructor; the other five lookups match.
            fldStreet = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Address 1", Me.HostFramework)
            fldCIty = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", Me.HostFramework)
            fldState = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", Me.HostFramework)
            fldSPsotCode = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", Me.HostFramework)
            fldCountry = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", Me.HostFramework)
            fldIsUser = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.ISUSER", Me.HostFramework)


            ' The grid is filled first; PopulateStartLocation then fills the Start box from the
            ' user found by AccessorId.
            PopulatGridExFromActivity()
            PopulateStartLocation()
        Catch ex As Exception
            LogError.Write(ex, "New:ACtivity")
        End Try
    End Sub
    ''' <summary>
    ''' Map-only mode from plain strings. No descriptors, host objects or grid data are set, and the
    ''' End box stays empty, so the Load handler takes the MapIt branch.
    ''' </summary>
    Public Sub New(ByVal fAddress As String, _
                ByVal fCity As String, _
                ByVal fState As String, _
                ByVal fZip As String, _
                ByVal fCountry As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try
            Me.gFAddress = fAddress
            Me.gFCity = fCity
            Me.gFState = fState
            Me.gFZip = fZip
            Me.gFCountry = fCountry

            ' Parts are joined with single spaces, so empty parts leave double spaces; for example
            ' "1 Main St","Boston","MA","","" gives "1 Main St Boston MA  " followed by two more
            ' spaces.
            Me.TextBoxCommandStart.TextBox.Text = fAddress & " " & fCity & " " & fState & " " & fZip & " " & fCountry

        Catch ex As Exception
            LogError.Write(ex, "New:Mapit")
        End Try
    End Sub
    ''' <summary>
    ''' Drive mode from plain strings: start parts go to the Start box and destination parts go to
    ''' the End box, so the Load handler takes the DriveIt branch.
    ''' </summary>
    Public Sub New(ByVal fAddress As String, _
                ByVal fCity As String, _
                ByVal fState As String, _
                ByVal fZip As String, _
                ByVal fCountry As String, _
                ByVal dAddress As String, _
                ByVal dCity As String, _
                ByVal dState As String, _
                ByVal dZip As String, _
                ByVal dCountry As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try

            pnlActivity.Visible = False

            Me.gFAddress = fAddress
            Me.gFCity = fCity
            Me.gFState = fState
            Me.gFZip = fZip
            Me.gFCountry = fCountry

            Me.gDAddress = dAddress
            Me.gDCity = dCity
            Me.gDState = dState
            Me.gDZip = dZip
            Me.gDCountry = dCountry

            Me.TextBoxCommandStart.TextBox.Text = fAddress & " " & fCity & " " & fState & " " & fZip & " " & fCountry
            Me.TextBoxCommandEnd.TextBox.Text = dAddress & " " & dCity & " " & dState & " " & dZip & " " & dCountry
        Catch ex As Exception
            LogError.Write(ex, "New:Driveit")
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the constructor has filled the boxes. An empty End box means a single-location
    ''' map; any End text leads to a route.
    ''' </summary>
    Private Sub frmMap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If TextBoxCommandEnd.TextBox.Text = String.Empty Then
            ' Both arguments resolve to the two-string MapIt overload. That overload builds its
            ' query from the Start text box and the grid rows.
            MapIt(TextBoxCommandStart.TextBox.Text, TextBoxCommandStart.TextBox.Text)
        Else
            DriveIt(TextBoxCommandStart.TextBox.Text, TextBoxCommandEnd.TextBox.Text)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the user contact for the activity's AccessorId and writes its address into the
    ''' Start box; nothing happens when no activity is set.
    ''' </summary>
    Private Sub PopulateStartLocation()
        Try
            If Not Activity Is Nothing Then
                TextBoxCommandStart.TextBox.Text = GetContactAddress(GetContactUserbyID(HostFramework, Activity.AccessorId))
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateStartLocation")
        End Try
    End Sub
    Private Sub PopulateStartLocation(ByVal Contact As Act.Framework.Contacts.Contact)
        Try
            If Not Contact Is Nothing Then
                TextBoxCommandStart.TextBox.Text = GetContactAddress(Contact)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateStartLocation:Contact")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as PopulateStartLocation, but it uses AccessorActivityId and writes to the End
    ''' box.
    ''' </summary>
    Private Sub PopulateEndLocation()
        Try
            If Not Activity Is Nothing Then
                TextBoxCommandEnd.TextBox.Text = GetContactAddress(GetContactUserbyID(HostFramework, Activity.AccessorActivityId))
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateEndLocation")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the five address parts joined by commas in the form a maps query expects, or an
    ''' empty string for a Nothing contact or for any exception, which is logged.
    ''' </summary>
    Private Function GetContactAddress(ByVal Contact As Act.Framework.Contacts.Contact) As String
        Try
            If Contact Is Nothing Then Return String.Empty

            Dim strStreet As String = String.Empty
            Dim strCity As String = String.Empty
            Dim strState As String = String.Empty
            Dim strZip As String = String.Empty
            Dim strCountry As String = String.Empty

            ' GetValue results are assigned to strings, so a Nothing field value arrives as
            ' Nothing and is replaced by an empty string below.
            strStreet = fldStreet.GetValue(Contact)
            strCity = fldCIty.GetValue(Contact)
            strState = fldState.GetValue(Contact)
            strZip = fldSPsotCode.GetValue(Contact)
            strCountry = fldCountry.GetValue(Contact)

            If True Then
                ' Spaces become '+' and '#' becomes "%23" in each part. Empty parts still keep
                ' their comma: street "12 Main St #4", city "Springfield" and three blanks give
                ' "12+Main+St+%234,Springfield,,,".
                If strStreet Is Nothing Then strStreet = String.Empty
                If strCity Is Nothing Then strCity = String.Empty
                If strState Is Nothing Then strState = String.Empty
                If strZip Is Nothing Then strZip = String.Empty
                If strCountry Is Nothing Then strCountry = String.Empty
                Return strStreet.Replace(" ", "+").Replace("#", "%23") + "," + _
                        strCity.Replace(" ", "+").Replace("#", "%23") + "," + _
                        strState.Replace(" ", "+").Replace("#", "%23") + "," + _
                        strZip.Replace(" ", "+").Replace("#", "%23") + "," + _
                        strCountry.Replace(" ", "+").Replace("#", "%23")
            Else
                Return IIf(strStreet Is Nothing, "", strStreet) + " " + IIf(strCity Is Nothing, "", strCity) + " " + IIf(strState Is Nothing, "", strState) + " " + IIf(strZip Is Nothing, "", strZip) + " " + IIf(strCountry Is Nothing, "", strCountry)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactAddress")
        End Try
        ' Reached only after an exception was caught and logged.
        Return String.Empty
    End Function
    ''' <summary>
    ''' Rebuilds the grid from ContactListTo on every call, so the Order values restart at 1 and any
    ''' earlier reordering is lost.
    ''' </summary>
    Private Sub PopulatGridExFromContactList()
        Try
            Dim dt As New DataTable("UserTable")
            dt.Columns.Add("IsUser", GetType(Boolean))
            dt.Columns.Add("Order", GetType(Integer))
            dt.Columns.Add("Contact", GetType(String))
            dt.Columns.Add("Company", GetType(String))
            dt.Columns.Add("Street", GetType(String))
            dt.Columns.Add("City", GetType(String))
            dt.Columns.Add("State", GetType(String))
            dt.Columns.Add("Zip", GetType(String))
            dt.Columns.Add("Country", GetType(String))
            ' ACTContact keeps the Contact object so the map methods can re-read its address; ID
            ' is the Guid the MoveUp and MoveDown handlers use to tell the moved row from its swap
            ' partner.
            dt.Columns.Add("ACTContact", GetType(Object))
            dt.Columns.Add("ID", GetType(Guid))

            Dim bIsUser As Boolean = False
            Dim strStreet As String = String.Empty
            Dim strCity As String = String.Empty
            Dim strState As String = String.Empty
            Dim strZip As String = String.Empty
            Dim strCountry As String = String.Empty
            ' Order counts only rows that are actually added, so the rows always carry 1..n with
            ' no gaps; MoveUp and MoveDown rely on this when they swap neighbours.
            Dim iOrder As Integer = 1
            For Each Contact As Act.Framework.Contacts.Contact In ContactListTo
                ' A Nothing IsUser value converts to False, so such contacts are treated as
                ' non-users and always listed.
                bIsUser = fldIsUser.GetValue(Contact)
                strStreet = fldStreet.GetValue(Contact)
                strCity = fldCIty.GetValue(Contact)
                strState = fldState.GetValue(Contact)
                strZip = fldSPsotCode.GetValue(Contact)
                strCountry = fldCountry.GetValue(Contact)

                ' Contacts who are users are skipped unless the checkbox is checked; non-users are
                ' always added. With 3 contacts of whom 1 is a user and the box unchecked, the two
                ' non-users get Order 1 and 2.
                If Not bIsUser Or CheckBoxCommand1.Checked Then
                    dt.Rows.Add(bIsUser, iOrder, Contact.FullName, Contact.Company, strStreet, strCity, strState, strZip, strCountry, Contact, Contact.ID)
                    iOrder = iOrder + 1
                End If
            Next


            GridExLocations.SetDataBinding(dt, "")

            ' Reordering needs at least two rows, so the panel shows only for two or more.
            If dt.Rows.Count > 1 Then
                pnlActivity.Visible = True
            Else
                pnlActivity.Visible = False
            End If


        Catch ex As Exception
            LogError.Write(ex, "PopulatGridExFromContactList")
        End Try
    End Sub
    ''' <summary>
    ''' Same table shape and filter as PopulatGridExFromContactList, but the contacts come from the
    ''' activity's ActivityContacts via GetCurrentContacts. It requires Activity to be set.
    ''' </summary>
    Private Sub PopulatGridExFromActivity()
        Try
            Dim dt As New DataTable("UserTable")
            dt.Columns.Add("IsUser", GetType(Boolean))
            dt.Columns.Add("Order", GetType(Integer))
            dt.Columns.Add("Contact", GetType(String))
            dt.Columns.Add("Company", GetType(String))
            dt.Columns.Add("Street", GetType(String))
            dt.Columns.Add("City", GetType(String))
            dt.Columns.Add("State", GetType(String))
            dt.Columns.Add("Zip", GetType(String))
            dt.Columns.Add("Country", GetType(String))
            dt.Columns.Add("ACTContact", GetType(Object))
            dt.Columns.Add("ID", GetType(Guid))

            Dim bIsUser As Boolean = False
            Dim strStreet As String = String.Empty
            Dim strCity As String = String.Empty
            Dim strState As String = String.Empty
            Dim strZip As String = String.Empty
            Dim strCountry As String = String.Empty
            Dim ContactList As ContactList = GetCurrentContacts(HostApplication, HostFramework, Activity.ActivityContacts, False)
            Dim iOrder As Integer = 1

            For Each Contact As Act.Framework.Contacts.Contact In ContactList
                bIsUser = fldIsUser.GetValue(Contact)
                strStreet = fldStreet.GetValue(Contact)
                strCity = fldCIty.GetValue(Contact)
                strState = fldState.GetValue(Contact)
                strZip = fldSPsotCode.GetValue(Contact)
                strCountry = fldCountry.GetValue(Contact)

                If Not bIsUser Or CheckBoxCommand1.Checked Then
                    dt.Rows.Add(bIsUser, iOrder, Contact.FullName, Contact.Company, strStreet, strCity, strState, strZip, strCountry, Contact, Contact.ID)
                    iOrder = iOrder + 1
                End If
            Next


            GridExLocations.SetDataBinding(dt, "")

            If dt.Rows.Count > 1 Then
                pnlActivity.Visible = True
            Else
                pnlActivity.Visible = False
            End If


        Catch ex As Exception
            LogError.Write(ex, "PopulatGridExFromActivity")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from whichever source is active when the user toggles whether user
    ''' contacts are included.
    ''' </summary>
    Private Sub CheckBoxCommand1_CheckedChanged(ByVal sender As Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles CheckBoxCommand1.CheckedChanged
        If Activity Is Nothing Then
            PopulatGridExFromContactList()
        Else
            PopulatGridExFromActivity()
        End If
    End Sub

    ''' <summary>
    ''' Maps one address from its parts: each non-empty part is followed by ",+", and the country is
    ''' appended with no separator. Parts equal to Nothing compare equal to String.Empty in VB and
    ''' are skipped. Returns True once navigation has been requested.
    ''' </summary>
    Private Function MapIt(ByVal strStreet As String, ByVal strCity As String, ByVal strState As String, ByVal strZip As String, ByVal strCountry As String)
        Dim bSuccess As Boolean = False
        Try
            Dim strAddress As String = String.Empty
            Dim strStartC As String = String.Empty
            Dim strStartS As String = String.Empty
            Dim strStartZ As String = String.Empty
            Dim strStartCR As String = String.Empty
            Dim esString As String
            Dim bw As New StringBuilder

            If Not strStreet = String.Empty Then
                ' Only street, city and state have their spaces turned into '+'; zip and country
                ' are appended as they are.
                strAddress = strStreet.Replace(" ", "+")
                bw.Append(strAddress + ",+")
            End If

            If Not strCity = String.Empty Then
                strStartC = strCity.Replace(" ", "+")
                bw.Append(strStartC + ",+")
            End If


            If Not strState = String.Empty Then
                strStartS = strState.Replace(" ", "+")
                bw.Append(strStartS + ",+")
            End If

            If Not strZip = String.Empty Then
                strStartZ = strZip.ToString()
                bw.Append(strStartZ + ",+")
            End If

            If Not strCountry = String.Empty Then
                strStartCR = strCountry.ToString()
                bw.Append(strStartCR)
            End If


            esString = bw.ToString
            ' Drops the trailing separator left when the country is empty: "1 Main
            ' St","Boston","MA","","" builds "1+Main+St,+Boston,+MA,+" and is trimmed to
            ' "1+Main+St,+Boston,+MA".
            If esString.EndsWith(",+") Then
                esString = esString.Substring(0, esString.Length - 2)
            End If

            ' '#' and '&' are escaped so they are not read as the URL fragment or as a new query
            ' parameter.
            WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?q={0}", esString.Replace("#", "%23").Replace("&", "%26")))
            bSuccess = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Unable to Retrieve Map")
            bSuccess = False
        End Try
        Return bSuccess


    End Function
    ''' <summary>
    ''' Builds a multi-stop query "from:&lt;Start box&gt; to:&lt;row 1&gt; to:&lt;row 2&gt; …" with
    ''' the stops in grid row order. Returns True when navigation was requested and False after
    ''' showing the error.
    ''' </summary>
    Private Function MapIt(ByVal frmaddr As String, ByVal toaddr As String)
        Dim bSuccess As Boolean = False
        Try
            Dim Adress As String = String.Empty
            Dim uri As Integer
            Dim urk As Integer


            If False Then
                Adress = "saddr=" + TextBoxCommandStart.TextBox.Text

                For uri = 0 To GridExLocations.RowCount - 1
                    Adress = Adress + " &daddr=" + GetContactAddress(GridExLocations.GetRow(uri).DataRow.Row.Item("ACTContact"))
                Next

                WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?{0}", Adress))
            Else
                ' Grid addresses come from GetContactAddress, which already turned '#' into "%23",
                ' so the later Replace only affects text typed or placed in the Start box.
                Adress = "from:" + TextBoxCommandStart.TextBox.Text

                For urk = 0 To GridExLocations.RowCount - 1
                    ' GetRow(index) follows the grid's current row order, so rows reordered with
                    ' MoveUp/MoveDown and then refetched change the sequence of "to:" stops.
                    Adress = Adress + " to:" + GetContactAddress(GridExLocations.GetRow(urk).DataRow.Row.Item("ACTContact"))
                Next

                WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?q={0}", Adress.Replace("#", "%23").Replace("&", "%26")))


            End If

            bSuccess = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Unable to Retrieve Map")
            bSuccess = False
        End Try
        Return bSuccess
    End Function
    ''' <summary>
    ''' Builds the same "from: ... to: ..." query as the two-string MapIt, from the Start text box
    ''' and the grid rows, or from the Start and End text boxes when the grid is empty.
    ''' </summary>
    Private Function DriveIt(ByVal strStart As String, ByVal strEnd As String) As Boolean
        Dim bSuccess As Boolean
        Try
            Dim Adress As String = String.Empty
            Dim uri As Integer
            Dim urk As Integer

            If False Then
                Adress = "saddr=" + TextBoxCommandStart.TextBox.Text
                For uri = 0 To GridExLocations.RowCount - 1
                    Adress = Adress + " &daddr=" + GetContactAddress(GridExLocations.GetRow(uri).DataRow.Row.Item("ACTContact"))
                Next
                WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?{0}", Adress))
            Else
                ' Same from/to chain as the two-string MapIt: for rows A and B the query is
                ' "from:<start> to:<A> to:<B>".
                Adress = "from:" + TextBoxCommandStart.TextBox.Text
                For urk = 0 To GridExLocations.RowCount - 1
                    Adress = Adress + " to:" + GetContactAddress(GridExLocations.GetRow(urk).DataRow.Row.Item("ACTContact"))
                Next
                ' The End text is used only when the grid has no rows, as in the drive-mode string
                ' constructor. For example, start "X" and end "Y" give "from:X to:Y".
                If GridExLocations.RowCount = 0 AndAlso strEnd <> String.Empty Then Adress = Adress + " to:" + strEnd
                WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?q={0}", Adress.Replace("#", "%23").Replace("&", "%26")))
            End If

            bSuccess = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Unable to Retrieve Map")
            bSuccess = False
        End Try
        Return bSuccess
    End Function
    ''' <summary>
    ''' Builds a start string and a destination string with the same ",+" joining and
    ''' trailing-separator trimming as the five-part MapIt, then requests a directions URL using
    ''' saddr and daddr.
    ''' </summary>
    Private Function DriveIt(ByVal strFStreet As String, ByVal strFCity As String, ByVal strFState As String, _
                           ByVal strFZip As String, ByVal strFCountry As String, _
                            ByVal strDStreet As String, ByVal strDCity As String, ByVal strDState As String, _
                        ByVal strDZip As String, ByVal strDCountry As String)

        Try
            Dim strAddress As String = String.Empty
            Dim strStartC As String = String.Empty
            Dim strStartS As String = String.Empty
            Dim strStartZ As String = String.Empty
            Dim strStartCR As String = String.Empty
            Dim esString As String
            Dim eeString As String
            Dim bw As New StringBuilder

            If Not strFStreet = String.Empty Then
                strAddress = strFStreet.Replace(" ", "+")
                bw.Append(strAddress + ",+")
            End If

            If Not strFCity = String.Empty Then
                strStartC = strFCity.Replace(" ", "+")
                bw.Append(strStartC + ",+")
            End If


            If Not strFState = String.Empty Then
                strStartS = strFState.Replace(" ", "+")
                bw.Append(strStartS + ",+")
            End If

            If Not strFZip = String.Empty Then
                strStartZ = strFZip.ToString()
                bw.Append(strStartZ + ",+")
            End If

            If Not strFCountry = String.Empty Then
                strStartCR = strFCountry.ToString()
                bw.Append(strStartCR)
            End If
            esString = bw.ToString
            If esString.EndsWith(",+") Then
                esString = esString.Substring(0, esString.Length - 2)
            End If

            ' Clears the builder so the destination parts do not append to the start text already
            ' copied into esString.
            bw.Remove(0, bw.Length)

            If Not strDStreet = String.Empty Then
                strAddress = strDStreet.Replace(" ", "+")
                bw.Append(strAddress + ",+")
            End If

            If Not strDCity = String.Empty Then
                strStartC = strDCity.Replace(" ", "+")
                bw.Append(strStartC + ",+")
            End If


            If Not strDState = String.Empty Then
                strStartS = strDState.Replace(" ", "+")
                bw.Append(strStartS + ",+")
            End If

            If Not strDZip = String.Empty Then
                strStartZ = strDZip.ToString()
                bw.Append(strStartZ + ",+")
            End If

            If Not strDCountry = String.Empty Then
                strStartCR = strDCountry.ToString()
                bw.Append(strStartCR)
            End If
            eeString = bw.ToString
            If eeString.EndsWith(",+") Then
                eeString = eeString.Substring(0, eeString.Length - 2)
            End If

            ' Unlike the MapIt queries, this URL does not escape '#' or '&' in the parts.
            WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?f=d&saddr={0}&daddr={1}", esString, eeString))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Unable to Retrieve Map")
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Lets the user pick a local file and loads it in the browser. A cancelled dialog leaves
    ''' FileName empty, so nothing is loaded.
    ''' </summary>
    Private Sub OpenFile()
        Try
            Dim objOpen As New OpenFileDialog
            ' Each description|pattern pair becomes one entry in the dialog's file-type list; the
            ' final pair matches any file.
            objOpen.Filter = "HTML Files (*.htm)|*.htm|HTML Files " _
              & "(*.html)|*.html|TextFiles(*.txt)|*.txt|Gif Files " _
              & "(*.gif)|*.gif|JPEG Files (*.jpg)|*.jpg;*.jpeg|PNG Files " _
              & "(*.png)|*.png|Art Files (*.art)|*.art|AU Fles " _
              & "(*.au)|*.au|AIFF Files (*.aif|*.aiff|XBM Files" _
              & " (*.xbm)|*.xbm|All Files (*.*)|*.*"

            objOpen.Title = "Open File"
            objOpen.ShowDialog()

            ' VB compares the string with Nothing as if with an empty string, so the test is true
            ' only when a file name was chosen.
            If objOpen.FileName > Nothing Then
                WebBrowser1.Navigate(objOpen.FileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenFile")
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches ribbon commands by key. Drive It and Map It reuse the current Start and End box
    ''' text, so edits made in the boxes take effect on the next click.
    ''' </summary>
    Private Sub Ribbon1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles Ribbon1.CommandClick
        Select Case e.Command.Key
            Case rbnSave.Key
                WebBrowser1.ShowSaveAsDialog()
            Case rbnOpen.Key
                OpenFile()
            Case rbnPrint.Key
                WebBrowser1.ShowPrintDialog()
            Case rbnPageSetup.Key
                WebBrowser1.ShowPageSetupDialog()
            Case rbnDriveit.Key
                DriveIt(TextBoxCommandStart.TextBox.Text, TextBoxCommandEnd.TextBox.Text)
            Case rbnMapIt.Key
                MapIt(TextBoxCommandStart.TextBox.Text, TextBoxCommandEnd.TextBox.Text)
            Case rbnClose.Key
                Me.Close()
        End Select
    End Sub

    Private Sub GridEXLocations_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridExLocations.ColumnButtonClick
        ' Read before the Try block; it identifies the clicked row so the swap loop below does not
        ' match the row it has just renumbered.
        Dim CurrentGuid As Guid = GridExLocations.GetRow.DataRow.item("ID")

        Try

            ' Column keys are compared in upper case, so the match ignores case.
            Select Case e.Column.Key.ToUpper
                Case "MapIt".ToUpper
                    ' Maps just the clicked row's address through the five-part MapIt.
                    MapIt(GridExLocations.GetRow.DataRow.item("Street").ToString(), GridExLocations.GetRow.DataRow.item("City").ToString(), GridExLocations.GetRow.DataRow.item("State").ToString(), GridExLocations.GetRow.DataRow.item("Zip").ToString(), GridExLocations.GetRow.DataRow.item("Country").ToString())
                Case "DriveIt".ToUpper
                Case "MoveDown".ToUpper
                    ' MoveDown swaps the row with the one below by Order: with A=1, B=2, C=3,
                    ' moving A gives iOrder 2, so A becomes 2 and B, the other row holding 2,
                    ' becomes 1. Nothing changes when the row is already last.
                    Dim iOrder As Integer = GridExLocations.GetRow.DataRow.item("order") + 1
                    If iOrder <= GridExLocations.RowCount Then
                        DirectCast(GridExLocations.GetRow.DataRow(), DataRowView).Row.Item("order") = iOrder
                        ' Orders are unique 1..n, so at most one other row holds iOrder and the
                        ' loop stops after that one. DataRow lookup of "order" finds the "Order"
                        ' column because column names are matched without regard to case.
                        For Each dr As DataRow In DirectCast(GridExLocations.DataSource, DataTable).Rows
                            If dr.Item("order") = iOrder And Not dr.Item("ID").ToString = CurrentGuid.ToString Then
                                dr.Item("order") = dr.Item("order") - 1
                                Exit For
                            End If
                        Next
                    End If
                    ' Refetch makes the grid reload the changed table before the route is redrawn,
                    ' so DriveIt reads the rows in their new order.
                    GridExLocations.Refetch()
                    GridExLocations.Refresh()
                    ' DriveIt builds the route from the Start box and the grid rows; the empty End
                    ' argument is used only when the grid has no rows.
                    DriveIt(String.Empty, String.Empty)
                Case "MoveUp".ToUpper
                    ' MoveUp is the mirror case: the row takes Order - 1 and the row that held
                    ' that value moves down by one. Nothing changes at Order 1, because iOrder
                    ' would be 0.
                    Dim iOrder As Integer = GridExLocations.GetRow.DataRow.item("order") - 1
                    If iOrder > 0 Then
                        DirectCast(GridExLocations.GetRow().DataRow(), DataRowView).Row.Item("order") = iOrder
                        For Each dr As DataRow In DirectCast(GridExLocations.DataSource(), DataTable).Rows
                            If dr.Item("order") = iOrder And Not dr.Item("ID").ToString = CurrentGuid.ToString Then
                                dr.Item("order") = dr.Item("order") + 1
                                Exit For
                            End If
                        Next
                    End If
                    GridExLocations.Refetch()
                    GridExLocations.Refresh()
                    DriveIt(String.Empty, String.Empty)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
    End Sub
End Class
