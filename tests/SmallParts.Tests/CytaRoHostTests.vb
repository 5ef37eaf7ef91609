Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit
Imports Word = Microsoft.Office.Interop.Word

Public Class CytaRoHostTests

    ''' <summary>
    ''' 053 CytaRo started by the Add-in Express host in Word: its ribbon's Select ACT! Fields opens the Select Fields
    ''' window, logged on to the database ACT! used last, and Add Field puts the field chosen there into the active
    ''' document.
    ''' </summary>
    <Fact>
    Public Sub RibbonSelectFieldsInsertsTheChosenFieldIntoTheActiveDocument()
        Dim Key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\ACT")
        Dim Was() As Object = {Key.GetValue("LastDBFileused"), Key.GetValue("LastUser")}
        Key.SetValue("LastDBFileused", Host.SampleCopy())
        Key.SetValue("LastUser", "Alex Reed")
        Try
            Using Window As New AddinExpressHost.OfficeHostWindow("Word", GetType(CytaRo.AddinModule).Assembly, Nothing, Nothing)
                Window.Show()
                Host.Pump(300)
                Dim Ribbon As ToolStrip = Window.Controls.OfType(Of ToolStrip).First(Function(T) T.Text = "Gallanex ACT!")
                Ribbon.Items("Select ACT! Fields").PerformClick()
                Host.Pump(500)
                Dim Fields As CytaRo.frmSelectFields = Application.OpenForms.OfType(Of CytaRo.frmSelectFields).Single()
                Dim Tables As ComboBox = CType(Host.Find(Fields, "cboTables"), ComboBox)
                Tables.SelectedIndex = Tables.FindStringExact("Contact")
                Dim List As ListBox = CType(Host.Find(Fields, "listBoxFields"), ListBox)
                List.SelectedIndex = List.FindStringExact("E-mail")
                CType(Host.Find(Fields, "btnAddField"), Button).PerformClick()
                Fields.Close()

                Dim Doc As Word.Document = CType(Window.HostApplication, Word.Application).ActiveDocument
                Assert.Equal(1, Doc.Fields.Count)
                Assert.Equal("DOCVARIABLE [ACTFIELD]TBL_CONTACT.BUSINESS_EMAIL", Doc.Fields(1).Code.Text)
                Assert.Equal("<E-mail>", Doc.Fields(1).Result.Text)
            End Using
        Finally
            For Each Value In {"LastDBFileused", "LastUser"}.Zip(Was, Function(N, V) Tuple.Create(N, V))
                If Value.Item2 Is Nothing Then Key.DeleteValue(Value.Item1, False) Else Key.SetValue(Value.Item1, Value.Item2)
            Next
        End Try
    End Sub

End Class
