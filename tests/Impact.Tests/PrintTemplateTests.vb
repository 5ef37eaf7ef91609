Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' A record's Print (the Documents command of the plug-in's contact list, behind the licence check as in
''' LicensedViewsTests) with the ACT! word processor as the user's default: the print dialog lists the ACT! templates;
''' Modify opens the chosen one in the document engine's editor, Create merges it with the record's contact into a
''' document that opens in the editor.
''' </summary>
Public Class PrintTemplateTests

    Private Shared Function Run(ByVal Job As String) As String()
        Dim Data As String = Host.SampleCopy()
        File.WriteAllText(Data, File.ReadAllText(Data).Replace("</ActDatabase>", "<Preference><Key>General/DefaultWordProcessor</Key><Value>ACT</Value></Preference></ActDatabase>"))
        Dim Domain As AppDomain = AppDomain.CreateDomain("ActHost", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim Hand As PrintHand = CType(Domain.CreateInstanceAndUnwrap(GetType(PrintHand).Assembly.FullName, GetType(PrintHand).FullName), PrintHand)
            Hand.Arm(Job)
            Dim Program As New Threading.Thread(Sub() Domain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ActHost.exe"), {Data, "Alex Reed"}))
            Program.SetApartmentState(Threading.ApartmentState.STA)
            Program.Start()
            Assert.True(Program.Join(90000), "the host did not close")
            Assert.Null(Hand.Failure)
            Return Hand.Noted.ToArray()
        Finally
            AppDomain.Unload(Domain)
        End Try
    End Function

    ''' <summary>Modify on an ACT! template opens it in the editor, its field showing the field's name.</summary>
    <Fact>
    Public Sub ModifyOpensTheTemplateInTheEditor()
        Assert.Equal({"Template Editor - Letter.TPL:Dear <Contact>,"}, Run("UiBtnModify"))
    End Sub

    ''' <summary>Create merges the template with the record's contact; the document opens in the editor with its name.</summary>
    <Fact>
    Public Sub CreateOpensTheMergedDocumentInTheEditor()
        Assert.Equal({"Document Editor - Letter.WPA:Dear Alex Reed,"}, Run("btnCreate"))
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain: once logged on (the trial's nag closed), the plug-in goes into the
''' Demo mode as in LicensedHand, its contact list shows with a row selected and its Documents command opens the print
''' dialog; the first time, a template is put in the folder the dialog lists and the dialog is closed; the second time,
''' the template is chosen and the job's button pressed. Each editor window is noted (title and text) and closed.
''' </summary>
Public Class PrintHand
    Inherits MarshalByRefObject

    Public Failure As String
    Public Noted As New List(Of String)
    Private Job As String
    Private Started As Boolean

    Public Sub Arm(ByVal Job As String)
        Me.Job = Job
        Dim Worker As New Threading.Thread(AddressOf Watch) With {.IsBackground = True}
        Worker.Start()
    End Sub

    Private Sub Watch()
        Dim Until As Date = Now.AddSeconds(80)
        While Now < Until
            Threading.Thread.Sleep(200)
            Try
                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not F.Visible Then Continue For
                    Dim Name As String = F.GetType().FullName
                    If Name.Contains("frmNagRegistration") Then
                        F.BeginInvoke(New Action(Sub() Host.CloseNag(F)))
                    ElseIf Name.Contains("MessageBox") Then
                        ' before the logon the trial's questions (No); after it, Mono's lack of a printer (see the README)
                        F.BeginInvoke(New Action(Sub() F.DialogResult = If(Started, DialogResult.OK, DialogResult.No)))
                    ElseIf Not Started AndAlso (Name.Contains("frmAiError") OrElse Name.Contains("frmNag")) Then
                        F.BeginInvoke(New Action(AddressOf F.Close))
                    ElseIf TypeOf F Is Gallanex.Common.DocEngine.frmMain AndAlso F.Tag Is Nothing Then
                        F.Tag = "seen"
                        F.BeginInvoke(New Action(Sub()
                                                     Noted.Add(F.Text & ":" & Host.Find(F, "TextControl1").Text.TrimEnd())
                                                     F.Close()
                                                 End Sub))
                    ElseIf TypeOf F Is Act.UI.ActApplication AndAlso Not Started AndAlso F.IsHandleCreated AndAlso CType(F, Act.UI.ActApplication).CurrentView IsNot Nothing Then
                        Started = True
                        F.BeginInvoke(New Action(Sub() Use(CType(F, Act.UI.ActApplication))))
                    End If
                Next
            Catch ex As InvalidOperationException
                ' the forms changed while they were read: the next round reads them again
            End Try
        End While
    End Sub

    Private Sub Use(ByVal App As Act.UI.ActApplication)
        Dim Preferences As Gallanex.Common.Classes.Preferences_Impact = Nothing
        Dim Key As String = Nothing, Was As String = Nothing
        Try
            Host.Pump(1500)
            Dim Logon As [Delegate] = CType(GetType(Act.UI.ActApplication).GetField("AfterLogon", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(App), [Delegate])
            Dim Plugin As Object = Logon.GetInvocationList().Select(Function(D) D.Target).First(Function(O) TypeOf O Is Gallanex.UI.Impact.ImpactforACT)
            Dim Member = Function(N As String) Plugin.GetType().GetMember(N, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic).First()
            Dim Mode As FieldInfo = CType(Member("ProductMode"), FieldInfo)
            Mode.SetValue(Plugin, [Enum].Parse(Mode.FieldType, "Demo"))
            CType(Member("AddMenus"), MethodInfo).Invoke(Plugin, Nothing)
            CType(Member("AddhandlersToolkit"), MethodInfo).Invoke(Plugin, Nothing)
            Preferences = CType(CType(Member("Preferences"), FieldInfo).GetValue(Plugin), Gallanex.Common.Classes.Preferences_Impact)
            Key = Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IContactListView"
            Was = CStr(Preferences.GetValue(Key))
            Preferences.SetValue(Key, "TRUE")
            App.UIContactManager.ShowListView()
            Host.Pump(300)
            Dim View As Control = Host.Find(App, "usrViewContactList")
            CType(Host.Find(View, "usrGridExGeneric"), Gallanex.Common.Views.usrGridExGeneric).GridEX.Row = 0
            Dim Documents As ToolStripItem = Items(View).First(Function(I) I.Name = "mnuDocuments")
            Host.OnWindows("frmDialogPrintEntity", New Action(Of Form)(AddressOf AddTemplate), "frmDialogPrintEntity", New Action(Of Form)(AddressOf Press))
            Documents.PerformClick()
            Documents.PerformClick()
        Catch ex As Exception
            Failure = ex.ToString()
        Finally
            If Key IsNot Nothing Then Preferences.SetValue(Key, Was)
        End Try
        App.BeginInvoke(New Action(AddressOf App.Close))
    End Sub

    ''' <summary>The items of the tool bars (and of their menus) in the control.</summary>
    Private Shared Function Items(ByVal C As Control) As IEnumerable(Of ToolStripItem)
        Dim Flat As Func(Of ToolStripItemCollection, IEnumerable(Of ToolStripItem)) = Nothing
        Flat = Function(L) L.Cast(Of ToolStripItem)().SelectMany(Function(I) {I}.Concat(If(TypeOf I Is ToolStripDropDownItem, Flat(CType(I, ToolStripDropDownItem).DropDownItems), Enumerable.Empty(Of ToolStripItem)())))
        Return C.Controls.Cast(Of Control)().SelectMany(Function(K) If(TypeOf K Is ToolStrip, Flat(CType(K, ToolStrip).Items), Items(K)))
    End Function

    ''' <summary>An ACT! template with the contact's name field, in the dialog's template folder (as its Modify reads it).</summary>
    Private Sub AddTemplate(ByVal F As Form)
        Dim Field = Function(N As String) F.GetType().GetField(N, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F)
        Dim Preferences As Object = Field("Preferences")
        Dim Folder As String = If(Preferences.SharedPreferences, Field("PreferencesEntity").PreferenceFolderShared, Preferences.PreferenceFolderLocal(CObj(F).EntityName))
        File.WriteAllText(Folder & "Letter.TPL", "<TXTextControl><Rtf>{\rtf1 Dear &lt;Contact&gt;,}</Rtf><TextField Name=""[ACTFIELD]TBL_CONTACT.FULLNAME"" Start=""5"" Length=""9"" Editable=""True"" Deleteable=""True"" /></TXTextControl>")
        F.Close()
    End Sub

    ''' <summary>The template chosen, the job's button pressed; the dialog closed after.</summary>
    Private Sub Press(ByVal F As Form)
        Try
            Dim List As ListBox = CType(Host.Find(F, "lstTemplates"), ListBox)
            List.SelectedIndex = List.FindStringExact("Letter.TPL")
            CType(Host.Find(F, Job), Button).PerformClick()
        Catch ex As Exception
            Failure = ex.ToString()
        End Try
        If F.Visible Then F.Close()
    End Sub

End Class
