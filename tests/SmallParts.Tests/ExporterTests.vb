Imports System.IO
Imports Xunit

''' <summary>082 Exporter: its main window logs on to the sample database and exports a table, in its demo mode.</summary>
Public Class ExporterTests

    ''' <summary>
    ''' A database file chosen (as Log On's file dialog gives it), the log-on window logs on through ACT!'s OLE DB
    ''' provider; the tables list offers CONTACT, and Export Now writes the sample contacts to CONTACT.csv (the demo
    ''' mode's warning answered; the registration service refuses, so the licence check leaves the demo mode).
    ''' </summary>
    <Fact>
    Public Sub LogsOnAndExportsTheContactsToACsvFile()
        Dim Data As String = Host.SampleCopy()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "exp-" & Guid.NewGuid().ToString("N"))
        ' The licence check's demo-mode message shows as the window opens.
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

        Dim Lines As String() = File.ReadAllLines(Path.Combine(Folder, "CONTACT.csv"))
        Assert.Equal(6, Lines.Length)
        Assert.Contains(Lines, Function(L) L.Contains("""Lee Carter""") AndAlso L.Contains("""Riverton"""))
    End Sub

End Class
