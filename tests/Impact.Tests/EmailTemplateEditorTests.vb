Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The e-mail templates window (the one the e-mail button's Edit Templates... opens, see ContactFieldButtonsTests) with
''' the ACT! word processor as the user's default: New makes a template from the blank one and opens it in the
''' document engine's editor frmMain, as the host's start joins the plug-ins (ActHost.exe in a domain of its own).
''' </summary>
Public Class EmailTemplateEditorTests

    Private Shared Function Run(ByVal Job As String) As String()
        Dim Data As String = Host.SampleCopy()
        ' The user's default word processor: ACT!'s (a preference of the database).
        File.WriteAllText(Data, File.ReadAllText(Data).Replace("</ActDatabase>", "<Preference><Key>General/DefaultWordProcessor</Key><Value>ACT</Value></Preference></ActDatabase>"))
        ' The blank template New copies, where the installer puts it for the user (the test host is no ACT! folder).
        Dim Blank As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Gallanex Impact V4", "Gallanex.Templates", "BlankTemplates", "_Blank.TPL")
        Directory.CreateDirectory(Path.GetDirectoryName(Blank))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins", "Gallanex Computing", "BlankTemplates", "_BLANK.TPL"), Blank, True)
        Return DomainHand.Run(Of TemplateHand, String())(Data, Sub(Hand) Hand.Arm(Job, Path.Combine(Path.GetDirectoryName(Data), "Welcome.TPL")), Function(Hand) Hand.Editors.Concat({"made:" & Hand.TemplateMade}).ToArray())
    End Function

    ''' <summary>New, a file name given: the template is made and the editor opens over it, empty.</summary>
    <Fact>
    Public Sub NewOpensTheEditorOverTheNewTemplate()
        Assert.Equal({"Template Editor - Welcome.TPL:", "made:True"}, Run("new"))
    End Sub

    ''' <summary>
    ''' Text typed in the new template and saved (File › Save) is there when the editor opens on the template again
    ''' (as the window's Edit opens it: MergeDocuments.TemplateOpenWithVerb).
    ''' </summary>
    <Fact>
    Public Sub TextSavedInTheTemplateIsThereWhenItOpensAgain()
        Assert.Equal({"Template Editor - Welcome.TPL:", "Template Editor - Welcome.TPL:Dear customer,", "made:True"}, Run("save"))
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain: once logged on (the trial's nag closed), it opens the e-mail
''' templates window and presses New; it names the template in the save dialog, notes each editor window (its title
''' and text), types and saves where the job says, and answers the message boxes with OK.
''' </summary>
Public Class TemplateHand
    Inherits DomainHand

    Public Editors As New List(Of String)
    Public TemplateMade As Boolean
    Private Job, Template As String
    Private Named As Boolean

    Public Overloads Sub Arm(ByVal Job As String, ByVal Template As String)
        Me.Job = Job
        Me.Template = Template
        ' after the logon, Mono's lack of a printer, which the editor's page setup reports (see the README)
        Answer = DialogResult.OK
        Arm()
    End Sub

    Protected Overrides Sub OnWindow(ByVal F As Form, ByVal Name As String)
        If Name.Contains("frmError") Then
            Editors.Add("error: " & Host.Find(F, "lblMessage1").Text)
            F.BeginInvoke(New Action(AddressOf F.Close))
        ElseIf Name.Contains("DialogForm") AndAlso Not Named Then
            Named = True
            F.BeginInvoke(New Action(Sub() SaveAs(F)))
        ElseIf TypeOf F Is Gallanex.Common.DocEngine.frmMain AndAlso F.Tag Is Nothing Then
            F.Tag = "seen"
            F.BeginInvoke(New Action(Sub() Edit(F)))
        Else
            MyBase.OnWindow(F, Name)
        End If
    End Sub

    ''' <summary>The save dialog (Mono's): the template's name typed, Save pressed.</summary>
    Private Sub SaveAs(ByVal F As Form)
        Dim Dialog As Object = F.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F)
        Dim Field = Function(N As String) GetType(FileDialog).GetField(N, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Dialog)
        CType(Field("fileNameComboBox"), ComboBox).Text = Template
        CType(Field("openSaveButton"), Button).PerformClick()
    End Sub

    ''' <summary>The editor: its title and text noted; in the save job, the first time, text typed and File › Save.</summary>
    Private Sub Edit(ByVal F As Form)
        Dim Text As Control = Host.Find(F, "TextControl1")
        Editors.Add(F.Text & ":" & Text.Text.TrimEnd())
        If Job = "save" AndAlso Editors.Count = 1 Then
            CType(Text, TextBoxBase).AppendText("Dear customer,")
            CType(F.MainMenuStrip.Items("mnuFile"), ToolStripMenuItem).DropDownItems("mnuFileSave").PerformClick()
        End If
        F.Close()
    End Sub

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        NoEmailTemplates()
        Dim Window As New Gallanex.UI.Impact.frmEmailTemplates(App, App.ActFramework)
        AddHandler Window.Shown, Sub()
                                     Try
                                         CType(Host.Find(Window, "btnNew"), Button).PerformClick()
                                     Catch ex As ArgumentOutOfRangeException
                                         ' New ends by keeping the template's folder, cut at its last "": a path here has none (see the README).
                                     End Try
                                     TemplateMade = File.Exists(Template)
                                     If Job = "save" Then Gallanex.Common.DocEngine.MergeDocuments.TemplateOpenWithVerb(Template, App.ApplicationState.CurrentContact, "Contacts")
                                     Window.Close()
                                 End Sub
        Window.ShowDialog()
    End Sub

End Class
