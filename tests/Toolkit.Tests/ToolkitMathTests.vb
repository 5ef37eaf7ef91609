Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Xunit

''' <summary>
''' Toolkit's math functions on the sample database: a formula naming another table's field no longer spins its
''' field loop for ever, and an integer result field takes a fractional result over a stored value above 32767.
''' </summary>
Public Class ToolkitMathTests

    ''' <summary>The sample database with a Number field "Visits" on the contacts, the user's own record holding 40000.</summary>
    Friend Shared Function Logon() As Act.UI.ActApplication
        Return DocEngineTests.LogOn(Sub(Data As XElement)
                                        Data.Descendants("FullName").Single(Function(F) F.Value = "Alex Reed").AddAfterSelf(New XElement("VISITS", "40000"))
                                        Data.Add(XElement.Parse("<Field><ID>" & Guid.NewGuid().ToString() & "</ID><Table>Contact</Table><Column>VISITS</Column><DisplayName>Visits</DisplayName><DataType>Number</DataType></Field>"))
                                    End Sub)
    End Function

    Private Shared Function Functions(ByVal Formula As String) As DataSet
        Dim Table As New DataTable("MathFunctions")
        Table.Columns.Add("OrderID", GetType(Integer))
        Table.Columns.Add("Active", GetType(Boolean))
        Table.Columns.Add("ActiveFormOpen", GetType(Boolean))
        For Each Name As String In {"Formula", "Function", "ResultField", "OverRideField"}
            Table.Columns.Add(Name, GetType(String))
        Next
        Table.Rows.Add(1, True, True, Formula, "", "[City]", "[]")
        Dim ds As New DataSet
        ds.Tables.Add(Table)
        Return ds
    End Function

    ''' <summary>Runs the calculation on a thread of its own; False when it has not ended within 30 seconds.</summary>
    Private Shared Function EndsInTime(ByVal Calculation As Action) As Boolean
        Dim Failure As Exception = Nothing
        Dim Worker As New Threading.Thread(Sub()
                                               Try
                                                   Calculation()
                                               Catch ex As Exception
                                                   Failure = ex
                                               End Try
                                           End Sub) With {.IsBackground = True}
        Worker.Start()
        Dim Ended As Boolean = Worker.Join(30000)
        If Failure IsNot Nothing Then Throw New Exception("the calculation failed", Failure)
        Return Ended
    End Function

    <Fact>
    Public Sub NavigatingToAContactWhoseFormulaNamesACompanyFieldEnds()
        Dim App = Logon()
        Try
            Dim Contact As Act.Framework.Contacts.Contact = App.ApplicationState.CurrentContact
            Dim ds = Functions("[TBL_COMPANY.Name] & ""!""")
            Assert.True(EndsInTime(Sub() Gallanex.Common.Toolkit.Math.CalculateOnNavigation(App, App.ActFramework, ds, Contact)), "the navigation calculation did not end")
        Finally
            App.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EditingAContactFieldOfAFormulaThatAlsoNamesACompanyFieldEnds()
        Dim App = Logon()
        Try
            Dim Contact As Act.Framework.Contacts.Contact = App.ApplicationState.CurrentContact
            Dim ds = Functions("[TBL_CONTACT.FullName] & [TBL_COMPANY.Name]")
            Dim Result As Object = "unset"
            Assert.True(EndsInTime(Sub() Result = Gallanex.Common.Toolkit.Math.Calculate(App, App.ActFramework, ds, "Contact", Contact, "Alex R. Reed")), "the calculation did not end")
            Assert.Null(Result)
        Finally
            App.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnIntegerFieldHoldingMoreThan32767TakesARoundedFractionalResult()
        Dim App = Logon()
        Try
            Dim Contact As Act.Framework.Contacts.Contact = App.ApplicationState.CurrentContact
            Dim Visits As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Visits", App.ActFramework)
            Assert.Equal(40000, Convert.ToInt32(Visits.GetValue(Contact)))
            Assert.True(Gallanex.Common.Toolkit.Math.UpdateContact(App, App.ActFramework, Contact, Visits, Nothing, 41.6R, True))
            Assert.Equal(42, Convert.ToInt32(Visits.GetValue(Contact)))
        Finally
            App.Close()
        End Try
    End Sub
End Class
