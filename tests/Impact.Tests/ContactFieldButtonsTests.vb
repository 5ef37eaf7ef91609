Imports System.Collections
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The phone and e-mail buttons ImpactforACT joins beside the contact detail view's field controls, as the host's
''' start joins the plug-in (ActHost.exe in an application domain of its own, as in ImpactTests).
''' </summary>
Public Class ContactFieldButtonsTests

    ''' <summary>
    ''' Behind the licence check, with the buttons switched on: the phone button beside the contact's phone field opens,
    ''' through its menu's Record History..., the dial window for the current contact; the e-mail button's Edit
    ''' Templates... opens the templates window.
    ''' </summary>
    <Fact>
    Public Sub PhoneAndEmailButtonsOpenTheirWindows()
        Dim Noted As Object() = DomainHand.Run(Of DetailHand, Object())(Host.SampleCopy(), Sub(Hand) Hand.Arm(), Function(Hand) {Hand.PhoneFieldType, Hand.PhoneField, Hand.PhoneControlField, Hand.CurrentContact, Hand.DialContact, Hand.EmailFieldType, Hand.TemplatesSeen})
        Assert.Equal(Act.Framework.Database.FieldDataType.Phone, Noted(0))
        Assert.Equal(Noted(1), Noted(2))
        Assert.Equal(Noted(3), Noted(4))
        Assert.Equal(Act.Framework.Database.FieldDataType.Email, Noted(5))
        Assert.True(CBool(Noted(6)), "Edit Templates... opened no templates window")
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain. Once the host is logged on (its trial nag closed), it goes behind
''' the licence check: the plug-in joins its view handlers as its licensed start does, and its preferences switch
''' the phone and e-mail buttons on; the e-mail templates list is read as empty. It shows the contact detail view,
''' presses the buttons, picks from their menus and notes the windows that open; then it closes the host.
''' </summary>
Public Class DetailHand
    Inherits DomainHand

    Public PhoneField, PhoneControlField, DialContact, CurrentContact As String
    Public PhoneFieldType, EmailFieldType As Act.Framework.Database.FieldDataType
    Public TemplatesSeen As Boolean

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        FindPlugin(App)
        Switch(Value("Preferences"), "PhoneButtonSwitch")
        Switch(Value("Preferences"), "EmailButtonSwitch")
        NoEmailTemplates()
        Invoke("AddhandlersToolkit")
        App.UIContactManager.ShowDetailView()

        Dim Buttons As List(Of Control) = Controls(App.CurrentView).Where(Function(C) TypeOf C Is Button AndAlso C.Name.StartsWith("UiBtnGallanex")).ToList()
        Dim Phone As Control = Buttons.First(Function(B) B.Name.StartsWith("UiBtnGallanexPhone"))
        PhoneField = CStr(Phone.Tag)
        PhoneFieldType = App.ActFramework.Contacts.GetContactFieldDescriptor(PhoneField).ACTFieldType
        ' The field control the button sits beside: its right edge.
        Dim Beside As Control = Phone.Parent.GetChildAtPoint(New Drawing.Point(Phone.Left - 4, Phone.Top + Phone.Height \ 2))
        PhoneControlField = CStr(CObj(Beside).FieldName)
        Press(Phone, "Record History...")
        Dim Dial As Gallanex.UI.Impact.frmPhoneDial = Application.OpenForms.OfType(Of Gallanex.UI.Impact.frmPhoneDial)().Single()
        DialContact = Dial.Controls.Find("txtAttachedTo", True).Single().Text
        CurrentContact = Dial.AttachedToText(App.ApplicationState.CurrentContact)
        Dial.Close()

        Dim Email As Control = Buttons.First(Function(B) B.Name.StartsWith("UiBtnGallanexEmail"))
        EmailFieldType = App.ActFramework.Contacts.GetContactFieldDescriptor(CStr(Email.Tag)).ACTFieldType
        Press(Email, "Edit Templates...")
    End Sub

    Private Shared Function Controls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(C) {C}.Concat(Controls(C)))
    End Function

    ''' <summary>
    ''' Presses a button (its menu opens where it is pressed) and picks an item of the menu; a templates window the
    ''' item opens is seen and closed.
    ''' </summary>
    Private Sub Press(ByVal Button As Control, ByVal Item As String)
        Dim Hand As New Timer With {.Interval = 200}
        AddHandler Hand.Tick, Sub()
                                  For Each Popup As Control In MenuWindows()
                                      Dim Menu As Menu = CType(Popup.GetType().GetField("menu", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Popup), Menu)
                                      Popup.Hide()
                                      Menu.MenuItems.Cast(Of MenuItem)().First(Function(M) M.Text = Item).PerformClick()
                                  Next
                              End Sub
        ' A window the item opens modally runs inside the menu hand's tick: a second hand closes it.
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.OfType(Of Gallanex.UI.Impact.frmEmailTemplates)().ToList()
                                        TemplatesSeen = True
                                        F.Close()
                                    Next
                                End Sub
        Hand.Start()
        Closer.Start()
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Button, {New MouseEventArgs(MouseButtons.Left, 1, 4, 4, 0)})
        Host.Pump(600)
        Hand.Stop()
        Closer.Stop()
    End Sub

    ''' <summary>The menus open on the screen: Mono's pop-up windows (its window table holds them).</summary>
    Private Shared Function MenuWindows() As List(Of Control)
        Dim Windows As Hashtable = CType(GetType(Control).Assembly.GetType("System.Windows.Forms.Hwnd").GetField("windows", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), Hashtable)
        SyncLock Windows
            Return Windows.Keys.Cast(Of IntPtr)().Select(Function(H) Control.FromHandle(H)).Where(Function(C) C IsNot Nothing AndAlso C.Visible AndAlso C.GetType().Name = "PopUpWindow").ToList()
        End SyncLock
    End Function

End Class
