Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Xunit

Public Class ImpactReportDesignerTests

    ''' <summary>
    ''' The report designer program's list: a report made with Report.CreateReport in the database's
    ''' reports folder is listed (name, category, author), and a double-click on it opens it in the
    ''' designer window, which the list keeps as open. The test starts behind the licence check and the
    ''' log-on, with the state a log-on to the sample database leaves.
    ''' </summary>
    <Fact>
    Public Sub ListedReportOpensInTheDesignerOnDoubleClick()
        WatchOpeningReportWindows()
        Dim folder As String = NewFolder()
        Dim path As String = IO.Path.Combine(folder, "Contacts.repx")
        Report.CreateReport("", ReportType.Table, "CONTACT", "SELECT CONTACT.CONTACT FROM [CONTACT]", "Sample", path, "All contacts", "Alex Reed", Data.SecurityRoles.AllUsers, "Sales", True)

        Using list As New Gallanex.UI.ReportDesigner.frmImpactReportDesigner()
            SetField(list, "CurrentConnectionString", "Provider=ACTOLEDB2.1;Data Source=" & IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ImpactReportDesignerTests).Assembly.Location), "sample.xml") & ";")
            SetField(list, "CurrentDatabase", "Sample")
            SetField(list, "CurrentReportsFolder", folder)
            SetField(list, "CurrentSecurityRole", Data.SecurityRoles.Administrator)
            list.RefreshReportsGrid(False)

            Dim grid As Janus.Windows.GridEX.GridEX = CType(list.Controls.Find("GridExReports", True).Single(), Janus.Windows.GridEX.GridEX)
            Assert.Equal(1, grid.RowCount)
            grid.Row = 0
            Dim row As DataRow = CType(grid.GetRow().DataRow, DataRowView).Row
            Assert.Equal({"Contacts", "Sales", "Alex Reed", path}, {row("ReportName"), row("Category"), row("Author"), row("Location")})

            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {EventArgs.Empty})
            Dim open As ArrayList = CType(GetField(list, "aryfrmReportDesigner"), ArrayList)
            Dim designer As frmReportDesigner = open.Cast(Of frmReportDesigner).Single()
            Assert.Equal(path, designer.RepxFileName)
            Assert.True(designer.Visible)
            designer.Dispose()
        End Using
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' The Attributes window saves the report's attributes into its file, and a new name renames the
    ''' file; the roles it offers go no higher than the user's.
    ''' </summary>
    <Fact>
    Public Sub AttributesAreSavedAndANewNameRenamesTheReport()
        Dim folder As String = NewFolder()
        Dim path As String = IO.Path.Combine(folder, "Contacts.repx")
        Report.CreateReport("", ReportType.Table, "CONTACT", "SELECT CONTACT.CONTACT FROM [CONTACT]", "Sample", path, "", "Alex Reed", Data.SecurityRoles.AllUsers, "Sales", True)

        Using attributes As New Gallanex.UI.ReportDesigner.frmAttributes(path, folder, "Alex Reed", "Sample", Data.SecurityRoles.Standard)
            Dim roles As ComboBox = CType(attributes.Controls.Find("cboSecurity", True).Single(), ComboBox)
            Dim offered As Data.SecurityRoles() = roles.Items.Cast(Of Data.SecurityRoles).ToArray()
            Assert.Contains(Data.SecurityRoles.Standard, offered)
            Assert.DoesNotContain(Data.SecurityRoles.Manager, offered)
            attributes.ReportName = "Customers"
            attributes.Category = "Service"
            attributes.Description = "Customers by region"
            attributes.HideReportRunner = True
            roles.SelectedItem = Data.SecurityRoles.Standard
            attributes.Show()
            CType(attributes.Controls.Find("btnOK", True).Single(), Button).PerformClick()
            Assert.Equal(DialogResult.OK, attributes.DialogResult)
        End Using

        Assert.False(File.Exists(path))
        Dim saved As New XtraReportACT()
        saved.LoadLayout(IO.Path.Combine(folder, "Customers.repx"))
        Assert.Equal({"Service", "Customers by region", "TRUE", "Alex Reed"}, {saved.Category, saved.Description, saved.HideReportRunner, saved.Author})
        Assert.Equal(Data.SecurityRoles.Standard, saved.SecurityRole)
        Directory.Delete(folder, True)
    End Sub

    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ird-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' The designer shows its "Opening report." window on a thread of its own while it opens a report, and aborts that
    ''' thread after. Under Mono the abort can miss the window's message loop, whose thread then keeps the test host from
    ''' ending; or it lands in the window's paint, where Mono hands it to Application.OnThreadException, which in a host
    ''' that isn't interactive exits the application: that thread disposes every open form while the test's thread
    ''' disposes one, and each waits for the other. Called before a test opens a report: from then on a background watcher
    ''' closes such a window on its own thread whenever it shows, however late that is, and a window's exception is
    ''' written out (as Mono does) without the exit.
    ''' </summary>
    Friend Shared Sub WatchOpeningReportWindows()
        SyncLock GetType(ImpactReportDesignerTests)
            If Watcher IsNot Nothing Then Return
            AddHandler Application.ThreadException, Sub(Sender, E) Console.WriteLine(E.Exception)
            Watcher = New Threading.Thread(Sub()
                                               Do
                                                   Try
                                                       For Each Window As Form In Application.OpenForms.Cast(Of Form)().Where(Function(F) TypeOf F Is Gallanex.Common.Utilities.frmProgressBar).ToList()
                                                           Window.BeginInvoke(New MethodInvoker(AddressOf Window.Close))
                                                       Next
                                                   Catch ex As Exception
                                                   End Try
                                                   Threading.Thread.Sleep(100)
                                               Loop
                                           End Sub) With {.IsBackground = True}
            Watcher.Start()
        End SyncLock
    End Sub

    Private Shared Watcher As Threading.Thread

    Private Shared Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(target, value)
    End Sub

    Private Shared Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function
End Class
