' Evaluates a VB code fragment at run time by wrapping it in a generated class, compiling it, and
' calling its method through reflection. Eval builds the source and gets compiler settings from
' GallanexParameters, which asks AssembliesToReference for a comma-separated reference list. It
' then creates dValuate.EvalRunTime and invokes EvaluateIt with the host objects, the form and the
' sub-entity. In test mode it stops after compiling and only records the errors. CompilerErrors
' carries failures out to callers.
Imports System.CodeDom.Compiler
Imports System.Text
Imports System.Reflection
Imports System.ComponentModel.Design


Public Class cVBEvalProvider

    Dim HostApplication As Object
    Dim HostFramework As Object
    Public Property CompilerErrors() As CompilerErrorCollection
        Get
            Return m_oCompilerErrors
        End Get
        Set(ByVal Value As CompilerErrorCollection)
            m_oCompilerErrors = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts empty, so callers can read Count before any compile. Eval replaces it only in test
    ''' mode or when compilation reports entries.
    ''' </summary>
    Private m_oCompilerErrors As CompilerErrorCollection = New CompilerErrorCollection

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Object)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
    End Sub

    ''' <summary>
    ''' Returns whatever the fragment returns, or Nothing when execution reaches the generated
    ''' trailing Return. Each call compiles and loads a fresh assembly.
    ''' </summary>
    Public Function Eval(ByVal vbCode As String, ByVal cForm As System.Windows.Forms.Form, ByVal CustomSubEntity As Object, ByVal TestMode As Boolean) As Object
        Dim oRet As CompilerResults
        Dim return_object As Object = Nothing
        Dim eval_object As Object = Nothing

        Dim cVBProvider As New Microsoft.VisualBasic.VBCodeProvider
        Dim oFullFrameworkAssembly As System.Reflection.Assembly
        Dim GallanexCompilerParams As CompilerParameters
        Try
            Dim type As Type
            Dim m As MethodInfo

            ' These fixed Imports let the fragment use those namespaces without qualification.
            ' Each namespace still needs its assembly among the references built by
            ' AssembliesToReference.
            Dim sb As New StringBuilder("")
            sb.Append("Imports System" & vbCrLf)
            sb.Append("Imports System.Xml" & vbCrLf)
            sb.Append("Imports System.Data" & vbCrLf)
            sb.Append("Imports System.Drawing" & vbCrLf)
            sb.Append("Imports System.Windows.Forms" & vbCrLf)
            sb.Append("Imports Microsoft.VisualBasic" & vbCrLf)
            sb.Append("Imports Gallanex.Common.Classes" & vbCrLf)
            sb.Append("Imports Gallanex.Common.Views" & vbCrLf)
            sb.Append("Imports Gallanex.Common.Data" & vbCrLf)
            sb.Append("Imports Gallanex.Common.Utilities" & vbCrLf)
            sb.Append("Imports Gallanex.Common.DocEngine" & vbCrLf)
            sb.Append("Imports Act.Shared.Collections" & vbCrLf)
            sb.Append("Namespace dValuate" & vbCrLf)
            sb.Append("Class EvalRunTime" & vbCrLf)
            sb.Append("Dim HostApplication As Object" & vbCrLf)
            sb.Append("Dim HostFramework as Object" & vbCrLf)
            sb.Append("Dim SubEntityForm As Object" & vbCrLf)

            ' The parameter order here must match the object array passed to Invoke below.
            sb.Append("Public Function EvaluateIt(ByVal HostApplication As Object, ByVal HostFramework As Object, byval SubEntityForm As Object, byval SubEntityItem As Object) As Object" & vbCrLf)
            sb.Append("Try" & vbCrLf)

            sb.Append("Me.HostApplication = HostApplication" & vbCrLf)
            sb.Append("Me.HostFramework = HostFramework" & vbCrLf)

            ' A one-line fragment without RETURN gets one prepended, so "2 * 3" is compiled as
            ' RETURN 2 * 3 and yields 6. Multi-line code, detected by a carriage return, is
            ' inserted as is and must return its own value, or the method returns Nothing. The
            ' test is case-insensitive and also matches RETURN inside a string literal.
            If Not vbCode.ToUpper.Contains("RETURN ") And Not vbCode.Contains(vbCr) Then vbCode = "RETURN " & vbCode
            sb.Append(vbCode & vbCrLf)

            ' The generated handler rethrows, so exceptions from the fragment reach Invoke.
            sb.Append("Catch ex As Exception" & vbCrLf)
            sb.Append("Throw ex" & vbCrLf)
            sb.Append("End Try" & vbCrLf)
            sb.Append("Return nothing" & vbCrLf)
            sb.Append("End Function" & vbCrLf)
            sb.Append("End Class" & vbCrLf)
            sb.Append("End Namespace" & vbCrLf)
            Try

                GallanexCompilerParams = GallanexParameters(Me.HostApplication, Me.HostFramework)

                oRet = cVBProvider.CompileAssemblyFromSource(GallanexCompilerParams, sb.ToString)

                ' Test mode records every compiler entry, errors and warnings alike, and returns
                ' Nothing without loading or running the code.
                If TestMode Then
                    Me.CompilerErrors = oRet.Errors
                    Return Nothing
                End If

                ' Any entry in Errors aborts the run, warnings included. The message carries only
                ' the first entry's text; the full set stays in CompilerErrors.
                If oRet.Errors.Count <> 0 Then
                    Me.CompilerErrors = oRet.Errors
                    Throw New System.Exception("ERROR: " & oRet.Errors(0).ErrorText)
                End If
                oFullFrameworkAssembly = oRet.CompiledAssembly
                ' This type name must match the Namespace and Class lines written above. A
                ' mismatch makes CreateInstance return Nothing, and GetType then throws.
                return_object = oFullFrameworkAssembly.CreateInstance("dValuate.EvalRunTime")
                type = return_object.GetType()
                m = type.GetMethod("EvaluateIt")
                ' Exceptions thrown by the fragment arrive wrapped in a TargetInvocationException
                ' from Invoke.
                eval_object = m.Invoke(return_object, New [Object]() {HostApplication, HostFramework, cForm, CustomSubEntity})

                Return eval_object

            Catch ex As Exception
                Throw ex
            End Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a comma-joined list with a trailing comma: standard framework libraries, the
    ''' HostFramework and HostApplication assemblies, optional sibling libraries, and the common
    ''' libraries from the plugin folder. HostFramework must not be Nothing, since its type is read
    ''' unconditionally; HostApplication may be Nothing.
    ''' </summary>
    Public Shared Function AssembliesToReference(ByVal HostApplication As Object, ByVal HostFramework As Object) As String
        Try
            Dim sAssembliesToReference As String = String.Empty
            sAssembliesToReference = sAssembliesToReference & "mscorlib.dll,"
            sAssembliesToReference = sAssembliesToReference & "system.dll,"
            sAssembliesToReference = sAssembliesToReference & "system.xml.dll,"
            sAssembliesToReference = sAssembliesToReference & "system.data.dll,"
            sAssembliesToReference = sAssembliesToReference & "system.drawing.dll,"
            sAssembliesToReference = sAssembliesToReference & "System.Windows.Forms.dll,"
            sAssembliesToReference = sAssembliesToReference & "Microsoft.VisualBasic.dll,"
            sAssembliesToReference = sAssembliesToReference & HostFramework.GetType.Assembly.Location & ","
            If Not HostApplication Is Nothing Then
                sAssembliesToReference = sAssembliesToReference & HostApplication.GetType.Assembly.Location & ","
                ' Derives sibling assembly paths by substring replacement in the host
                ' application's location, and adds each one only when that file exists.
                If System.IO.File.Exists(HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.UI.Core")) Then
                    sAssembliesToReference = sAssembliesToReference & HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.UI.Core") & ","
                End If
                If System.IO.File.Exists(HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.Shared.Collections")) Then
                    sAssembliesToReference = sAssembliesToReference & HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.Shared.Collections") & ","
                End If
            End If

            '' Make sure you names match exactly the names of the files that are located in directory C:\Program Files\Gallanex Impact V10 
            Dim sPath As String = Computer.JustPath(Reflection.Assembly.GetEntryAssembly.Location) & "\Plugins\"
            ' Falls back to the entry assembly's own folder when it has no Plugins subfolder.
            If Not System.IO.Directory.Exists(sPath) Then sPath = Computer.JustPath(Reflection.Assembly.GetEntryAssembly.Location) & "\"
            ' Added without an existence check, unlike every library after it.
            sAssembliesToReference = sAssembliesToReference & sPath & "Gallanex.Common.Utilities.v10.dll,"

            Dim _FileName = sPath & "Gallanex.Common.Toolkit.v10.dll"
            Dim _FileName2 = sPath & "Gallanex.Common.Toolkit.Lite.v10.dll"
            Dim _FileName3 = sPath & "Gallanex.Common.Toolkit.Visual.v10.dll"
            Dim _FileName4 = sPath & "Gallanex.Common.Toolkit.RunTime.v10.dll"
            ' Only the first toolkit variant found is referenced, tried in this order.
            If System.IO.File.Exists(_FileName) Then
                sAssembliesToReference = sAssembliesToReference & _FileName & ","
            ElseIf System.IO.File.Exists(_FileName2) Then
                sAssembliesToReference = sAssembliesToReference & _FileName2 & ","
            ElseIf System.IO.File.Exists(_FileName3) Then
                sAssembliesToReference = sAssembliesToReference & _FileName3 & ","
            ElseIf System.IO.File.Exists(_FileName4) Then
                sAssembliesToReference = sAssembliesToReference & _FileName4 & ","
            End If

            _FileName = sPath & "Gallanex.Common.Classes.v10.dll"
            If System.IO.File.Exists(_FileName) Then
                sAssembliesToReference = sAssembliesToReference & _FileName & ","
            End If

            _FileName = sPath & "Gallanex.Common.Data.v10.dll"
            If System.IO.File.Exists(_FileName) Then
                sAssembliesToReference = sAssembliesToReference & _FileName & ","
            End If

            _FileName = sPath & "Gallanex.Common.Views.v10.dll"
            If System.IO.File.Exists(_FileName) Then
                sAssembliesToReference = sAssembliesToReference & _FileName & ","
            End If

            _FileName = sPath & "Gallanex.Common.Utilities.v10.dll"
            If System.IO.File.Exists(_FileName) Then
                sAssembliesToReference = sAssembliesToReference & _FileName & ","
            End If

            _FileName = sPath & "Gallanex.Common.DocEngine.v10.dll"
            If System.IO.File.Exists(_FileName) Then
                sAssembliesToReference = sAssembliesToReference & _FileName & ","
            End If

            Return sAssembliesToReference
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Produces the settings that Eval compiles with. When HostFramework is Nothing, the reference
    ''' list is left empty.
    ''' </summary>
    Public Shared Function GallanexParameters(ByVal HostApplication As Object, ByVal HostFramework As Object) As CompilerParameters
        Dim oRet As CompilerParameters
        Try
            oRet = New CompilerParameters
            If Not HostFramework Is Nothing Then
                ' Splitting leaves an empty last item from the trailing comma, which the check
                ' below drops.
                Dim aAssemblies() As String = AssembliesToReference(HostApplication, HostFramework).Split(","c)
                For Each k As String In aAssemblies
                    If k <> String.Empty Then
                        oRet.ReferencedAssemblies.Add(k)
                    End If
                Next
            End If
            ' Whether the error-display file exists chooses the mode. If it is absent, a library
            ' is compiled in memory. If it is present, output goes to the TEMP folder and the temp
            ' files are kept for inspection.
            If Not System.IO.File.Exists(LogError.DisplayErrorsFileName) Then
                oRet.CompilerOptions = "/t:library"
                oRet.GenerateInMemory = True
                oRet.IncludeDebugInformation = False
            Else
                oRet.GenerateInMemory = False
                oRet.TempFiles = New TempFileCollection(System.Environment.GetEnvironmentVariable("TEMP"), True)
                oRet.IncludeDebugInformation = True
                oRet.TempFiles.KeepFiles = True
            End If
            ' Debug information is decided solely here by a file in the user's documents folder,
            ' overriding whatever either branch above set.
            If System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) + "\\Gallanex Impact V10\\DisplayErrors.txt") Then
                oRet.IncludeDebugInformation = True
            Else
                oRet.IncludeDebugInformation = False
            End If
            Return oRet
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
