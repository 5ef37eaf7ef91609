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

    Private Shared Function Run(ByVal Job As String, Optional ByVal Data As String = Nothing) As String()
        If Data Is Nothing Then Data = Host.SampleCopy()
        File.WriteAllText(Data, File.ReadAllText(Data).Replace("</ActDatabase>", "<Preference><Key>General/DefaultWordProcessor</Key><Value>ACT</Value></Preference></ActDatabase>"))
        Return DomainHand.Run(Of PrintHand, String())(Data, Sub(Hand) Hand.Arm(Job), Function(Hand) Hand.Noted.ToArray())
    End Function

    ''' <summary>Modify on an ACT! template opens it in the editor, its field showing the field's name.</summary>
    <Fact>
    Public Sub ModifyOpensTheTemplateInTheEditor()
        Assert.Equal({"Template Editor - Letter.TPL:Dear <Contact>,"}, Run("UiBtnModify"))
    End Sub

    ''' <summary>
    ''' Create merges the template with the record's contact; the document opens in the editor with its name. Attached to
    ''' the contact (the dialog's Attach is on by default), it is recorded as one history of that contact.
    ''' </summary>
    <Fact>
    Public Sub CreateOpensTheMergedDocumentInTheEditor()
        Dim Data As String = Host.SampleCopy()
        Assert.Equal({"Document Editor - Letter.WPA:Dear Alex Reed,"}, Run("btnCreate", Data))
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(Data, "Alex Reed", "")
        Dim Histories As Act.Framework.Histories.HistoryList = Framework.Histories.GetHistories(Nothing, Framework.Contacts.GetMyRecord())
        Assert.Equal(1, Histories.Count)
        Assert.EndsWith("Letter.WPA", Histories(0).Regarding)
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain: once logged on (the trial's nag closed), the plug-in goes into the
''' Demo mode as in LicensedHand, its contact list shows with a row selected and its Documents command opens the print
''' dialog; the first time, a template is put in the folder the dialog lists and the dialog is closed; the second time,
''' the template is chosen and the job's button pressed. Each editor window is noted (title and text) and closed.
''' </summary>
Public Class PrintHand
    Inherits DomainHand

    Public Noted As New List(Of String)
    Private Job As String

    Public Overloads Sub Arm(ByVal Job As String)
        Me.Job = Job
        ' after the logon, Mono's lack of a printer (see the README)
        Answer = DialogResult.OK
        Arm()
    End Sub

    Protected Overrides Sub OnWindow(ByVal F As Form, ByVal Name As String)
        If TypeOf F Is Gallanex.Common.DocEngine.frmMain AndAlso F.Tag Is Nothing Then
            F.Tag = "seen"
            F.BeginInvoke(New Action(Sub()
                                         Noted.Add(F.Text & ":" & Host.Find(F, "TextControl1").Text.TrimEnd())
                                         F.Close()
                                     End Sub))
        Else
            MyBase.OnWindow(F, Name)
        End If
    End Sub

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        Host.Pump(1500)
        FindPlugin(App, "Demo")
        Invoke("AddMenus")
        Invoke("AddhandlersToolkit")
        Switch(Value("Preferences"), Value("Preferences").CurrentDatabaseName & ".MasterSwitch.Act.UI.IContactListView")
        App.UIContactManager.ShowListView()
        Host.Pump(300)
        Dim View As Control = Host.Find(App, "usrViewContactList")
        CType(Host.Find(View, "usrGridExGeneric"), Gallanex.Common.Views.usrGridExGeneric).GridEX.Row = 0
        Dim Documents As ToolStripItem = Items(View).First(Function(I) I.Name = "mnuDocuments")
        Host.OnWindows("frmDialogPrintEntity", New Action(Of Form)(AddressOf AddTemplate), "frmDialogPrintEntity", New Action(Of Form)(AddressOf Press))
        Documents.PerformClick()
        Documents.PerformClick()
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
