Imports System.IO
Imports Xunit

''' <summary>
''' 082 Exporter's CSV export: a contact's accented letters reach the file as written (they became
''' question marks), and a rich-text field whose picture group runs to the end of the text is written as its text
''' (reading past the end threw, and the field went to a fragment file).
''' </summary>
Public Class ExporterCsvTextTests

    ''' <summary>Logs on to the data file as the existing Exporter test does and exports CONTACT to CSV.</summary>
    Private Shared Function ExportContacts(ByVal Data As String) As String()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "exp-" & Guid.NewGuid().ToString("N"))
        Dim Steps As Timer = Host.OnWindows("MessageBox", DialogResult.No)
        Dim Main As New Global.Exporter.frmMain
        Main.Show()
        Steps.Stop()
        Steps = Host.OnWindows("frmLogin", CType(Sub(F As Form)
                                                    Host.Find(F, "UsernameTextBox").Text = "Alex Reed"
                                                    CType(Host.Find(F, "uiBtnOK"), Button).PerformClick()
                                                End Sub, Action(Of Form)))
        Main.GetType().GetMethod("ACTLogin", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Main, {Data, ""})
        Steps.Stop()

        Dim Tables As CheckedListBox = CType(Host.Find(Main, "lstParentTable"), CheckedListBox)
        Tables.SetItemChecked(Tables.Items.IndexOf("CONTACT"), True)
        Host.Find(Main, "txtExportDirectory").Text = Folder
        Main.RefreshUI()
        Steps = Host.OnWindows("MessageBox", DialogResult.OK, "MessageBox", DialogResult.No)
        CType(Host.Find(Main, "btnExportNow"), Button).PerformClick()
        Steps.Stop()
        Main.Close()
        Return File.ReadAllLines(Path.Combine(Folder, "CONTACT.csv"))
    End Function

    <Fact>
    Public Sub AccentedLettersAndRichTextWithAnOpenPictureAreExportedAsText()
        Dim City As String = "Z" & ChrW(252) & "rich"
        Dim Data As String = Host.SampleCopy()
        File.WriteAllText(Data, File.ReadAllText(Data).Replace("<BUSINESS_CITY>Riverton</BUSINESS_CITY>", "<BUSINESS_CITY>" & City & "</BUSINESS_CITY>") _
                          .Replace("<BUSINESS_LINE2>Unit 3</BUSINESS_LINE2>", "<BUSINESS_LINE2>{\rtf1\ansi Unit 3{\pict\pngblip 89504e47</BUSINESS_LINE2>"))

        Dim Lines As String() = ExportContacts(Data)

        Dim Lee As String = Lines.Single(Function(L) L.Contains("""Lee Carter"""))
        Assert.Contains("""" & City & """", Lee)
        Assert.Contains("""Unit 3""", Lee)
    End Sub

End Class
