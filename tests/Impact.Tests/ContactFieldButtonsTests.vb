Imports System.Collections
Imports System.IO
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
        Dim Domain As AppDomain = AppDomain.CreateDomain("ActHost", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim Hand As DetailHand = CType(Domain.CreateInstanceAndUnwrap(GetType(DetailHand).Assembly.FullName, GetType(DetailHand).FullName), DetailHand)
            Hand.Arm()
            Dim Program As New Threading.Thread(Sub() Domain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ActHost.exe"), {Host.SampleCopy(), "Alex Reed"}))
            Program.SetApartmentState(Threading.ApartmentState.STA)
            Program.Start()
            Assert.True(Program.Join(90000), "the host did not close")
            Assert.Null(Hand.Failure)
            Assert.Equal(Act.Framework.Database.FieldDataType.Phone, Hand.PhoneFieldType)
            Assert.Equal(Hand.PhoneField, Hand.PhoneControlField)
            Assert.Equal(Hand.CurrentContact, Hand.DialContact)
            Assert.Equal(Act.Framework.Database.FieldDataType.Email, Hand.EmailFieldType)
            Assert.True(Hand.TemplatesSeen, "Edit Templates... opened no templates window")
        Finally
            AppDomain.Unload(Domain)
        End Try
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain. Once the host is logged on (its trial nag closed), it goes behind
''' the licence check: the plug-in joins its view handlers as its licensed start does, and its preferences switch
''' the phone and e-mail buttons on; the e-mail templates list is read as empty. It shows the contact detail view,
''' presses the buttons, picks from their menus and notes the windows that open; then it closes the host.
''' </summary>
Public Class DetailHand
    Inherits MarshalByRefObject

    Public PhoneField, PhoneControlField, DialContact, CurrentContact, Failure As String
    Public PhoneFieldType, EmailFieldType As Act.Framework.Database.FieldDataType
    Public TemplatesSeen As Boolean
    Private Started As Boolean

    Public Sub Arm()
        Dim Worker As New Threading.Thread(AddressOf Watch) With {.IsBackground = True}
        Worker.Start()
    End Sub

    Private Sub Watch()
        Dim Until As Date = Now.AddSeconds(80)
        While Now < Until
            Threading.Thread.Sleep(200)
            Try
                Dim App As Act.UI.ActApplication = Nothing
                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not F.Visible Then Continue For
                    If F.GetType().FullName.Contains("frmNagRegistration") Then
                        F.BeginInvoke(New Action(Sub() Host.CloseNag(F)))
                    ElseIf F.GetType().FullName.Contains("frmAiError") Then
                        ' the AI plug-in's report of the view shown again (it reads the former view's splitter)
                        F.BeginInvoke(New Action(AddressOf F.Close))
                    ElseIf F.GetType().FullName.Contains("MessageBox") Then
                        F.BeginInvoke(New Action(Sub() F.DialogResult = DialogResult.No))
                    ElseIf TypeOf F Is Act.UI.ActApplication Then
                        App = CType(F, Act.UI.ActApplication)
                    End If
                Next
                ' The logon ends with the contact detail view.
                If Not Started AndAlso App IsNot Nothing AndAlso App.IsHandleCreated AndAlso App.CurrentView IsNot Nothing Then
                    Started = True
                    App.BeginInvoke(New Action(Sub() Use(App)))
                End If
            Catch ex As InvalidOperationException
                ' the forms changed while they were read: the next round reads them again
            End Try
        End While
    End Sub

    Private Sub Use(ByVal App As Act.UI.ActApplication)
        Try
            Dim Logon As [Delegate] = CType(GetType(Act.UI.ActApplication).GetField("AfterLogon", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(App), [Delegate])
            Dim Plugin As Object = Logon.GetInvocationList().Select(Function(D) D.Target).First(Function(T) TypeOf T Is Gallanex.UI.Impact.ImpactforACT)
            Dim Preferences As Gallanex.Common.Classes.Preferences_Impact = CType(GetType(Gallanex.UI.Impact.ImpactforACT).GetField("Preferences", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), Gallanex.Common.Classes.Preferences_Impact)
            Dim Was() As String = {CStr(Preferences.GetValue("PhoneButtonSwitch")), CStr(Preferences.GetValue("EmailButtonSwitch"))}
            Preferences.SetValue("PhoneButtonSwitch", "TRUE")
            Preferences.SetValue("EmailButtonSwitch", "TRUE")
            Try
                Dim Templates As New System.Data.DataTable("EmailTemplates")
                For Each Column As String In {"Guid", "EmailTemplateTitle", "EmailTemplateLocation", "EmailTemplateType"}
                    Templates.Columns.Add(Column)
                Next
                Gallanex.UI.Impact.ImpactforACT.oDSEmailTemplates.Tables.Add(Templates)
                Plugin.GetType().GetMethod("AddhandlersToolkit", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Plugin, Nothing)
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
            Finally
                Preferences.SetValue("PhoneButtonSwitch", Was(0))
                Preferences.SetValue("EmailButtonSwitch", Was(1))
            End Try
        Catch ex As Exception
            Failure = ex.ToString()
        End Try
        App.BeginInvoke(New Action(AddressOf App.Close))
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
