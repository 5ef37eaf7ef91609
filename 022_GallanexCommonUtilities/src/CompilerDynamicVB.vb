' Compiles and runs Visual Basic source at run time for a host, handing the script host and
' context objects captured by whichever constructor was used. The language-based CompileAndRunCode
' overloads and every Run overload create a fresh cVBEvalProvider per call and turn any compiler
' errors it reports into an exception. The five-argument CompileAndRunCode compiles with
' RoslynVBCodeProvider itself, creates a named class and invokes a named method with nine context
' arguments. Context fields that the chosen constructor does not set stay Nothing and are passed
' on as Nothing.
Imports System.Windows.Forms

Public Class CompilerDynamicVB

    ''' <summary>
    ''' HostApplication and HostFramework go to every cVBEvalProvider built here; these and the
    ''' seven context fields below are the nine arguments the five-argument CompileAndRunCode passes
    ''' to the invoked method.
    ''' </summary>
    Private HostApplication As Object
    Private HostFramework As Object
    Private SubEntityForm As System.Windows.Forms.Form
    Private SubEntity As Object
    Private Contact As Object
    Private Company As Object
    Private Group As Object
    Private Opportunity As Object
    Private Activity As Object


    ''' <summary>
    ''' Assigned only on failure paths of CompileAndRunCode, so after a later success it still holds
    ''' the previous failure's collection, or Nothing if none; the Run overloads never assign it.
    ''' </summary>
    Private m_oCompilerErrors As System.CodeDom.Compiler.CompilerErrorCollection
    Public Property CompilerErrors() As System.CodeDom.Compiler.CompilerErrorCollection
        Get
            Return m_oCompilerErrors
        End Get
        Set(ByVal Value As System.CodeDom.Compiler.CompilerErrorCollection)
            m_oCompilerErrors = Value
        End Set
    End Property

    Private obj As Object
    ''' <summary>
    ''' Read only by the first Run overload, which passes it as the third Eval argument; it stays
    ''' empty unless the String constructor set it.
    ''' </summary>
    Private StringValue As String = String.Empty
    ''' <summary>
    ''' Replaced on every language-based CompileAndRunCode call, so its CompilerErrors always belong
    ''' to the latest such call.
    ''' </summary>
    Private VBEvalProvider As cVBEvalProvider

    ''' <summary>
    ''' Only this constructor fills all seven context fields used as invocation arguments by the
    ''' five-argument CompileAndRunCode.
    ''' </summary>
    Sub New(ByVal HostApplication As Object, ByVal HostFramework As Object, ByVal SubEntityForm As System.Windows.Forms.Form, ByVal SubEntity As Object, ByVal Contact As Object, ByVal Company As Object, ByVal Group As Object, ByVal Opportunity As Object, ByVal Activity As Object)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.SubEntityForm = SubEntityForm
        Me.SubEntity = SubEntity
        Me.Contact = Contact
        Me.Company = Company
        Me.Group = Group
        Me.Opportunity = Opportunity
        Me.Activity = Activity

    End Sub
    Sub New(ByVal HostApplication As Object, ByVal HostFramework As Object, ByVal SubEntityForm As System.Windows.Forms.Form)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.SubEntityForm = SubEntityForm
    End Sub
    Sub New(ByVal HostApplication As Object, ByVal HostFramework As Object)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
    End Sub
    Sub New(ByVal HostApplication As Object, ByVal HostFramework As Object, ByVal obj As Object)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.obj = obj
    End Sub
    Sub New(ByVal HostApplication As Object, ByVal HostFramework As Object, ByVal StringValue As String)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.StringValue = StringValue
    End Sub
    ''' <summary>
    ''' Leaves every field at its default, so providers built afterwards receive Nothing for the
    ''' host and framework.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Fixes the language to "VB" and passes no custom sub-entity.
    ''' </summary>
    Public Function CompileAndRunCode(ByVal CodeToExecute As String, ByVal cForm As System.Windows.Forms.Form) As Object
        Return CompileAndRunCode("VB", CodeToExecute, cForm)
    End Function
    ''' <summary>
    ''' Any Language other than exactly "VB" throws before anything is compiled; CustomSubEntity
    ''' becomes the third Eval argument.
    ''' </summary>
    Public Function CompileAndRunCode(ByVal Language As String, ByVal CodeToExecute As String, ByVal cForm As System.Windows.Forms.Form, ByVal CustomSubEntity As Object) As Object
        If Language = "VB" Then
            VBEvalProvider = New cVBEvalProvider(HostApplication, HostFramework)
            Dim oResults As Object = Nothing
            Try
                ' If Eval throws, its errors are copied before rethrowing so the caller can still
                ' read CompilerErrors.
                oResults = VBEvalProvider.Eval(CodeToExecute, cForm, CustomSubEntity, False)
            Catch ex As Exception
                CompilerErrors = VBEvalProvider.CompilerErrors
                Throw ex
            End Try
            ' Errors without an exception also fail the call; with 2 errors the message starts "2
            ' compiler error(s).", and the full detail stays in CompilerErrors.
            If VBEvalProvider.CompilerErrors.Count <> 0 Then
                CompilerErrors = VBEvalProvider.CompilerErrors
                Throw New System.Exception(CompilerErrors.Count.ToString & " compiler error(s). Please read the HostCompiler.CompilerErrors property. ")
            End If
            Return oResults
        Else
            Throw New System.Exception("ERROR: C# is not support yet.")
        End If
    End Function
    ''' <summary>
    ''' Same flow as the overload above, but Eval gets Nothing as its third argument.
    ''' </summary>
    Public Function CompileAndRunCode(ByVal Language As String, ByVal CodeToExecute As String, ByVal cForm As System.Windows.Forms.Form) As Object
        If Language = "VB" Then
            VBEvalProvider = New cVBEvalProvider(HostApplication, HostFramework)
            Dim oResults As Object = Nothing
            Try
                oResults = VBEvalProvider.Eval(CodeToExecute, cForm, Nothing, False)
            Catch ex As Exception
                CompilerErrors = VBEvalProvider.CompilerErrors
                Throw ex
            End Try
            If VBEvalProvider.CompilerErrors.Count <> 0 Then
                CompilerErrors = VBEvalProvider.CompilerErrors
                Throw New System.Exception(CompilerErrors.Count.ToString & " compiler error(s). Please read the HostCompiler.CompilerErrors property. ")
            End If
            Return oResults
        Else
            Throw New System.Exception("ERROR: C# is not support yet.")
        End If
    End Function

    ''' <summary>
    ''' The source must declare VBNameSpace.VBClassName with a public method named VBMethodName that
    ''' accepts the nine context arguments in the order used below.
    ''' </summary>
    Public Function CompileAndRunCode(ByVal VBCodeToExecute As String, ByVal VBNameSpace As String, ByVal VBClassName As String, ByVal VBMethodName As String, ByVal cForm As System.Windows.Forms.Form) As Object
        Try
            Dim VBCodeDomProvider As New RoslynVBCodeProvider()
            Dim CompilerResults As System.CodeDom.Compiler.CompilerResults
            Dim oAssembly As System.Reflection.Assembly
            Dim oObject As Object = Nothing
            Dim oResults As Object = Nothing
            Dim oMethodInvoker As System.Reflection.MethodInfo
            Dim oType As System.Type

            Try
                'Create a string builder so we can add our method into the EntityEvent
                Dim csCodeToExecuteRaw As New System.Text.StringBuilder("")

                'Add the users code
                csCodeToExecuteRaw.Append(VBCodeToExecute + vbCrLf)
                Try

                    'Compile the code
                    CompilerResults = VBCodeDomProvider.CompileAssemblyFromSource(cVBEvalProvider.GallanexParameters(Me.HostApplication, Me.HostFramework, cForm, Me.SubEntity), New String() {csCodeToExecuteRaw.ToString})

                    ' The whole error collection is stored, but the exception message carries only
                    ' the first error's text.
                    If CompilerResults.Errors.Count <> 0 Then
                        CompilerErrors = CompilerResults.Errors
                        Throw New System.Exception("ERROR: " + CompilerResults.Errors(0).ErrorText)
                    End If

                    ' Get a reference to the method to call in the compiled assembly.
                    oAssembly = CompilerResults.CompiledAssembly

                    ' Assembly.CreateInstance returns Nothing when no type matches the combined
                    ' name, and the GetType call on the next line then throws.
                    oObject = oAssembly.CreateInstance(VBNameSpace + "." + VBClassName)
                    oType = oObject.GetType()
                    ' GetMethod looks up public methods by name only; it returns Nothing if none
                    ' matches and throws AmbiguousMatchException if the name is overloaded.
                    oMethodInvoker = oType.GetMethod(VBMethodName)

                    ' Exceptions raised inside the invoked method arrive wrapped in a
                    ' TargetInvocationException.
                    oResults = oMethodInvoker.Invoke(oObject, New Object() {HostApplication, HostFramework, Me.SubEntityForm, Me.SubEntity, Me.Contact, Me.Company, Me.Group, Me.Opportunity, Me.Activity})   'the CurrentContext

                    'Nullify the variables
                    VBCodeDomProvider = Nothing
                    CompilerResults = Nothing
                    oAssembly = Nothing
                    oObject = Nothing
                    oMethodInvoker = Nothing
                    oType = Nothing

                    ' Forces a full garbage collection on every successful call, which adds cost
                    ' to each run.
                    GC.Collect()

                    Return oResults

                Catch ex As System.Exception
                    Throw ex
                End Try
            Catch ex As System.Exception
                Throw ex
            Finally
                ' Runs after the Return as well; clearing oResults here does not affect the value
                ' already returned.
                VBCodeDomProvider = Nothing
                CompilerResults = Nothing
                oAssembly = Nothing
                oObject = Nothing
                oResults = Nothing
                oMethodInvoker = Nothing
                oType = Nothing
            End Try
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' When asFunction is set, "1 + 2" becomes "Return 1 + 2"; text containing "RETURN " anywhere,
    ''' even inside a string literal and in any letter case, is left unchanged.
    ''' </summary>
    Public Function Run(ByVal VBCodeToExecute As String, ByVal asFunction As Boolean, ByVal cForm As System.Windows.Forms.Form) As Object
        Try
            Dim oVBEvalProvider As New cVBEvalProvider(Me.HostApplication, Me.HostFramework)
            If asFunction Then
                If Not VBCodeToExecute.ToUpper.Contains("RETURN ") Then VBCodeToExecute = "Return " & VBCodeToExecute
            End If
            Dim oReturnValue As Object = oVBEvalProvider.Eval(VBCodeToExecute, cForm, StringValue, False)
            ' Unlike CompileAndRunCode, the Run overloads leave CompilerErrors untouched and
            ' report only the first error's text.
            If oVBEvalProvider.CompilerErrors.Count <> 0 Then
                Throw New System.Exception("ERROR: " + oVBEvalProvider.CompilerErrors(0).ErrorText)
            End If
            Return oReturnValue
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The obj parameter, not the obj field, is passed as the third Eval argument.
    ''' </summary>
    Public Function Run(ByVal VBCodeToExecute As String, ByVal asFunction As Boolean, ByVal obj As Object, ByVal cForm As System.Windows.Forms.Form) As Object
        Try
            Dim oVBEvalProvider As New cVBEvalProvider(Me.HostApplication, Me.HostFramework)
            If asFunction Then
                If Not VBCodeToExecute.ToUpper.Contains("RETURN ") Then VBCodeToExecute = "Return " & VBCodeToExecute
            End If
            Dim oReturnValue As Object = oVBEvalProvider.Eval(VBCodeToExecute, cForm, obj, False)
            If oVBEvalProvider.CompilerErrors.Count <> 0 Then
                Throw New System.Exception("ERROR: " + oVBEvalProvider.CompilerErrors(0).ErrorText)
            End If
            Return oReturnValue
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    Public Function Run(ByVal VBCodeToExecute As String, ByVal asFunction As Boolean, ByVal obj1 As Object, ByVal obj2 As Object) As Object
        Try
            Dim oVBEvalProvider As New cVBEvalProvider(Me.HostApplication, Me.HostFramework)
            If asFunction Then
                If Not VBCodeToExecute.ToUpper.Contains("RETURN ") Then VBCodeToExecute = "Return " & VBCodeToExecute
            End If
            ' CType lets Nothing through, but a non-Nothing obj2 that is not a Form throws
            ' InvalidCastException before Eval runs.
            Dim oReturnValue As Object = oVBEvalProvider.Eval(VBCodeToExecute, CType(obj2, System.Windows.Forms.Form), obj1, False)
            If oVBEvalProvider.CompilerErrors.Count <> 0 Then
                Throw New System.Exception("ERROR: " + oVBEvalProvider.CompilerErrors(0).ErrorText)
            End If
            Return oReturnValue
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    Public Function Run(ByVal VBCodeToExecute As String, ByVal asFunction As Boolean, ByVal lUseSubEntityForm As Boolean, ByVal cForm As System.Windows.Forms.Form) As Object
        Try
            ' With lUseSubEntityForm the script gets the constructor's SubEntityForm in place of cForm.
            Dim oVBEvalProvider As New cVBEvalProvider(Me.HostApplication, Me.HostFramework)
            If asFunction Then
                If Not VBCodeToExecute.ToUpper.Contains("RETURN ") Then VBCodeToExecute = "Return " & VBCodeToExecute
            End If
            ' The SubEntity field is always passed as the third argument whatever the flag, and
            ' IIf evaluates both form expressions, which costs nothing here because both are
            ' simple references.
            Dim oReturnValue As Object = oVBEvalProvider.Eval(VBCodeToExecute, IIf(lUseSubEntityForm, Me.SubEntityForm, cForm), Me.SubEntity, False)
            If oVBEvalProvider.CompilerErrors.Count <> 0 Then
                Throw New System.Exception("ERROR: " + oVBEvalProvider.CompilerErrors(0).ErrorText)
            End If
            Return oReturnValue
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
End Class
