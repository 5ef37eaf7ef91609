''' <summary>
''' The script runner of an automation rule (written from its caller, Toolkit's Automation.ActionCustom, as no
''' folder holds it): the rule's script runs through CompilerDynamicVB with the rule's contact, company, group and
''' opportunity; the contact is the object the script gets.
''' </summary>
Public Class CompilerAutomation
    Private ReadOnly Compiler As CompilerDynamicVB
    Private ReadOnly Contact As Object

    Public Sub New(ByVal HostFramework As Object, ByVal Contact As Object, ByVal Company As Object, ByVal Group As Object, ByVal Opportunity As Object)
        Me.Contact = Contact
        Compiler = New CompilerDynamicVB(Nothing, HostFramework, Nothing, Nothing, Contact, Company, Group, Opportunity, Nothing)
    End Sub

    ''' <summary>Compiles and runs the script; compiler errors are thrown.</summary>
    Public Function CompileAndRunAuto(ByVal CodeToExecute As String) As Object
        Dim NoForm As System.Windows.Forms.Form = Nothing
        Return Compiler.Run(CodeToExecute, False, Contact, NoForm)
    End Function
End Class
