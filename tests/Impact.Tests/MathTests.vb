Imports System.Reflection
Imports Xunit

''' <summary>
''' ImpactforACT's formulas on the contact detail view, as the host's start joins the plug-in (ActHost.exe in
''' an application domain of its own, as in ImpactTests): a formula whose field a user changes writes its result into
''' the contact's result field. The data file gives its contacts two number fields, Units and Total.
''' </summary>
Public Class MathTests

    ''' <summary>Total, as the hand read it back from the data file, after Units was set to 3 on the contact.</summary>
    Private Shared Function Total(ByVal Formula As String, ByVal OtherContact As Boolean) As String
        Dim Data As String = Host.SampleCopy()
        Dim File As XElement = XElement.Load(Data)
        For Each Column As String In {"UNITS", "TOTAL"}
            File.Elements("Field").Last().AddAfterSelf(New XElement("Field", New XElement("ID", Guid.NewGuid()), New XElement("Table", "Contact"), New XElement("Column", Column),
                                                                    New XElement("DisplayName", StrConv(Column, VbStrConv.ProperCase)), New XElement("DataType", "Number")))
        Next
        File.Save(Data)
        Return DomainHand.Run(Of MathHand, String)(Data, Sub(Hand) Hand.Arm(Formula, OtherContact), Function(Hand) Hand.Total)
    End Function

    ''' <summary>
    ''' The contact current when the detail view is first shown (the host's start shows My Record): its Units changed,
    ''' the formula on Units gives its Total (its field handler was joined only for contacts made current later).
    ''' </summary>
    <Fact>
    Public Sub FormulaRunsOnTheFirstContactShown()
        Assert.Equal("6", Total("[TBL_CONTACT.UNITS] * 2", False))
    End Sub

    ''' <summary>
    ''' A formula with the max function, on a contact made current after the detail view was shown: Total is the larger
    ''' value (the x of "max" became a multiplication sign, and the parser refused the formula).
    ''' </summary>
    <Fact>
    Public Sub FormulaWithMaxFunctionGivesTheLargerValue()
        Assert.Equal("10", Total("max([TBL_CONTACT.UNITS], 10)", True))
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain. Once the host is logged on (its trial nag closed), it goes behind the
''' licence check: the plug-in joins its view handlers as its licensed start does, and its formulas are the one given
''' (Total from Units, active, with no override field). It shows the contact detail view (and, if asked, makes Dana Moss
''' the current contact), sets Units to 3 on the current contact and reads the contact's Total back from the data file.
''' </summary>
Public Class MathHand
    Inherits DomainHand

    Public Total As String
    Private Formula As String
    Private OtherContact As Boolean

    Public Overloads Sub Arm(ByVal Formula As String, ByVal OtherContact As Boolean)
        Me.Formula = Formula
        Me.OtherContact = OtherContact
        Arm()
    End Sub

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        FindPlugin(App, "Full")
        Invoke("AddhandlersToolkit")
        ' The formulas file as the settings window makes it, with the Dynamic column the plug-in reads (False: the
        ' formula goes to the math parser).
        Dim Functions As DataSet = CType(Value("Preferences"), Gallanex.Common.Classes.Preferences_Impact).CreateMathFunctionsDataset(Nothing)
        Functions.Tables(0).Columns.Add("Dynamic", GetType(Boolean))
        Dim Row As DataRow = Functions.Tables(0).NewRow()
        Row("Active") = True
        Row("ActiveFieldChanged") = True
        Row("Name") = "TOTAL"
        Row("Guid") = Guid.NewGuid()
        Row("ResultField") = "[TOTAL]"
        Row("Formula") = Formula
        Row("OverRideField") = "[]"
        Row("OrderID") = 1
        Row("Dynamic") = False
        Functions.Tables(0).Rows.Add(Row)
        CType(Member("_oDSMathFunctions"), FieldInfo).SetValue(Plugin, Functions)

        App.UIContactManager.ShowDetailView()
        Host.Pump(300)
        If OtherContact Then
            App.ApplicationState.CurrentContact = App.ActFramework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-000000000002")})(0)
            Host.Pump(300)
        End If
        Dim Contact As Act.Framework.Contacts.Contact = App.ApplicationState.CurrentContact
        ' A user's edit of the field: ACT! sets it by its real name.
        Contact.Fields("TBL_CONTACT.UNITS", True) = 3
        Host.Pump(300)
        Total = Convert.ToString(App.ActFramework.Contacts.GetContactsByID(Nothing, {Contact.ID})(0).Fields("TOTAL"))
    End Sub

End Class
