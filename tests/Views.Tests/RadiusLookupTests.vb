Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The radius lookup over the sample database, with the postal codes the host's Plugins\Gallanex Computing\GeoCodes
''' folder holds (as the full build puts them beside bin's host): the contacts geocoded by their ZIP codes, the radius
''' panel (usrNavLookupRadius) on the current contact's detail view lists the contacts within the radius around its
''' postal code and not the others.
''' </summary>
Public Class RadiusLookupTests

    <Fact>
    Public Sub TheRadiusAroundASamplePostalCodeListsTheContactsWithinIt()
        ' Alex Reed (62701) is the current contact; Dana Moss (62703) is a few miles off, the others far away.
        Assert.Equal(New String() {"Dana Moss"}, RadiusShown(String.Empty, Nothing, 1))
    End Sub

    ''' <summary>
    ''' The contacts the radius panel lists around the current contact, sorted, once at least Rows are shown: the host's
    ''' postal codes with the ExtraCodes lines (put back as they were after), the sample data as Edit (if any) leaves it.
    ''' </summary>
    Friend Shared Function RadiusShown(ByVal ExtraCodes As String, ByVal Edit As Action(Of XElement), ByVal Rows As Integer) As String()
        Dim Codes As String = Path.Combine("Plugins", "Gallanex Computing", "GeoCodes", "US_UnitedStateAmerica_Postcodes.csv")
        Dim Here As String = Path.GetDirectoryName(GetType(RadiusLookupTests).Assembly.Location)
        Dim Bin As String = Path.GetFullPath(Path.Combine(Here, "..", "..", "bin"))
        Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Application.StartupPath, Codes)))
        File.WriteAllText(Path.Combine(Application.StartupPath, Codes), File.ReadAllText(Path.Combine(Bin, Codes)) & ExtraCodes)
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "radius-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn(Edit)
        ' The user answers Yes to adding the geocoding fields (and OK to any other message).
        Dim Answers As New Timer With {.Interval = 150}
        AddHandler Answers.Tick, Sub()
                                     For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If F.Visible AndAlso F.GetType().FullName.Contains("MessageBox") Then F.DialogResult = If(F.Text = "Radius Mapping", DialogResult.Yes, DialogResult.OK)
                                     Next
                                 End Sub
        Answers.Start()
        Try
            Dim Prefs As New Gallanex.Common.Classes.Preferences_Impact(Folder & "\", App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
            Using Holder As New Form, Panel As New usrNavLookupRadius(App, App.ActFramework, Prefs, Nothing, False)
                Holder.Controls.Add(Panel)
                Holder.Show()
                App.UIContactManager.ShowContact(App.ApplicationState.CurrentContact)
                ' The settings window's Add Fields with "use the current lookup" checked: the fields, then the current
                ' contacts geocoded by their ZIP codes.
                Gallanex.Common.Classes.GeoCode.GeocodeAddFields(App.ActFramework, App.ApplicationState.CurrentContactList, "US", True)
                ' The panel's Radius button shows the contacts around the current one.
                Dim Radius As Object = Panel.Controls.Find("btnRadius", True)(0)
                Radius.PerformClick()
                Dim Grid As Janus.Windows.GridEX.GridEX = CType(Panel.Controls.Find("GridEX_Radius", True)(0), Janus.Windows.GridEX.GridEX)
                For Wait As Integer = 1 To 50
                    If Grid.RowCount >= Rows Then Exit For
                    Application.DoEvents()
                    Threading.Thread.Sleep(100)
                Next
                Dim Shown As New List(Of String)
                For Each Row As Janus.Windows.GridEX.GridEXRow In Grid.GetRows()
                    Shown.Add(CStr(Row.DataRow("Contact")))
                Next
                Shown.Sort()
                Return Shown.ToArray()
            End Using
        Finally
            Answers.Stop()
            App.Close()
            File.Copy(Path.Combine(Bin, Codes), Path.Combine(Application.StartupPath, Codes), True)
            Directory.Delete(Folder, True)
        End Try
    End Function

End Class
