Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.UI.PBX

''' <summary>DymoAct's label window and the PBX plug-in's 3CX client.</summary>
Public Class DymoPbxTests

    Private Shared ReadOnly Nag() As Object = {"frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No}

    ''' <summary>
    ''' Build Map on Lee Carter's label, its map file already there (the label window made it): the map file
    ''' keeps its rows (it read the file into the map already loaded and wrote both back, doubling it each time).
    ''' </summary>
    <Fact>
    Public Sub BuildMapKeepsTheMapFileRows()
        Dim Before As Integer = -1
        Dim After As Integer = -1
        Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(DymoAct.GallanexDymo), Host.SampleCopy())
            Host.Pump(1500)
            App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetContacts().Cast(Of Act.Framework.Contacts.Contact).Single(Function(C) C.FullName = "Lee Carter"))
            Host.OnWindows("MessageBox", DialogResult.OK,
                           "frmDymo", New Action(Of Form)(Sub(F)
                                                              Dim MapFile As String = CStr(GetType(DymoAct.frmDymo).GetField("MapFileName", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F))
                                                              Before = MapRows(MapFile)
                                                              CType(Host.Find(F, "btnMap"), Button).PerformClick()
                                                              After = MapRows(MapFile)
                                                              CType(Host.Find(F, "btnClose"), Button).PerformClick()
                                                          End Sub),
                           "frmMap", New Action(Of Form)(Sub(F) CType(Host.Find(F, "btnCancel"), Button).PerformClick()))
            CType(App.Controls("Contact Detail Toolbar"), ToolStrip).Items("act-ui://com.act/application/menu/tools/DYMOREPORT").PerformClick()
        End Using
        Assert.True(Before > 0)
        Assert.Equal(Before, After)
    End Sub

    Private Shared Function MapRows(ByVal MapFile As String) As Integer
        Dim Map As New DataSet
        Map.ReadXml(MapFile)
        Return Map.Tables(0).Rows.Count
    End Function

    ''' <summary>
    ''' Print from the contact list with Lee Carter and Pat Nguyen tagged, the options' note turned on: each of them
    ''' gets the note (they all went to the list's current contact).
    ''' </summary>
    <Fact>
    Public Sub ListPrintNotesGoToEachPrintedContact()
        Dim Options As Func(Of Gallanex.Common.Classes.Preferences_Impact) = Function() New Gallanex.Common.Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", "", "")
        Dim Data As String = Host.SampleCopy()
        Dim Current As Guid
        Host.OnWindows(Nag)
        Try
            Using App As Act.UI.ActApplication = Host.Start(GetType(DymoAct.GallanexDymo), Data)
                Host.Pump(1500)
                App.UIContactManager.ShowListView()
                Dim List As Act.Framework.Contacts.ContactList = App.ApplicationState.CurrentContactList
                For Each C As Act.Framework.Contacts.Contact In List
                    If C.FullName = "Lee Carter" OrElse C.FullName = "Pat Nguyen" Then List.TaggedItems.Add(C)
                Next
                Current = App.ApplicationState.CurrentContact.ID
                ' The label window's list box stays empty here (the stand-in's contact list is no IList: an error box), then
                ' it finds no DYMO printer.
                Host.OnWindows("MessageBox", DialogResult.OK, "MessageBox", DialogResult.OK,
                               "frmDymo", New Action(Of Form)(Sub(F)
                                                                  CType(Host.Find(F, "btnPreferences"), Button).PerformClick()
                                                                  CType(Host.Find(F, "btnPrint"), Button).PerformClick()
                                                              End Sub),
                               "frmOptions", New Action(Of Form)(Sub(F)
                                                                     CType(Host.Find(F, "cboHistoryResult"), ComboBox).SelectedItem = "Call Completed"
                                                                     CType(Host.Find(F, "chkPostCreateNote"), CheckBox).Checked = True
                                                                     Host.Find(F, "txtNoteNote").Text = "DYMO label mailed"
                                                                     CType(Host.Find(F, "btnSave"), Button).PerformClick()
                                                                 End Sub))
                CType(App.Controls("Contact List Toolbar"), ToolStrip).Items("act-ui://com.act/application/menu/tools/DYMOREPORTLIST").PerformClick()
            End Using
        Finally
            ' The note turned off again for the other DymoAct tests.
            Options().SetValue("Dymo.PostAction.CreateNote", "FALSE")
        End Try
        Dim Fw As New Act.Framework.ActFramework
        Fw.LogOn(Data, "Alex Reed", "")
        For Each C As Act.Framework.Contacts.Contact In Fw.Contacts.GetContacts()
            Dim Mailed As Integer = Fw.Notes.GetNotes(Nothing, C).Cast(Of Act.Framework.Notes.Note).Count(Function(N) N.NoteText = "DYMO label mailed")
            If C.FullName = "Lee Carter" OrElse C.FullName = "Pat Nguyen" Then
                Assert.NotEqual(Current, C.ID)
                Assert.Equal(1, Mailed)
            Else
                Assert.Equal(0, Mailed)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A 3CX server that takes the client's credentials only in a Basic header answers the first token request (the
    ''' credentials in the body) 401 and the next one with a token: the client keeps it and is not locked out (it was,
    ''' so its socket loop and every look-up of a ringing call stopped, though it had its token).
    ''' </summary>
    <Fact>
    Public Sub TokenGivenForBasicHeaderAfterA401LeavesClientUnlocked()
        Dim Probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Dim Server As String = "http://127.0.0.1:" & CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
        Using Pbx As New HttpListener
            Pbx.Prefixes.Add(Server & "/")
            Pbx.Start()
            Task.Run(Sub()
                         While Pbx.IsListening
                             Dim Ctx As HttpListenerContext
                             Try
                                 Ctx = Pbx.GetContext()
                             Catch
                                 Exit While
                             End Try
                             Dim Basic As Boolean = If(Ctx.Request.Headers("Authorization"), "").StartsWith("Basic ")
                             Ctx.Response.StatusCode = If(Basic, 200, 401)
                             Dim Bytes As Byte() = Encoding.UTF8.GetBytes(If(Basic, "{""access_token"":""t-1"",""expires_in"":3600}", "{""error"":""invalid_client""}"))
                             Ctx.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
                             Ctx.Response.Close()
                         End While
                     End Sub)
            Dim Client As New ThreeCxClient(Server, "act", "test-secret")
            Try
                Assert.Equal("t-1", Client.GetBearerTokenAsync().Result)
                Assert.False(Client.IsAuthLockedOut)
                Assert.Equal("t-1", Client.GetBearerTokenAsync().Result)
            Finally
                Client.StopAsync().Wait()
                Pbx.Stop()
            End Try
        End Using
    End Sub

End Class
