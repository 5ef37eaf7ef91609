' Shows contact addresses on Google Maps inside an embedded web browser, either as one map search
' or as a driving route through several stops. Four constructors choose the source of the
' addresses: two contact lists, an activity, one address, or a start and an end address. The two
' contact-based constructors resolve business address fields and fill the stops grid, and the
' constructors fill the start box and, for the last one, the end box. The Load handler then
' navigates again based on the end box and gDriveItDefault, so the text boxes and the grid are the
' shared state that MapIt and DriveIt read. Ribbon commands and the grid's row buttons call the
' same methods to redraw after the user edits the boxes or reorders stops.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities

Public Class frmMapit

    ''' <summary>
    ''' HostFramework is passed to the field lookups and address helpers below; the address-only
    ''' constructors leave both host fields unset.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' ContactListFrom supplies the start contact, and only its first entry is read; ContactListTo
    ''' supplies the stops shown in the grid. The activity constructor leaves both unset, which is
    ''' how the Show Users handler tells the two sources apart.
    ''' </summary>
    Private _ContactListFrom As ContactList
    Private _ContactListTo As ContactList
    ''' <summary>
    ''' Set only by the activity constructor; PopulateStartLocation and PopulateEndLocation change
    ''' nothing while it is Nothing.
    ''' </summary>
    Private _Activity As Activity
    ''' <summary>
    ''' Start address parts kept by the two address-only constructors, which also join them into the
    ''' start box.
    ''' </summary>
    Private gFAddress As String
    Private gFCity As String
    Private gFState As String
    Private gFZip As String
    Private gFCountry As String

    ''' <summary>
    ''' Destination parts kept by the ten-argument constructor alongside the end box text.
    ''' </summary>
    Private gDAddress As String
    Private gDCity As String
    Private gDState As String
    Private gDZip As String
    Private gDCountry As String
    ''' <summary>
    ''' Descriptors for the business address and IsUser fields, resolved by table column name in the
    ''' two contact-based constructors. The grid builders read each contact's values through them,
    ''' so they must be set before either PopulatGridEx method runs.
    ''' </summary>
    Private fldStreet As ContactFieldDescriptor
    Private fldCIty As ContactFieldDescriptor
    Private fldState As ContactFieldDescriptor
    Private fldSPsotCode As ContactFieldDescriptor
    Private fldCountry As ContactFieldDescriptor
    Private fldIsUser As ContactFieldDescriptor
    ''' <summary>
    ''' Set only when the contact-list constructor takes the route path; it makes Load draw a route
    ''' again instead of a single map even though the end box is empty.
    ''' </summary>
    Private gDriveItDefault As Boolean

    Private Property ContactListFrom() As ContactList
        Get
            Return Me._ContactListFrom
        End Get
        Set(ByVal value As ContactList)
            Me._ContactListFrom = value
        End Set
    End Property
    Private Property ContactListTo() As ContactList
        Get
            Return Me._ContactListTo
        End Get
        Set(ByVal value As ContactList)
            Me._ContactListTo = value
        End Set
    End Property
    Private Property Activity() As Activity
        Get
            Return Me._Activity
        End Get
        Set(ByVal value As Activity)
            Me._Activity = value
        End Set
    End Property

    ''' <summary>
    ''' The stops panel is hidden first, then the start box is filled from the first From contact,
    ''' the grid is built from the To list, and either a map or a route is drawn. Any failure is
    ''' logged and the form still opens with whatever had been filled.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ContactListFrom As Act.Framework.Contacts.ContactList, ByVal ContactListTo As Act.Framework.Contacts.ContactList, ByVal MapItDefault As Boolean)
        MyBase.New()
        InitializeComponent()
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.ContactListFrom = ContactListFrom
            Me.ContactListTo = ContactListTo


            fldStreet = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_LINE1", Me.HostFramework)
            fldCIty = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", Me.HostFramework)
            fldState = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", Me.HostFramework)
            fldSPsotCode = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", Me.HostFramework)
            fldCountry = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", Me.HostFramework)
            fldIsUser = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.ISUSER", Me.HostFramework)
            ' Hidden up front; PopulatGridExFromContactList shows it again when at least two stops
            ' are listed.
            pnlActivity.Visible = False

            ' An empty From list leaves the start box blank, so DriveIt then begins its query with
            ' a bare "from:".
            If ContactListFrom.Count > 0 Then
                PopulateStartLocation(ContactListFrom(0))

            End If
            PopulatGridExFromContactList()
            ' No Activity is set in this constructor, so this overload writes nothing and the
            ' start box keeps the From contact's address.
            PopulateStartLocation()

            'see if the form was called from dashboard or from the activity to determine the call to driveit or mapit
            If MapItDefault Then
                ' Load runs after this and navigates again. With MapIt chosen, the end box stays
                ' empty, so Load repeats MapIt; otherwise gDriveItDefault makes it repeat DriveIt.
                MapIt(TextBoxCommandStart.TextBox.Text, TextBoxCommandEnd.TextBox.Text)
            Else
                gDriveItDefault = True
                DriveIt(TextBoxCommandStart.TextBox.Text, TextBoxCommandEnd.TextBox.Text)
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "New:ContactListFrom")
        End Try
    End Sub
    ''' <summary>
    ''' The stops grid lists the activity's contacts, and the start box holds the address of the
    ''' contact found from Activity.AccessorId. No navigation happens here; Load draws a single map
    ''' because the end box stays empty.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Activity As Activity)
        MyBase.New()
        InitializeComponent()

        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.Activity = Activity
            ' These must be resolved before PopulatGridExFromActivity, which reads every contact
            ' through them.
            fldStreet = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_LINE1", Me.HostFramework)
            fldCIty = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", Me.HostFramework)
            fldState = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", Me.HostFramework)
            fldSPsotCode = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", Me.HostFramework)
            fldCountry = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", Me.HostFramework)
            fldIsUser = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.ISUSER", Me.HostFramework)


            ' Also sets the stops panel visibility from the row count, since this constructor does
            ' not hide the panel first.
            PopulatGridExFromActivity()


            PopulateStartLocation()


        Catch ex As Exception
            Utilities.LogError.Write(ex, "New:ACtivity")
        End Try
    End Sub
    ''' <summary>
    ''' Joins the five parts with spaces into the start box and leaves the end box empty, so Load
    ''' shows a map search rather than a route. Example: "1 Main St", "Springfield", "IL", "62701",
    ''' "USA" become "1 Main St Springfield IL 62701 USA".
    ''' </summary>
    Public Sub New(ByVal fAddress As String, ByVal fCity As String, ByVal fState As String, ByVal fZip As String, ByVal fCountry As String)
        MyBase.New()

        InitializeComponent()
        Try
            gFAddress = fAddress
            gFCity = fCity
            gFState = fState
            gFZip = fZip
            gFCountry = fCountry
            ' Empty parts still add their separating space, so a blank state gives two spaces
            ' between city and zip.
            Me.TextBoxCommandStart.TextBox.Text = fAddress & " " + fCity + " " + fState + " " + fZip + " " + fCountry


        Catch ex As Exception
            Utilities.LogError.Write(ex, "New:Mapit")
        End Try
    End Sub
    ''' <summary>
    ''' Both boxes are filled, so Load finds the end box non-empty and calls DriveIt. DriveIt
    ''' appends the end box text as the destination when the grid has no rows.
    ''' </summary>
    Public Sub New(ByVal fAddress As String, ByVal fCity As String, ByVal fState As String, ByVal fZip As String, ByVal fCountry As String, ByVal dAddress As String, ByVal dCity As String, ByVal dState As String, ByVal dZip As String, ByVal dCountry As String)

        'this new routine is used to do the draw the driveit map for the start and end address
        MyBase.New()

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
            Me.TextBoxCommandStart.TextBox.Text = fAddress & " " + fCity + " " + fState + " " + fZip + " " + fCountry
            Me.TextBoxCommandEnd.TextBox.Text = dAddress & " " + dCity + " " + dState + " " + dZip + " " + dCountry

        Catch ex As Exception

            Utilities.LogError.Write(ex, "New:Driveit")

        End Try
    End Sub



    ''' <summary>
    ''' Runs after whichever constructor built the form. A single map is shown only when there is no
    ''' end address and the route default is off, and MapIt then gets the start text for both
    ''' arguments. Every other case draws a route from the start box.
    ''' </summary>
    Private Sub frmMap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If TextBoxCommandEnd.TextBox.Text = String.Empty AndAlso Not gDriveItDefault Then
            MapIt(Me.TextBoxCommandStart.TextBox.Text, Me.TextBoxCommandStart.TextBox.Text)
        Else
            DriveIt(Me.TextBoxCommandStart.TextBox.Text, Me.TextBoxCommandEnd.TextBox.Text)

        End If

    End Sub
    ''' <summary>
    ''' The start is the address of the contact returned for Activity.AccessorId; without an
    ''' activity the box is left unchanged. Errors from the lookups are logged and the box keeps its
    ''' old text.
    ''' </summary>
    Private Sub PopulateStartLocation()
        '<Note> when a populatelocation without any parameters means is it either start or driveit direciton
        '       DriveIt take a start and end address to MapIt takes just endaddress, so we call populate
        Try

            If Me.Activity IsNot Nothing Then
                TextBoxCommandStart.TextBox.Text = Classes.GeoCode.GetContactAddress(Classes.Contacts.GetContactUserbyID(HostFramework, Activity.AccessorId), HostFramework)

            End If


        Catch ex As Exception
            Utilities.LogError.Write(ex, "PopulateStartLocation")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the given contact's address into the start box; a Nothing contact leaves the box
    ''' unchanged.
    ''' </summary>
    Private Sub PopulateStartLocation(ByVal Contact As Contact)
        '<Note> when a populatelocation without any parameters means is it either start or driveit direciton
        '       DriveIt take a start and end address to MapIt takes just endaddress, so we call populate
        Try

            If Contact IsNot Nothing Then
                TextBoxCommandStart.TextBox.Text = Classes.GeoCode.GetContactAddress(Contact, HostFramework)

            End If


        Catch ex As Exception
            Utilities.LogError.Write(ex, "PopulateStartLocation:Contact")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the parameterless start lookup, but uses Activity.AccessorActivityId and fills the
    ''' end box.
    ''' </summary>
    Private Sub PopulateEndLocation()
        Try
            If Me.Activity IsNot Nothing Then

                TextBoxCommandEnd.TextBox.Text = Classes.GeoCode.GetContactAddress(Classes.Contacts.GetContactUserbyID(HostFramework, Activity.AccessorActivityId), HostFramework)
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "PopulateEndLocation")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the stops table from ContactListTo and rebinds the grid, numbering kept rows 1, 2,
    ''' 3 in list order in the Order column. A contact flagged IsUser is dropped unless the Show
    ''' Users check box is ticked. For example, three contacts with one user and the box clear give
    ''' two rows with orders 1 and 2. The stops panel appears only for two or more rows.
    ''' </summary>
    Private Sub PopulatGridExFromContactList()
        Dim objUserTable As DataTable
        Try
            objUserTable = New DataTable("UserTable")

            ' The column order here must match the object array passed to Rows.Add below, which
            ' fills the columns by position.
            objUserTable.Columns.Add("IsUser", GetType(Boolean))

            objUserTable.Columns.Add("Order", GetType(Integer))
            objUserTable.Columns.Add("Contact", GetType(String))
            objUserTable.Columns.Add("Company", GetType(String))
            objUserTable.Columns.Add("Street", GetType(String))
            objUserTable.Columns.Add("City", GetType(String))
            objUserTable.Columns.Add("State", GetType(String))
            objUserTable.Columns.Add("Zip", GetType(String))
            objUserTable.Columns.Add("Country", GetType(String))



            ' The contact object itself is stored so that MapIt and DriveIt can resolve its
            ' address later. The ID column lets the reorder buttons tell rows apart.
            objUserTable.Columns.Add("ACTContact", GetType(Object))
            objUserTable.Columns.Add("ID", GetType(Guid))

            Dim Contact1 As Contact

            Dim IsUser As Boolean = False
            Dim Street As String = String.Empty
            Dim City As String = String.Empty
            Dim State As String = String.Empty
            Dim Zip As String = String.Empty
            Dim Country As String = String.Empty
            Dim intOrder As Integer = 1
            For Each Contact1 In Me.ContactListTo


                ' Assigning these values to Boolean and String relies on implicit conversion. Any
                ' failure ends the whole build in the Catch, so the grid keeps its previous
                ' binding.
                IsUser = fldIsUser.GetValue(Contact1)
                Street = fldStreet.GetValue(Contact1)
                City = fldCIty.GetValue(Contact1)
                State = fldState.GetValue(Contact1)
                Zip = fldSPsotCode.GetValue(Contact1)
                Country = fldCountry.GetValue(Contact1)

                If Not IsUser Or CheckBoxCommand1.Checked Then
                    objUserTable.Rows.Add(New Object() {IsUser, intOrder, Contact1.FullName, Contact1.Company, Street, City, State, Zip, Country, Contact1, Contact1.ID})
                    ' Incremented only for kept rows, so the orders stay consecutive with no gaps
                    ' where users were skipped.
                    intOrder += 1
                End If

            Next
            ' Binding a fresh table each time replaces any order changes made with the move
            ' buttons.
            Me.GridExLocations.SetDataBinding(objUserTable, "")

            ' A single stop leaves nothing to reorder, so the panel stays hidden.
            If objUserTable.Rows.Count > 1 Then
                pnlActivity.Visible = True
            Else
                pnlActivity.Visible = False
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "PopulatGridExFromContactList")
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same table layout, user filter and numbering as PopulatGridExFromContactList, but
    ''' takes the contacts from the activity's ActivityContacts through
    ''' Classes.Activities.GetCurrentContacts.
    ''' </summary>
    Private Sub PopulatGridExFromActivity()
        Dim objUserTable As DataTable
        Try
            objUserTable = New DataTable("UserTable")

            objUserTable.Columns.Add("IsUser", GetType(Boolean))

            objUserTable.Columns.Add("Order", GetType(Integer))
            objUserTable.Columns.Add("Contact", GetType(String))
            objUserTable.Columns.Add("Company", GetType(String))
            objUserTable.Columns.Add("Street", GetType(String))
            objUserTable.Columns.Add("City", GetType(String))
            objUserTable.Columns.Add("State", GetType(String))
            objUserTable.Columns.Add("Zip", GetType(String))
            objUserTable.Columns.Add("Country", GetType(String))



            objUserTable.Columns.Add("ACTContact", GetType(Object))
            objUserTable.Columns.Add("ID", GetType(Guid))

            Dim Contact1 As Contact
            Dim ContactList As ContactList


            Dim IsUser As Boolean = False
            Dim Street As String = String.Empty
            Dim City As String = String.Empty
            Dim State As String = String.Empty
            Dim Zip As String = String.Empty
            Dim Country As String = String.Empty

            ' Requires Activity to be set. The callers are the activity constructor and the Show
            ' Users handler, and the handler checks Activity first.
            ContactList = Classes.Activities.GetCurrentContacts(Me.HostApplication, Me.HostFramework, Me.Activity.ActivityContacts, False)
            Dim intOrder As Integer = 1


            For Each Contact1 In ContactList


                IsUser = fldIsUser.GetValue(Contact1)
                Street = fldStreet.GetValue(Contact1)
                City = fldCIty.GetValue(Contact1)
                State = fldState.GetValue(Contact1)
                Zip = fldSPsotCode.GetValue(Contact1)
                Country = fldCountry.GetValue(Contact1)

                If Not IsUser Or CheckBoxCommand1.Checked Then
                    objUserTable.Rows.Add(New Object() {IsUser, intOrder, Contact1.FullName, Contact1.Company, Street, City, State, Zip, Country, Contact1, Contact1.ID})
                    intOrder += 1
                End If

            Next
            Me.GridExLocations.SetDataBinding(objUserTable, "")

            If objUserTable.Rows.Count > 1 Then
                pnlActivity.Visible = True
            Else
                pnlActivity.Visible = False
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "PopulatGridExFromActivity")
        End Try
    End Sub

    ''' <summary>
    ''' The grid is rebuilt so the Show Users filter is applied to the activity's or contact list's contacts.
    ''' </summary>
    Private Sub CheckBoxCommand1_CheckedChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles CheckBoxCommand1.CheckedChanged

        ' Activity is tested first because only the activity constructor sets it, and only the
        ' contact-list constructor sets ContactListTo. Address-only forms have neither, so their
        ' grid is left unchanged.
        If Me.Activity IsNot Nothing Then
            PopulatGridExFromActivity()
        ElseIf Me.ContactListTo IsNot Nothing Then
            PopulatGridExFromContactList()
        End If
    End Sub

    ''' <summary>
    ''' Builds a Google Maps search for one address from its parts; the grid's MapIt row button uses
    ''' it. Non-empty parts are joined with ",+", and spaces in street, city and state become "+".
    ''' Example: street "1 Main St", city "Springfield", zip "62701", with state and country empty,
    ''' gives "1+Main+St,+Springfield,+62701,+", which is trimmed to
    ''' "1+Main+St,+Springfield,+62701". Errors show a message box and return False.
    ''' </summary>
    Private Function MapIt(ByVal strStreet As String, ByVal strCity As String, ByVal strState As String, ByVal strZip As String, ByVal strCountry As String) As Boolean
        Try

            Dim MapAddress As String
            Dim MapCity As String
            Dim MapState As String
            Dim MapZip As String
            Dim MapCountry As String
            Dim sbAddress As New System.Text.StringBuilder()

            MapAddress = String.Empty
            MapCity = String.Empty
            MapState = String.Empty
            MapZip = String.Empty
            MapCountry = String.Empty


            If strStreet <> String.Empty Then
                MapAddress = strStreet.Replace(" ", "+")
                sbAddress.Append(MapAddress + ",+")
            End If

            If strCity <> String.Empty Then
                MapCity = strCity.Replace(" ", "+")
                sbAddress.Append(MapCity + ",+")
            End If

            If strState <> String.Empty Then
                MapState = strState.Replace(" ", "+")
                sbAddress.Append(MapState + ",+")
            End If

            If strZip <> String.Empty Then
                ' Zip and country are appended as given, so any spaces in them stay as spaces.
                MapZip = strZip.ToString()
                sbAddress.Append(MapZip + ",+")
            End If

            If strCountry <> String.Empty Then
                MapCountry = strCountry.ToString()
                sbAddress.Append(MapCountry)
            End If

            Dim url As String = sbAddress.ToString()

            ' A trailing separator is left only when the country is missing, since country is the
            ' one part appended without ",+".
            If url.EndsWith(",+") Then
                url = url.Substring(0, url.Length - 2)
            End If
            ' "#" and "&" are escaped so the browser does not read them as a fragment marker or as
            ' the start of a new query parameter.
            WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?q={0}", url.Replace("#", "%23").Replace("&", "%26")))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Unable to Retrieve Map")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows one map search covering every stop in the grid, or the start text alone when the grid
    ''' yields nothing; toaddr is not read. Example: rows A and B give " to:A to:B", and an empty
    ''' grid sends frmaddr.
    ''' </summary>
    Private Function MapIt(ByVal frmaddr As String, ByVal toaddr As String) As Boolean
        Try
            ' The stops grid is hidden in this single-map view. DriveIt shows it again when the grid has rows.
            Me.pnlActivity.Visible = False
            Dim str As String = String.Empty
            For i = 0 To Me.GridExLocations.RowCount - 1
                ' Each stop's address is resolved from the contact object stored in the ACTContact
                ' column, not from the grid's Street and City text.
                str = str & " " & "to:" & Classes.GeoCode.GetContactAddress(Me.GridExLocations.GetRow(i).DataRow.Row.Item("ACTContact"), Me.HostFramework)
            Next
            If str = String.Empty Then str = frmaddr

            WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?output=classic&q={0}", str.Replace("#", "%23").Replace("&", "%26")))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Unable to Retrieve Map")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a multi-stop route query: "from:" the start box, then "to:" for each grid row in the
    ''' grid's row order. strStart is not read, because the start always comes from the text box, so
    ''' the reorder buttons can pass empty strings. Example: start X with rows A and B gives "from:X
    ''' to:A to:B"; no rows with end Y gives "from:X to:Y"; no rows and no end gives just "from:X".
    ''' </summary>
    Private Function DriveIt(ByVal strStart As String, ByVal strEnd As String) As Boolean
        Try
            ' Shows the stops panel whenever there is at least one row, whereas the grid builders
            ' need two.
            Me.pnlActivity.Visible = Me.GridExLocations.RowCount > 0
            Dim str As String = String.Empty
            str = "from:" & Me.TextBoxCommandStart.TextBox.Text
            For i = 0 To Me.GridExLocations.RowCount - 1
                str = str & " " & "to:" & Classes.GeoCode.GetContactAddress(Me.GridExLocations.GetRow(i).DataRow.Row.Item("ACTContact"), Me.HostFramework)
            Next
            ' strEnd is used only when the grid is empty, so with stops listed the end box has no
            ' effect.
            If Me.GridExLocations.RowCount = 0 AndAlso strEnd <> String.Empty Then str = str & " " & "to:" & strEnd

            WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?output=classic&q={0}", str.Replace("#", "%23").Replace("&", "%26")))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Unable to Retrieve Map")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Draws a two-address route with the saddr and daddr parameters. Each address is built the
    ''' same way as in the five-part MapIt, and one StringBuilder and the MapF variables are reused
    ''' for the destination. Example: start street "1 Main St" in city "Springfield" to destination
    ''' city "Chicago" gives saddr=1+Main+St,+Springfield and daddr=Chicago.
    ''' </summary>
    Private Function DriveIt(ByVal strFStreet As String, ByVal strFCity As String, ByVal strFState As String, ByVal strFZip As String, ByVal strFCountry As String, ByVal strDStreet As String, ByVal strDCity As String, ByVal strDState As String, ByVal strDZip As String, ByVal strDCountry As String) As Boolean
        Try

            Dim MapFAddress As String
            Dim MapFCity As String
            Dim MapFState As String
            Dim MapFZip As String
            Dim MapFCountry As String
            Dim sbFAddress As New System.Text.StringBuilder()

            MapFAddress = String.Empty
            MapFCity = String.Empty
            MapFState = String.Empty
            MapFZip = String.Empty
            MapFCountry = String.Empty

            If strFStreet <> String.Empty Then
                MapFAddress = strFStreet.Replace(" ", "+")
                sbFAddress.Append(MapFAddress + ",+")
            End If

            If strFCity <> String.Empty Then
                MapFCity = strFCity.Replace(" ", "+")
                sbFAddress.Append(MapFCity + ",+")
            End If

            If strFState <> String.Empty Then
                MapFState = strFState.Replace(" ", "+")
                sbFAddress.Append(MapFState + ",+")
            End If

            If strFZip <> String.Empty Then
                MapFZip = strFZip.ToString()
                sbFAddress.Append(MapFZip + ",+")
            End If

            If strFCountry <> String.Empty Then
                MapFCountry = strFCountry.ToString()
                sbFAddress.Append(MapFCountry)
            End If

            Dim urlF As String = sbFAddress.ToString()

            If urlF.EndsWith(",+") Then
                urlF = urlF.Substring(0, urlF.Length - 2)
            End If

            'create D address info
            sbFAddress.Remove(0, sbFAddress.Length)

            If strDStreet <> String.Empty Then
                MapFAddress = strDStreet.Replace(" ", "+")
                sbFAddress.Append(MapFAddress + ",+")
            End If

            If strDCity <> String.Empty Then
                MapFCity = strDCity.Replace(" ", "+")
                sbFAddress.Append(MapFCity + ",+")
            End If

            If strDState <> String.Empty Then
                MapFState = strDState.Replace(" ", "+")
                sbFAddress.Append(MapFState + ",+")
            End If

            If strDZip <> String.Empty Then
                MapFZip = strDZip.ToString()
                sbFAddress.Append(MapFZip + ",+")
            End If

            If strDCountry <> String.Empty Then
                MapFCountry = strDCountry.ToString()
                sbFAddress.Append(MapFCountry)
            End If

            Dim urlD As String = sbFAddress.ToString()

            If urlD.EndsWith(",+") Then
                urlD = urlD.Substring(0, urlD.Length - 2)
            End If
            WebBrowser1.Navigate(String.Format("http://maps.google.com/maps?f=d&saddr={0}&daddr={1}", urlF, urlD))

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Unable to Retrieve Map")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lets the user load a local file into the browser in place of the map. The chosen file name
    ''' decides whether to navigate, not the dialog result. A cancelled dialog leaves FileName
    ''' empty, and Visual Basic compares Nothing as an empty string, so the test passes only when a
    ''' file was picked.
    ''' </summary>
    Private Sub OpenFile()
        Try
            Dim dlgOpen As New OpenFileDialog()
            dlgOpen.Filter = "HTML Files (*.htm)|*.htm|HTML Files (*.html)|*.html|" & "TextFiles(*.txt)|*.txt|Gif Files (*.gif)|*.gif|" & "JPEG Files (*.jpg)|*.jpg;*.jpeg|PNG Files (*.png)|*.png|" & "Art Files (*.art)|*.art|AU Fles (*.au)|*.au|" & "AIFF Files (*.aif)|*.aif;*.aiff|XBM Files (*.xbm)|*.xbm|All Files (*.*)|*.*"
            dlgOpen.Title = "Open File"
            dlgOpen.ShowDialog()

            If dlgOpen.FileName > Nothing Then
                WebBrowser1.Navigate(dlgOpen.FileName)
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "OpenFile")
        End Try

    End Sub
    ''' <summary>
    ''' Routes ribbon commands by key. File and print commands go to the browser's own dialogs,
    ''' Drive It and Map It redraw from the current text boxes, and unknown keys do nothing.
    ''' </summary>
    Private Sub Ribbon1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles Ribbon1.CommandClick
        Select Case e.Command.Key
            Case rbnSave.Key
                WebBrowser1.ShowSaveAsDialog()
                Exit Select
            Case rbnOpen.Key
                OpenFile()
                Exit Select
            Case rbnPrint.Key
                WebBrowser1.ShowPrintDialog()
                Exit Select
            Case rbnPageSetup.Key
                WebBrowser1.ShowPageSetupDialog()
                Exit Select
            Case rbnDriveit.Key
                ' After the user edits the start box, this sends the new text, since DriveIt reads
                ' the box itself.
                DriveIt(Me.TextBoxCommandStart.TextBox.Text, Me.TextBoxCommandEnd.TextBox.Text)
                Exit Select

            Case rbnMapIt.Key
                ' MapIt ignores the end box and maps the grid's stops, falling back to the start
                ' text only when the grid yields nothing.
                MapIt(Me.TextBoxCommandStart.TextBox.Text, Me.TextBoxCommandEnd.TextBox.Text)
                Exit Select

            Case rbnClose.Key
                Me.Close()
                Exit Select
            Case Else

                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Handles the per-row buttons in the stops grid for the current row. Keys are compared in
    ''' upper case, so the case of a column key does not matter. MapIt maps that row's address,
    ''' DriveIt does nothing, and MoveDown and MoveUp swap the row's Order with its neighbour and
    ''' then redraw the route.
    ''' </summary>
    Private Sub GridEXLocations_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridExLocations.ColumnButtonClick
        ' Read before the Try; it is used to skip the moved row itself while searching for the row
        ' to swap with.
        Dim contactID As Guid = CType(Me.GridExLocations.GetRow.DataRow.Item("ID"), Guid)
        Try
            Select Case e.Column.Key.ToUpper

                Case "MapIt".ToUpper

                    Me.MapIt(Me.GridExLocations.GetRow.DataRow.Item("Street").ToString(), Me.GridExLocations.GetRow.DataRow.Item("City").ToString(), Me.GridExLocations.GetRow.DataRow.Item("State").ToString(), Me.GridExLocations.GetRow.DataRow.Item("Zip").ToString(), Me.GridExLocations.GetRow.DataRow.Item("Country").ToString())
                    Exit Select
                Case "DriveIt".ToUpper

                    Exit Select

                Case "MoveDown".ToUpper
                    Dim orderNumber As Integer

                    ' "order" finds the "Order" column because DataTable column lookup falls back
                    ' to a case-insensitive match.
                    orderNumber = Me.GridExLocations.GetRow.DataRow.Item("order") + 1

                    ' Example: with orders 1, 2 and 3, moving row 2 down gives 3, which is within
                    ' RowCount, so row 2 becomes 3 and the row that held 3 becomes 2. Moving row 3
                    ' down gives 4, so no order changes.
                    If orderNumber <= Me.GridExLocations.RowCount Then
                        Dim tb As DataRowView = Me.GridExLocations.GetRow.DataRow
                        tb.Row.Item("order") = orderNumber
                        'reset the  other order row to the correct number
                        Dim DRow As DataRow
                        For Each DRow In CType(Me.GridExLocations.DataSource, DataTable).Rows
                            If CType(DRow.Item("order"), Integer) = orderNumber And DRow.Item("ID").ToString <> contactID.ToString() Then
                                DRow.Item("order") = CType(DRow.Item("order"), Integer) - 1
                                ' The builders number rows consecutively, so only one other row
                                ' can hold the target order, and the loop stops at the first
                                ' match.
                                Exit For
                            End If

                        Next
                    End If
                    ' The grid is refetched and refreshed after the table edit. DriveIt then
                    ' rebuilds the route from the grid's rows, with the start box as the origin.
                    Me.GridExLocations.Refetch()
                    Me.GridExLocations.Refresh()
                    Me.DriveIt("", "")
                    Exit Select

                Case "MoveUp".ToUpper
                    Dim orderNumber As Integer

                    ' Example: moving row 2 up gives 1, so row 2 becomes 1 and the former row 1
                    ' becomes 2. At row 1 the target is 0, the check fails, and the orders stay as
                    ' they are.
                    orderNumber = Me.GridExLocations.GetRow.DataRow.Item("order") - 1

                    If orderNumber > 0 Then
                        Dim tb As DataRowView = Me.GridExLocations.GetRow.DataRow

                        tb.Row.Item("order") = orderNumber
                        'reset the  other order row to the correct number
                        Dim DRow As DataRow
                        For Each DRow In CType(Me.GridExLocations.DataSource, DataTable).Rows
                            If CType(DRow.Item("order"), Integer) = orderNumber And DRow.Item("ID").ToString <> contactID.ToString() Then
                                DRow.Item("order") = CType(DRow.Item("order"), Integer) + 1
                                Exit For
                            End If

                        Next
                    End If
                    Me.GridExLocations.Refetch()
                    Me.GridExLocations.Refresh()
                    Me.DriveIt("", "")
                    Exit Select

            End Select
        Catch ex As Exception
            ' Errors from any row button are logged with an empty location tag.
            Utilities.LogError.Write(ex, "")
        End Try

    End Sub
End Class
