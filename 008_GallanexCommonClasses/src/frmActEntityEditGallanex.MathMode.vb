Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities

''' <summary>
''' Written from its callers (the form's open, close and save steps call CalculateMathFunctions(MathMode.X)):
''' 006's copy of the form has only the Validated handler CalculateMathFunctions(sender, e). As the sibling edit
''' forms do (frmSubEntityItemEditGallanex), it runs the math functions of the entity for the mode, over the
''' ACT! record the form shows (a contact, company, group or opportunity).
''' </summary>
Partial Public Class frmActEntityEditGallanex

    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            End If
            If oDSMathFunctions Is Nothing OrElse oDSMathFunctions.Tables.Count = 0 Then Exit Sub

            Dim record As Object = EntityBindingSource.Current
            Dim oContact As Contact = TryCast(record, Contact)
            Dim oCompany As Company = TryCast(record, Company)
            Dim oGroup As Group = TryCast(record, Group)
            Dim oOpportunity As Opportunity = TryCast(record, Opportunity)

            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, oContact, oCompany, oGroup, oOpportunity, Nothing, HostTableName, Me)
                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, oContact, oCompany, oGroup, oOpportunity, Nothing, HostTableName, Me)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, oContact, oCompany, oGroup, oOpportunity, Nothing, HostTableName, Me)
                Case MathMode.All
                    For Each oRow As DataRow In oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(HostApplication, HostFramework, oRow, Nothing, Nothing, Nothing, oContact, oCompany, oGroup, oOpportunity, Nothing, HostTableName, Me)
                    Next
            End Select
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
        End Try
    End Sub

End Class
