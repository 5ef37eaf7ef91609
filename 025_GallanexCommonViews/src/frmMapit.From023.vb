Imports Act.UI
Imports Act.Framework

' 023's constructor of the map window that maps (MapItDefault) or drives to the contacts at once; the radius
' lookup (usrNavLookupRadius) opens it so. 025's form has the steps it calls.
Partial Public Class frmMapit

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ContactListFrom As Act.Framework.Contacts.ContactList, ByVal ContactListTo As Act.Framework.Contacts.ContactList, ByVal MapItDefault As Boolean)
        MyBase.New()
        InitializeComponent()
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.ContactListFrom = ContactListFrom
            Me.ContactListTo = ContactListTo


            ' The field descriptors must be resolved before the grid is filled, because the fill
            ' loop reads every address part through them.
            fldStreet = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_LINE1", Me.HostFramework)
            fldCIty = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_CITY", Me.HostFramework)
            fldState = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_STATE", Me.HostFramework)
            fldSPsotCode = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_POSTALCODE", Me.HostFramework)
            fldCountry = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.BUSINESS_COUNTRYNAME", Me.HostFramework)
            fldIsUser = Classes.Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.ISUSER", Me.HostFramework)
            pnlActivity.Visible = False

            ' Guarded because indexing an empty list at 0 would throw. With no From contact the
            ' start text box stays empty.
            If ContactListFrom.Count > 0 Then
                PopulateStartLocation(ContactListFrom(0))

            End If
            PopulatGridExFromContactList()
            ' In this path Activity is Nothing, so this overload changes nothing and the start
            ' address from the first ContactListFrom contact is kept.
            PopulateStartLocation()

            'see if the form was called from dashboard or from the activity to determine the call to driveit or mapit
            If MapItDefault Then
                MapIt(TextBoxCommandStart.TextBox.Text, TextBoxCommandEnd.TextBox.Text)
            Else
                DriveIt(TextBoxCommandStart.TextBox.Text, TextBoxCommandEnd.TextBox.Text)
            End If
        Catch ex As Exception
            ' Construction failures are logged and the form is still created with whatever was set
            ' before the error.
            Utilities.LogError.Write(ex, "New:ContactListFrom")
        End Try
    End Sub

End Class
