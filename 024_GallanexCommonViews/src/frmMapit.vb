' Shows Google Maps pages in an embedded WebBrowser for addresses taken from Act contacts, from an
' activity's contacts, or from loose address parts. Each constructor fills the Start and End text
' boxes and, for the contact and activity cases, a grid of stops. On Load the form requests a
' query that runs from the Start box through every grid row, and also to the End box when that box
' has text. The grid is a DataTable that is rebuilt whenever the user-contacts checkbox changes.
' Its Order column is swapped by the MoveUp and MoveDown column buttons, and the route is then
' redrawn. Ribbon commands reuse the same routines and expose the browser's save, print, page
' setup and open-file dialogs.
Imports Gallanex.Common.Utilities
Imports System.IO
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.Shared
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.Framework.Utilities
Imports System.Text
Imports Act.Framework.MutableEntities

Public Class frmMapit
    ''' <summary>
    ''' Every field-descriptor lookup receives HostFramework, and only the contact-list and activity
    ''' constructors set it, so the address-only constructors leave it Nothing.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' When Activity is set, the checkbox handler rebuilds the grid from the activity's contacts;
    ''' otherwise it rebuilds it from ContactListTo.
    ''' </summary>
    Private _Activity As Act.Framework.Activities.Activity
    Private _ContactListFrom As ContactList
    Private _ContactListTo As ContactList
    ''' <summary>
    ''' The gF and gD fields keep the start and destination parts given to the address constructors,
    ''' while the text boxes receive the same parts joined by single spaces.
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
    ''' Only the first contact of ContactListFrom is read, and only to fill the Start box; the grid
    ''' comes from ContactListTo.
    ''' </summary>
    Private Property ContactListFrom() As ContactList
        Get
            Return _ContactListFrom
        End Get
        Set(ByVal value As ContactList)
            _ContactListFrom = value
        End Set
    End Property
    Private Property ContactListTo() As ContactList
        Get
            Return _ContactListTo
        End Get
        Set(ByVal value As ContactList)
            _ContactListTo = value
        End Set
    End Property
    Private Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
        End Set
    End Property

    ''' <summary>
    ''' The panel is hidden first and shown again by the grid builder only when it adds more than
    ''' one row.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ContactListFrom As ContactList, ByVal ContactListTo As ContactList)
        InitializeComponent()
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            ''We need to have a Contact list that has all the Contacts that have a valid address
            Me.ContactListFrom = ContactListFrom
            ''We need to have a Contact list that does not contain any duplicate entries
            Me.ContactListTo = ContactListTo
            Me.pnlActivity.Visible = False
            ' With an empty From list the Start box keeps whatever text it already had.
            If Me.ContactListFrom.Count > 0 Then
                PopulateStartLocation(Me.ContactListFrom.Item(0))
            End If
            PopulatGridExFromContactList()
            PopulateStartLocation()
        Catch ex As Exception
            LogError.Write(ex, "New:ContactListFrom")
        End Try
    End Sub

    ''' <summary>
    ''' The grid is filled from the activity's contacts, and the Start box from the contact returned
    ''' for the activity's AccessorId. A failure is logged and the form is still constructed.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Activity As Act.Framework.Activities.Activity)
        InitializeComponent()
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.Activity = Activity
            PopulatGridExFromActivity()
            PopulateStartLocation()
        Catch ex As Exception
            LogError.Write(ex, "New:ACtivity")
        End Try
    End Sub
    ''' <summary>
    ''' Only the Start box is filled here. If the End box is empty at Load, frmMap_Load takes the
    ''' MapIt branch.
    ''' </summary>
    Public Sub New(ByVal fAddress As String, ByVal fCity As String, ByVal fState As String, ByVal fZip As String, ByVal fCountry As String)
        InitializeComponent()
        Try
            gFAddress = fAddress
            gFCity = fCity
            gFState = fState
            gFZip = fZip
            gFCountry = fCountry

            ' For ("12 Main St", "Springfield", "IL", "62701", "") the box gets "12 Main St
            ' Springfield IL 62701 ", with a trailing space left by the empty country.
            Me.TextBoxCommandStart.TextBox.Text = fAddress & " " & fCity & " " & fState & " " & fZip & " " & fCountry

        Catch ex As Exception
            LogError.Write(ex, "New:Mapit")
        End Try
    End Sub
    ''' <summary>
    ''' Because the End box text always contains four joining spaces, it never equals String.Empty,
    ''' so Load always takes the DriveIt branch for this constructor.
    ''' </summary>
    Public Sub New(ByVal fAddress As String, ByVal fCity As String, ByVal fState As String, ByVal fZip As String, ByVal fCountry As String, _
                   ByVal dAddress As String, ByVal dCity As String, ByVal dState As String, ByVal dZip As String, ByVal dCountry As String)
        InitializeComponent()
        Try
            Me.pnlActivity.Visible = False
            gFAddress = fAddress
            gFCity = fCity
            gFState = fState
            gFZip = fZip
            gFCountry = fCountry
            gDAddress = dAddress
            gDCity = dCity
            gDState = dState
            gDZip = dZip
            gDCountry = dCountry
            Me.TextBoxCommandStart.TextBox.Text = fAddress & " " & fCity & " " & fState & " " & fZip & " " & fCountry
            Me.TextBoxCommandEnd.TextBox.Text = dAddress & " " & dCity & " " & dState & " " & dZip & " " & dCountry

        Catch ex As Exception
            LogError.Write(ex, "New:Driveit")
        End Try
    End Sub

    Private Sub frmMap_Load(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles Me.Load

        ' The 2-argument MapIt ignores both arguments, so passing the Start text twice has no
        ' effect on the query.
        If TextBoxCommandEnd.TextBox.Text = String.Empty Then
            MapIt(Me.TextBoxCommandStart.TextBox.Text, Me.TextBoxCommandStart.TextBox.Text)
            Return
        End If
        ' DriveIt here also ignores its arguments and routes from the Start box through every grid
        ' row to the End box.
        DriveIt(Me.TextBoxCommandStart.TextBox.Text, Me.TextBoxCommandEnd.TextBox.Text)

    End Sub
    ''' <summary>
    ''' When Activity is Nothing this does nothing. A lookup failure is logged and the Start box
    ''' keeps its previous text.
    ''' </summary>
    Private Sub PopulateStartLocation()
        Try
            If Not Activity Is Nothing Then
                Me.TextBoxCommandStart.TextBox.Text = GetContactAddress(Classes.Contacts.GetContactUserbyID(Me.HostFramework, Activity.AccessorId))
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateStartLocation")
        End Try
    End Sub
    ''' <summary>
    ''' A Nothing contact leaves the Start box unchanged.
    ''' </summary>
    Private Sub PopulateStartLocation(ByVal Contact As Act.Framework.Contacts.Contact)
        Try
            If Not Contact Is Nothing Then
                Me.TextBoxCommandStart.TextBox.Text = GetContactAddress(Contact)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateStartLocation:Contact")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the End box from the contact returned for the activity's AccessorActivityId, under the
    ''' same Nothing and error rules as the Start version.
    ''' </summary>
    Private Sub PopulateEndLocation()
        Try
            If Not Activity Is Nothing Then
                Me.TextBoxCommandEnd.TextBox.Text = GetContactAddress(Classes.Contacts.GetContactUserbyID(Me.HostFramework, Activity.AccessorActivityId))
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateEndLocation")
        End Try
    End Sub
    ''' <summary>
    ''' Joins five business-address fields of the contact with single spaces. It returns
    ''' String.Empty for a Nothing contact or when any lookup throws, and logs the throw.
    ''' </summary>
    Private Function GetContactAddress(ByVal Contact As Act.Framework.Contacts.Contact) As String
        Try
            Dim Address1 As String
            Dim City As String
            Dim State As String
            Dim Adderr As String
            Dim Zip As String
            If Contact Is Nothing Then Return String.Empty
            Address1 = String.Empty
            City = String.Empty
            State = String.Empty
            Adderr = String.Empty
            Zip = String.Empty
            ' Fields are located through Classes.Contacts.GetContactFieldDescriptorByANY, using
            ' either a display name or a table.column name.
            Address1 = Classes.Contacts.GetContactFieldDescriptorByANY("Address 1", HostFramework).GetValue(Contact)
            City = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", HostFramework).GetValue(Contact)
            State = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", HostFramework).GetValue(Contact)
            ' Adderr receives the postal code and Zip receives the country name, so the joined
            ' order is street, city, state, postal code, country.
            Adderr = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", HostFramework).GetValue(Contact)
            Zip = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", HostFramework).GetValue(Contact)

            ' Nothing values become empty strings but their separators stay, so a contact with no
            ' city gives "12 Main St  IL 62701 USA" with a double space.
            Return IIf(Address1 Is Nothing, "", Address1) & " " & _
            IIf(City Is Nothing, "", City) & " " & _
            IIf(State Is Nothing, "", State) & " " & _
            IIf(Adderr Is Nothing, "", Adderr) & " " & _
            IIf(Zip Is Nothing, "", Zip)
        Catch ex As Exception
            LogError.Write(ex, "GetContactAddress")
        End Try

        ' Reached only after an exception has been logged.
        Return String.Empty
    End Function
    ''' <summary>
    ''' Rebuilds the grid's DataTable from ContactListTo, one row per contact that passes the user
    ''' filter, and binds it to GridExLocations.
    ''' </summary>
    Private Sub PopulatGridExFromContactList()
        Try

            Dim CurrentContacts As DataTable
            ' ACTContact keeps the Contact object so the routing methods can re-read its address,
            ' and ID lets the reorder handler tell rows apart.
            CurrentContacts = New System.Data.DataTable("UserTable")
            CurrentContacts.Columns.Add("IsUser", GetType(System.Boolean))
            CurrentContacts.Columns.Add("Order", GetType(System.Int32))
            CurrentContacts.Columns.Add("Contact", GetType(System.String))
            CurrentContacts.Columns.Add("Company", GetType(System.String))
            CurrentContacts.Columns.Add("Street", GetType(System.String))
            CurrentContacts.Columns.Add("City", GetType(System.String))
            CurrentContacts.Columns.Add("State", GetType(System.String))
            CurrentContacts.Columns.Add("Zip", GetType(System.String))
            CurrentContacts.Columns.Add("Country", GetType(System.String))
            CurrentContacts.Columns.Add("ACTContact", GetType(Object))
            CurrentContacts.Columns.Add("ID", GetType(Guid))
            Dim isUser As Boolean = False
            Dim aStreet As String = String.Empty
            Dim aCity As String = String.Empty
            Dim aState As String = String.Empty
            Dim aZip As String = String.Empty
            Dim aCountry As String = String.Empty
            ' acount advances only for rows that are actually added, so Order runs 1..n with no
            ' gaps; the MoveUp and MoveDown bounds depend on this.
            Dim acount As Integer = 1
            Dim Contact As Act.Framework.Contacts.Contact
            For Each Contact In Me.ContactListTo
                isUser = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.ISUSER", HostFramework).GetValue(Contact)
                aStreet = Classes.Contacts.GetContactFieldDescriptorByANY("Address 1", HostFramework).GetValue(Contact)
                aCity = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", HostFramework).GetValue(Contact)
                aState = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", HostFramework).GetValue(Contact)
                aZip = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", HostFramework).GetValue(Contact)
                aCountry = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", HostFramework).GetValue(Contact)
                ' User contacts are skipped unless the checkbox is checked. For contacts A (user),
                ' B and C with the box unchecked, B gets Order 1 and C gets Order 2.
                If Not isUser Or Me.CheckBoxCommand1.Checked Then
                    CurrentContacts.Rows.Add(isUser, acount, _
                                             Contact.FullName, Contact.Company, _
                                             aStreet, aCity, aState, aZip, aCountry, _
                                             Contact, Contact.ID)
                    acount += 1
                End If
            Next
            ' Binding a new table discards the previous one, so any earlier reordering is lost.
            Me.GridExLocations.SetDataBinding(CurrentContacts, "")
            ' The panel is shown only when there are two or more stops to reorder.
            If CurrentContacts.Rows.Count > 1 Then
                Me.pnlActivity.Visible = True
            Else
                Me.pnlActivity.Visible = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulatGridExFromContactList")
        End Try
    End Sub
    ''' <summary>
    ''' Works like PopulatGridExFromContactList, but the contacts come from
    ''' Classes.Activities.GetCurrentContacts for the activity's ActivityContacts. Activity must be
    ''' set; if it is not, the resulting exception is logged and the grid is left as it was.
    ''' </summary>
    Private Sub PopulatGridExFromActivity()
        Try

            Dim CurrentContacts As DataTable
            CurrentContacts = New System.Data.DataTable("UserTable")
            CurrentContacts.Columns.Add("IsUser", GetType(System.Boolean))
            CurrentContacts.Columns.Add("Order", GetType(System.Int32))
            CurrentContacts.Columns.Add("Contact", GetType(System.String))
            CurrentContacts.Columns.Add("Company", GetType(System.String))
            CurrentContacts.Columns.Add("Street", GetType(System.String))
            CurrentContacts.Columns.Add("City", GetType(System.String))
            CurrentContacts.Columns.Add("State", GetType(System.String))
            CurrentContacts.Columns.Add("Zip", GetType(System.String))
            CurrentContacts.Columns.Add("Country", GetType(System.String))
            CurrentContacts.Columns.Add("ACTContact", GetType(Object))
            CurrentContacts.Columns.Add("ID", GetType(Guid))
            Dim isUser As Boolean = False
            Dim aStreet As String = String.Empty
            Dim aCity As String = String.Empty
            Dim aState As String = String.Empty
            Dim aZip As String = String.Empty
            Dim aCountry As String = String.Empty
            Dim acount As Integer = 1
            Dim Contact As Act.Framework.Contacts.Contact
            Dim acl As Act.Framework.Contacts.ContactList = Classes.Activities.GetCurrentContacts(Me.HostFramework, Me.Activity.ActivityContacts, False)
            For Each Contact In acl
                isUser = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.ISUSER", HostFramework).GetValue(Contact)
                aStreet = Classes.Contacts.GetContactFieldDescriptorByANY("Address 1", HostFramework).GetValue(Contact)
                aCity = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", HostFramework).GetValue(Contact)
                aState = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", HostFramework).GetValue(Contact)
                aZip = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", HostFramework).GetValue(Contact)
                aCountry = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", HostFramework).GetValue(Contact)
                If Not isUser Or Me.CheckBoxCommand1.Checked Then
                    CurrentContacts.Rows.Add(isUser, acount, _
                                             Contact.FullName, Contact.Company, _
                                             aStreet, aCity, aState, aZip, aCountry, _
                                             Contact, Contact.ID)
                    acount += 1
                End If

            Next
            Me.GridExLocations.SetDataBinding(CurrentContacts, "")
            If CurrentContacts.Rows.Count > 1 Then
                Me.pnlActivity.Visible = True
            Else
                Me.pnlActivity.Visible = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulatGridExFromActivity")
        End Try
    End Sub

    ''' <summary>
    ''' Any toggle rebuilds the grid from its source, which resets Order to the source order.
    ''' </summary>
    Private Sub CheckBoxCommand1_CheckedChanged(ByVal sender As System.Object, _
                                                ByVal e As Janus.Windows.Ribbon.CommandEventArgs) _
                                                Handles CheckBoxCommand1.CheckedChanged
        If Activity Is Nothing Then
            PopulatGridExFromContactList()
        Else
            PopulatGridExFromActivity()
        End If
    End Sub

    ''' <summary>
    ''' Builds a single-place query from address parts. Spaces become "+" and the parts are
    ''' separated by ",+". For example, "12 Main St", "Springfield", "IL", "62701", "" gives
    ''' q=12+Main+St,+Springfield,+IL,+62701.
    ''' </summary>
    Private Function MapIt(ByVal strStreet As String, ByVal strCity As String, _
                           ByVal strState As String, ByVal strZip As String, ByVal strCountry As String)

        Dim b As Boolean = False

        Try
            Dim strAddress, Street, City, State, Zip, Country As String

            Street = String.Empty
            City = String.Empty
            State = String.Empty
            Zip = String.Empty
            Country = String.Empty
            Dim prmAddress As New System.Text.StringBuilder()

            ' VB string equality treats Nothing as equal to String.Empty, so Nothing parts are
            ' skipped just like empty ones.
            If Not (strStreet = String.Empty) Then
                Street = strStreet.Replace(" ", "+")
                prmAddress.Append(Street + ",+")

            End If

            If Not (strCity = String.Empty) Then
                City = strCity.Replace(" ", "+")
                prmAddress.Append(City + ",+")

            End If

            If Not (strState = String.Empty) Then
                State = strState.Replace(" ", "+")
                prmAddress.Append(State + ",+")

            End If
            ' The zip and country are appended without replacing spaces, and the country carries
            ' no trailing separator.
            If Not (strZip = String.Empty) Then
                Zip = strZip.ToString()
                prmAddress.Append(Zip + ",+")

            End If
            If Not (strCountry = String.Empty) Then
                Country = strCountry.ToString()
                prmAddress.Append(Country)

            End If

            strAddress = prmAddress.ToString()
            ' A trailing ",+" remains only when the country is empty; it is cut here.
            If strAddress.EndsWith(",+") Then
                strAddress = strAddress.Substring(0, strAddress.Length - 2)
            End If


            ' "#" and "&" are percent-encoded so that they stay inside q and are not read as a URL
            ' fragment or a parameter separator.
            WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?q={0}", strAddress.Replace("#", "%23").Replace("&", "%26")))
            b = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Unable to Retrieve Map")
            b = False
        End Try

        Return b
    End Function
    ''' <summary>
    ''' Both parameters are ignored. The query starts at the Start box and adds one " to:" stop for
    ''' each grid row, in the order the grid presents its rows.
    ''' </summary>
    Private Function MapIt(ByVal frmaddr As String, ByVal toaddr As String)
        Dim b As Boolean = False

        Try
            Dim strAddress As String = String.Empty
            ' Uri.EscapeDataString percent-encodes spaces, "#", "&" and similar characters, while
            ' the " to:" separators stay literal. For example, a Start box of "1 A St" gives
            ' "from:1%20A%20St".
            strAddress = "from:" & Uri.EscapeDataString(Me.TextBoxCommandStart.TextBox.Text)
            For i As Integer = 0 To (Me.GridExLocations.RowCount - 1)
                ' Each stop is recomputed from the row's ACTContact through GetContactAddress
                ' rather than taken from the grid's Street and City cells. With zero rows the
                ' query is only the "from:" part.
                strAddress &= " to:" & Uri.EscapeDataString(GetContactAddress(Me.GridExLocations.GetRow(i).DataRow.Row.Item("ACTContact")))
            Next

            WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?q={0}", strAddress))
            b = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Unable to Retrieve Map")
            b = False
        End Try

        Return b

    End Function

    ''' <summary>
    ''' Returns True once navigation has been requested. It is called from Load, from the Drive-it
    ''' ribbon command and after every reorder, so the route follows the current row order.
    ''' </summary>
    Private Function DriveIt(ByVal strStart As String, _
                             ByVal strEnd As String) As Boolean
        Try
            Dim strAddress As String = String.Empty
            ' Same query as the 2-argument MapIt, followed by the End box when it is filled.
            ' strStart and strEnd are not read.
            strAddress = "from:" & Uri.EscapeDataString(Me.TextBoxCommandStart.TextBox.Text)
            For i As Integer = 0 To (Me.GridExLocations.RowCount - 1)
                strAddress &= " to:" & Uri.EscapeDataString(GetContactAddress(Me.GridExLocations.GetRow(i).DataRow.Row.Item("ACTContact")))
            Next
            ' With an empty End box the query is identical to the one the 2-argument MapIt builds.
            If Me.TextBoxCommandEnd.TextBox.Text <> String.Empty Then
                strAddress &= " to:" & Uri.EscapeDataString(Me.TextBoxCommandEnd.TextBox.Text)
            End If

            WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?q={0}", strAddress))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Unable to Retrieve Map")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds start and destination strings by the same rules as the 5-part MapIt and requests
    ''' directions with f=d, saddr and daddr; "#" and "&amp;" are not encoded here.
    ''' </summary>
    Private Function DriveIt(ByVal strFStreet As String, _
                           ByVal strFCity As String, _
                           ByVal strFState As String, _
                           ByVal strFZip As String, _
                           ByVal strFCountry As String, _
                           ByVal strDStreet As String, _
                           ByVal strDCity As String, _
                           ByVal strDState As String, _
                           ByVal strDZip As String, _
                           ByVal strDCountry As String)

        Dim b As Boolean = False

        Try


            Dim strFAddress, strDAddress, Street, City, State, Zip, Country As String

            Street = String.Empty
            City = String.Empty
            State = String.Empty
            Zip = String.Empty
            Country = String.Empty
            Dim prmFAddress As New System.Text.StringBuilder()
            Dim prmDAddress As New System.Text.StringBuilder()

            If Not (strFStreet = String.Empty) Then
                Street = strFStreet.Replace(" ", "+")
                prmFAddress.Append(Street + ",+")

            End If

            If Not (strFCity = String.Empty) Then
                City = strFCity.Replace(" ", "+")
                prmFAddress.Append(City + ",+")

            End If

            If Not (strFState = String.Empty) Then
                State = strFState.Replace(" ", "+")
                prmFAddress.Append(State + ",+")

            End If
            If Not (strFZip = String.Empty) Then
                Zip = strFZip.ToString()
                prmFAddress.Append(Zip + ",+")

            End If
            If Not (strFCountry = String.Empty) Then
                Country = strFCountry.ToString()
                prmFAddress.Append(Country)

            End If

            strFAddress = prmFAddress.ToString()
            If strFAddress.EndsWith(",+") Then
                strFAddress = strFAddress.Substring(0, strFAddress.Length - 2)
            End If
            prmFAddress.Remove(0, prmFAddress.Length)

            ' The part locals are reused, but only builder contents reach the URL, so leftover
            ' start values never leak into daddr.
            If Not (strDStreet = String.Empty) Then
                Street = strDStreet.Replace(" ", "+")
                prmDAddress.Append(Street + ",+")

            End If

            If Not (strDCity = String.Empty) Then
                City = strDCity.Replace(" ", "+")
                prmDAddress.Append(City + ",+")

            End If

            If Not (strDState = String.Empty) Then
                State = strDState.Replace(" ", "+")
                prmDAddress.Append(State + ",+")

            End If
            If Not (strDZip = String.Empty) Then
                Zip = strDZip.ToString()
                prmDAddress.Append(Zip + ",+")

            End If
            If Not (strDCountry = String.Empty) Then
                Country = strDCountry.ToString()
                prmDAddress.Append(Country)

            End If

            strDAddress = prmDAddress.ToString()
            If strDAddress.EndsWith(",+") Then
                strDAddress = strDAddress.Substring(0, strDAddress.Length - 2)
            End If
            ' For example, start parts "12 Main St", "Springfield" and a destination of "5 Oak
            ' Ave", "Dover" give saddr=12+Main+St,+Springfield&daddr=5+Oak+Ave,+Dover.
            WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?f=d&saddr={0}&daddr={1}", strFAddress, strDAddress))

            b = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Unable to Retrieve Map")
            b = False
        End Try

        Return b
    End Function

    ''' <summary>
    ''' Lets the user load a local file into the browser; a failure is logged.
    ''' </summary>
    Private Sub OpenFile()
        Try
            ''Set the title of open file dialog
            Dim ofd As OpenFileDialog = New OpenFileDialog()
            ofd.Filter = "HTML Files (*.htm)|*.htm|HTML Files (*.html)|*.html|TextFiles(*.txt)|*.txt|" & _
            "Gif Files (*.gif)|*.gif|JPEG Files (*.jpg)|*.jpg;*.jpeg|PNG Files (*.png)|*.png|" & _
            "Art Files (*.art)|*.art|AU Fles (*.au)|*.au|AIFF Files (*.aif|*.aiff|" & _
            "XBM Files (*.xbm)|*.xbm|All Files (*.*)|*.*"
            ofd.Title = "Open File"
            ' The dialog result is not checked. Cancelling leaves FileName empty, which compares
            ' equal to Nothing, so the navigation below is skipped.
            ofd.ShowDialog()

            ''Load the file in web browser when filename is not empty
            If ofd.FileName > Nothing Then
                WebBrowser1.Navigate(ofd.FileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenFile")
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches ribbon commands by key, and unknown keys fall through to the empty Case Else. The
    ''' MapIt and DriveIt calls here ignore their arguments.
    ''' </summary>
    Private Sub Ribbon1_CommandClick(ByVal sender As System.Object, _
                                     ByVal e As Janus.Windows.Ribbon.CommandEventArgs) _
                                     Handles Ribbon1.CommandClick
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
                ' Map-it routes from the Start box through the grid rows without the End box,
                ' whereas Drive-it also appends the End box.
                MapIt(Me.TextBoxCommandStart.TextBox.Text, Me.TextBoxCommandEnd.TextBox.Text)

            Case rbnClose.Key
                Me.Close()
            Case Else

        End Select


    End Sub
    ''' <summary>
    ''' Acts on the grid's current row, which is the one whose column button was clicked.
    ''' </summary>
    Private Sub GridEXLocations_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridExLocations.ColumnButtonClick
        ' The clicked row's ID lets the swap search skip this row when it looks for the other row
        ' holding the target Order.
        Dim _id As Guid = Me.GridExLocations.GetRow.DataRow("ID")
        Try
            Select Case e.Column.Key.ToUpper
                Case "MapIt".ToUpper
                    ' A DBNull field in the row is passed as an empty string.
                    MapIt(Me.GridExLocations.GetRow.DataRow("Street").ToString(), Me.GridExLocations.GetRow.DataRow("City").ToString(), Me.GridExLocations.GetRow.DataRow("State").ToString(), Me.GridExLocations.GetRow.DataRow("Zip").ToString(), Me.GridExLocations.GetRow.DataRow("Country").ToString())
                ' The DriveIt column button has no action.
                Case "DriveIt".ToUpper

                Case "MoveDown".ToUpper
                    ' Swaps Order with the next row. With orders 1, 2, 3, clicking the row with
                    ' Order 2 gives it 3, and the row that had 3 drops to 2.
                    Dim newIndex As Integer = Me.GridExLocations.GetRow.DataRow("order") + 1
                    ' Since Order runs 1..RowCount, the last row cannot move down, but the route
                    ' is still redrawn.
                    If newIndex <= Me.GridExLocations.RowCount Then
                        ' The grid row is cast to DataRowView to reach the underlying DataRow for
                        ' writing.
                        CType(Me.GridExLocations.GetRow.DataRow, DataRowView).Row.Item("order") = newIndex
                        ' Orders are unique, so at most one other row holds newIndex; the loop
                        ' stops after adjusting it.
                        For Each row As DataRow In CType(Me.GridExLocations.DataSource, DataTable).Rows
                            If row.Item("order") = newIndex And Not row.Item("ID").ToString = _id.ToString Then
                                row.Item("order") -= 1
                                Exit For
                            End If
                        Next
                    End If
                    ' The grid is re-read from the table, and DriveIt rebuilds the route from the
                    ' Start box, the grid rows and the End box; its arguments are ignored.
                    Me.GridExLocations.Refetch()
                    Me.GridExLocations.Refresh()
                    DriveIt("", "")
                Case "MoveUp".ToUpper
                    ' Mirror of MoveDown. The newIndex > 0 check keeps the row with Order 1 in
                    ' place.
                    Dim newIndex As Integer = Me.GridExLocations.GetRow.DataRow("order") - 1
                    If newIndex > 0 Then
                        CType(Me.GridExLocations.GetRow.DataRow, DataRowView).Row.Item("order") = newIndex
                        For Each row As DataRow In CType(Me.GridExLocations.DataSource, DataTable).Rows
                            If row.Item("order") = newIndex And Not row.Item("ID").ToString = _id.ToString Then
                                row.Item("order") += 1
                                Exit For
                            End If
                        Next
                    End If
                    Me.GridExLocations.Refetch()
                    Me.GridExLocations.Refresh()
                    DriveIt("", "")
                Case Else

            End Select
        Catch ex As Exception
            ' Errors are logged with an empty context string.
            LogError.Write(ex, "")
        End Try
    End Sub
End Class
