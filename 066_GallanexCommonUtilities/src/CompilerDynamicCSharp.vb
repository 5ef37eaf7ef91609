' Runs C# snippets for a command console by handing them to a cSharpEvalProvider. Each public
' method checks the language string, builds a fresh provider from the host objects kept by the
' constructor, and calls Eval or EvalActivity on it. If that call throws or leaves compiler errors
' behind, the errors are copied into CompilerErrors, so a caller who catches the exception can
' still read them.
Imports System.Windows.Forms
'Quick Compile for command console
''' <summary>
''' Each call builds a new evaluator from the constructor's host objects, so no compiled code
''' carries over between calls.
''' </summary>
Public Class CompilerDynamicCSharp

    ''' <summary>
    ''' Set only on a failed compile, so a later successful call leaves the previous errors in
    ''' place.
    ''' </summary>
    Public Property CompilerErrors() As System.CodeDom.Compiler.CompilerErrorCollection
        Set(ByVal value As System.CodeDom.Compiler.CompilerErrorCollection)
            m_oCompilerErrors = value
        End Set
        Get
            Return Me.m_oCompilerErrors
        End Get
    End Property
    Private m_oCompilerErrors As System.CodeDom.Compiler.CompilerErrorCollection

    Private HostApplication As Object
    Private HostFramework As Object
    Private SubEntityForm As System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the host objects that every call passes into each new provider.
    ''' </summary>
    Public Sub New(HostApplication As Object, HostFramework As Object, SubEntityForm As System.Windows.Forms.Form)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.SubEntityForm = SubEntityForm
    End Sub
    Public Function CompileAndRunCode(Language As String, CodeToExecute As String, FunctionsToAdd As String, cForm As System.Windows.Forms.Form, CustomSubEntity As Object, EntityManager As Object) As Object
        ' Exact, case-sensitive match; any other language returns Nothing here, while the two
        ' methods below throw.
        If Language = "C#" Then
            Dim cp As New cSharpEvalProvider(HostApplication, HostFramework)
            Dim ReturnValue As Object = Nothing
            Try
                ' False marks a run; CompileAndTestCode passes True to the same Eval.
                ReturnValue = cp.Eval(CodeToExecute, FunctionsToAdd, cForm, CustomSubEntity, EntityManager, False)
            Catch ex As Exception
                ' Copied before rethrowing so the errors outlive the exception.
                Me.CompilerErrors = cp.CompilerErrors
                Throw ex
            End Try

            ' Errors can exist without an exception; with two errors, for example, the message
            ' reads "2 compiler error(s)..." and ReturnValue is dropped.
            If cp.CompilerErrors.Count <> 0 Then
                Me.CompilerErrors = cp.CompilerErrors
                Throw New Exception(Me.CompilerErrors.Count.ToString + " compiler error(s). Please read the HostCompiler.CompilerErrors property. ")
            End If
            Return ReturnValue
        Else
            Return Nothing
        End If

    End Function

    Public Function CompileAndRunCodeActivity(Language As String, CodeToExecute As String, FunctionsToAdd As String, cForm As System.Windows.Forms.Form, CustomSubEntity As Object, EntityManager As Object, Activity As Object) As Object
        If Language = "C#" Then
            Dim cp As New cSharpEvalProvider(HostApplication, HostFramework)
            Dim ReturnValue As Object = Nothing
            Try
                ' The Activity object goes through as the final argument.
                ReturnValue = cp.EvalActivity(CodeToExecute, cForm, CustomSubEntity, EntityManager, False, Activity)
            Catch ex As Exception
                Me.CompilerErrors = cp.CompilerErrors
                Throw ex
            End Try

            If cp.CompilerErrors.Count <> 0 Then
                Me.CompilerErrors = cp.CompilerErrors
                Throw New Exception(Me.CompilerErrors.Count.ToString + " compiler error(s). Please read the HostCompiler.CompilerErrors property. ")
            End If
            Return ReturnValue
        Else
            Throw New Exception("ERROR: VB is not supported.")
        End If
    End Function
    ''' <summary>
    ''' Compiles without running and returns the Eval result cast to CompilerParameters; on compiler
    ''' errors it stores them and returns Nothing instead of throwing.
    ''' </summary>
    Public Function CompileAndTestCode(Language As String, CodeToExecute As String, FunctionsToAdd As String, cForm As System.Windows.Forms.Form, CustomSubEntity As Object, EntityManager As Object) As CodeDom.Compiler.CompilerParameters
        If Language = "C#" Then
            Dim cp As New cSharpEvalProvider(HostApplication, HostFramework)
            Dim cCompilerResults As Object = Nothing
            Try
                cCompilerResults = cp.Eval(CodeToExecute, FunctionsToAdd, cForm, CustomSubEntity, EntityManager, True)
            Catch ex As Exception
                Me.CompilerErrors = cp.CompilerErrors
                Throw ex
            End Try

            If cp.CompilerErrors.Count <> 0 Then
                Me.CompilerErrors = cp.CompilerErrors
            Else
                Return CType(cCompilerResults, CodeDom.Compiler.CompilerParameters)
            End If
        Else
            Throw New Exception("ERROR:VB is not supported.")
        End If

        ' Reached only when errors were found, since every other path returns or throws.
        Return Nothing

    End Function


End Class
