Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' Automation on the sample database: the activity an automation script creates, the product of an opportunity rule,
''' and a rule's e-mail through SMTP.
''' </summary>
Public Class AutomationRunTests

    Private Shared Function Customer(ByVal Framework As Act.Framework.ActFramework) As Act.Framework.Contacts.Contact
        Return Framework.Contacts.GetContacts(Nothing).Cast(Of Act.Framework.Contacts.Contact).Single(Function(c) c.FullName = "Lee Carter")
    End Function

    ''' <summary>An activity a script creates with a priority and notes has that priority and those notes.</summary>
    <Fact>
    Public Sub CreatedActivityKeepsItsPriorityAndNotes()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Automation.CreateActivity(Framework, Customer(Framework), "Call", "Low", "Script call", "Ask about the order", "")
            Dim Created = Framework.Activities.GetActivitiesForContact(Customer(Framework)).Cast(Of Act.Framework.Activities.Activity).Single(Function(a) a.Regarding = "Script call")
            Assert.Equal("Low", Created.Priority.Name)
            Assert.Equal("Ask about the order", Created.Details)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>An opportunity rule adds its product with the cost, price and discount of the rule, cents included.</summary>
    <Fact>
    Public Sub OpportunityRuleKeepsTheProductsCents()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Dim row As DataRow = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                        Framework.SupplementalFileManager.Workgroup.Path.ToString, Framework.CurrentDatabase).GetAutomationDataSet("").Tables(0).NewRow()
            row("Opportunity_Name") = "Service plan"
            row("Opportunity_Stage") = ""
            row("Opportunity_Process") = ""
            row("Opportunity_AddProducts") = True
            row("Opportunity_Product") = "Service"
            row("Opportunity_Quantity") = 2D
            row("Opportunity_Cost") = 10.25D
            row("Opportunity_Price") = 19.99D
            row("Opportunity_Discount") = 2.5D
            Automation.ActionOpportunity(Framework, row, Customer(Framework), New LogFile(True, "AutomationRunTests"))

            Dim Opportunity = Framework.Opportunities.GetOpportunities(Nothing).Cast(Of Act.Framework.Opportunities.Opportunity).Single(Function(o) o.Name = "Service plan")
            Dim Product = Framework.Products.GetOpportunityProduct(Opportunity.ID).Cast(Of Act.Framework.Opportunities.OpportunityProduct).Single()
            Assert.Equal(10.25D, Product.Cost)
            Assert.Equal(19.99D, Product.Price)
            Assert.Equal(2.5D, Product.Discount)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>A rule's e-mail through SMTP to two recipients reaches the server with both of them.</summary>
    <Fact>
    Public Sub SmtpMailGoesToEveryRecipient()
        Dim Server As New TcpListener(IPAddress.Loopback, 0)
        Server.Start()
        Dim Recipients As New List(Of String)
        Dim Serve = Threading.Tasks.Task.Run(
            Sub()
                Using Client As TcpClient = Server.AcceptTcpClient(), Reader As New StreamReader(Client.GetStream()), Writer As New StreamWriter(Client.GetStream())
                    Writer.AutoFlush = True
                    Writer.Write("220 test" & vbCrLf)
                    Dim Line As String = Reader.ReadLine()
                    While Line IsNot Nothing
                        If Line.StartsWith("RCPT TO:") Then Recipients.Add(Line.Substring(8).Trim("<"c, ">"c, " "c))
                        If Line = "DATA" Then
                            Writer.Write("354 go" & vbCrLf)
                            Do
                                Line = Reader.ReadLine()
                            Loop Until Line Is Nothing OrElse Line = "."
                        ElseIf Line = "QUIT" Then
                            Writer.Write("221 bye" & vbCrLf)
                            Exit While
                        End If
                        Writer.Write("250 ok" & vbCrLf)
                        Line = Reader.ReadLine()
                    End While
                End Using
            End Sub)
        Try
            Dim Port As String = CType(Server.LocalEndpoint, IPEndPoint).Port.ToString
            Assert.True(Automation.SendEmailviaSMTP(New LogFile(True, "AutomationRunTests"), New ArrayList From {"lee@example.com", "pat@example.com"}, Nothing, Nothing,
                                                    "Offer", "<p>Hello</p>", "", Nothing, "alex@example.com", "127.0.0.1", Port, "", "", False, "", False))
            Assert.True(Serve.Wait(10000))
            Assert.Equal({"lee@example.com", "pat@example.com"}, Recipients.ToArray())
        Finally
            Server.Stop()
        End Try
    End Sub

End Class
