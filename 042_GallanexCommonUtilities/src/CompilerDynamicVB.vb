' Runs or compile-checks a VB code fragment for the host by handing it to a new cVBEvalProvider on
' each call, passing the stored host objects through. When compilation fails, the provider's error
' collection is copied into CompilerErrors, so the caller can read the details after catching the
' exception or getting a Nothing result. Only the exact, case-sensitive language string "VB" is
' handled; any other value throws.
Imports System.CodeDom.Compiler

Public Class CompilerDynamicVB

    Public Property CompilerErrors() As CompilerErrorCollection
        Get
            Return m_oCompilerErrors
        End Get
        Set(ByVal Value As CompilerErrorCollection)
            m_oCompilerErrors = Value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing until a call fails, and later successful calls do not reset it, so it can
    ''' still hold errors from an earlier call.
    ''' </summary>
    Private m_oCompilerErrors As CompilerErrorCollection
    Dim HostApplication As Object
    Dim HostFramework As Object
    Dim SubEntityForm As System.Windows.Forms.Form
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Object, ByVal SubEntityForm As System.Windows.Forms.Form)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.SubEntityForm = SubEntityForm
    End Sub

    Public Function CompileAndRunCode(ByVal Language As String, ByVal CodeToExecute As String, ByVal cForm As System.Windows.Forms.Form, ByVal CustomSubEntity As Object) As Object
        If Language = "VB" Then
            Dim cVBEvalProvider As New cVBEvalProvider(Me.HostApplication, Me.HostFramework)
            Dim oRet As Object = Nothing
            Try
                oRet = cVBEvalProvider.Eval(CodeToExecute, cForm, CustomSubEntity, False)
            Catch ex As Exception
                ' On a failed compile, Eval has already stored the compiler's errors before
                ' throwing, so they are kept here before the exception is rethrown.
                Me.CompilerErrors = cVBEvalProvider.CompilerErrors
                Throw ex
            End Try
            If cVBEvalProvider.CompilerErrors.Count <> 0 Then
                Me.CompilerErrors = cVBEvalProvider.CompilerErrors
                Throw New System.Exception(Me.CompilerErrors.Count.ToString & " compiler error(s). Please read the HostCompiler.CompilerErrors property. ")
            End If
            Return oRet
        Else
            Throw New System.Exception("ERROR: C# is not support yet.")
        End If
    End Function

    Public Function CompileAndTestCode(ByVal Language As String, ByVal CodeToExecute As String, ByVal cForm As System.Windows.Forms.Form, ByVal CustomSubEntity As Object) As CompilerParameters
        If Language = "VB" Then
            Dim cVBEvalProvider As New cVBEvalProvider(Me.HostApplication, Me.HostFramework)
            Dim oRet As Object = Nothing
            Try
                ' Test mode only compiles and never throws on compile errors. Eval returns Nothing
                ' in this mode, so callers learn the outcome from CompilerErrors rather than from
                ' the return value.
                oRet = cVBEvalProvider.Eval(CodeToExecute, cForm, CustomSubEntity, True)
            Catch ex As Exception
                Me.CompilerErrors = cVBEvalProvider.CompilerErrors

                Throw ex
            End Try
            If cVBEvalProvider.CompilerErrors.Count <> 0 Then
                Me.CompilerErrors = cVBEvalProvider.CompilerErrors

            Else
                Return CType(oRet, CompilerParameters)
            End If
        Else
            Throw New System.Exception("ERROR: C# is not support yet.")
        End If
        Return Nothing
    End Function
End Class
