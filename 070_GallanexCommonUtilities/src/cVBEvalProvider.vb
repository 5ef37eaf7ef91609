' Compiles a Visual Basic snippet at run time and executes it against objects supplied by the
' host. Eval wraps the snippet as the body of EvaluateIt in a generated class dValuate.EvalRunTime
' and compiles it with CompilerParameters from GallanexParameters, whose reference list comes from
' AssembliesToReference. It then creates that class by name and invokes the method through
' reflection. The host objects given to the constructor are passed into every call, and
' CompilerErrors keeps the errors from the last compile that stored them. In test mode the snippet
' is only compiled, never run.
#Region "Imports statements"
Imports System
Imports System.Xml
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.CodeDom.Compiler
Imports System.Reflection
Imports System.Text
#End Region
Public Class cVBEvalProvider
    ''' <summary>
    ''' Host objects fixed at construction and handed to every evaluated snippet;
    ''' AssembliesToReference also reads their types' assembly locations to build references.
    ''' </summary>
    Private HostApplication As Object
    Private HostFramework As Object
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Object)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
    End Sub
    ''' <summary>
    ''' Starts empty. Eval replaces it in test mode and on a failed compile, but a successful normal
    ''' run leaves the previous collection in place.
    ''' </summary>
    Dim m_oCompilerErrors As New CompilerErrorCollection
    Public Property CompilerErrors() As CompilerErrorCollection
        Get
            Return m_oCompilerErrors
        End Get
        Set(ByVal value As CompilerErrorCollection)
            m_oCompilerErrors = value
        End Set
    End Property

    ''' <summary>
    ''' The snippet becomes the body of a function, so it may Return a value as the result, and if
    ''' it falls through, Nothing is returned. Inside it, the parameters HostApplication,
    ''' HostFramework, SubEntityForm and SubEntityItem carry the host objects, cForm and
    ''' CustomSubEntity. Errors from compiling or running surface as exceptions.
    ''' </summary>
    Public Function Eval(ByVal vbCode As String, ByVal cForm As Form, ByVal CustomSubEntity As Object, ByVal TestMode As Boolean) As Object
        Try
            '//Instantiate the  VB code provider
            Dim vbProvider As New RoslynVBCodeProvider
            Dim cpr As CompilerResults
            Dim Assem As Assembly
            Dim instance As Object = Nothing
            Dim MethodInfo As MethodInfo
            Dim Result As Object = Nothing
            Dim CodeToCompile As StringBuilder
            CodeToCompile = New System.Text.StringBuilder("")

            CodeToCompile.Append("Imports System" + vbCrLf)
            CodeToCompile.Append("Imports System.Xml" + vbCrLf)
            CodeToCompile.Append("Imports System.Data" + vbCrLf)
            CodeToCompile.Append("Imports System.Drawing" + vbCrLf)
            CodeToCompile.Append("Imports System.Windows.Forms" + vbCrLf)
            CodeToCompile.Append("Imports Microsoft.VisualBasic" + vbCrLf)
            CodeToCompile.Append("Imports Gallanex.Common.Classes" + vbCrLf)
            CodeToCompile.Append("Imports Gallanex.Common.Views" + vbCrLf)
            CodeToCompile.Append("Imports Gallanex.Common.Data" + vbCrLf)
            CodeToCompile.Append("Imports Gallanex.Common.Utilities" + vbCrLf)
            CodeToCompile.Append("Imports Gallanex.Common.DocEngine" + vbCrLf)
            CodeToCompile.Append("Imports Act.Shared.Collections" + vbCrLf)

            CodeToCompile.Append("Namespace dValuate" + vbCrLf)
            CodeToCompile.Append("Class EvalRunTime" + vbCrLf)
            CodeToCompile.Append("Dim HostApplication As Object" + vbCrLf)
            CodeToCompile.Append("Dim HostFramework as Object" + vbCrLf)
            CodeToCompile.Append("Dim SubEntityForm As Object" + vbCrLf)
            CodeToCompile.Append("Dim CustomSubEntity As Object" + vbCrLf)
            ' The namespace, class and method names here must match the strings passed to
            ' CreateInstance and GetMethod below. Renaming one side makes CreateInstance return
            ' Nothing or the method lookup fail.
            CodeToCompile.Append("Public Function EvaluateIt(ByVal HostApplication As Object, ByVal HostFramework As Object, byval SubEntityForm As Object, byval SubEntityItem As Object) As Object" + vbCrLf)
            CodeToCompile.Append("Try" + vbCrLf)
            CodeToCompile.Append("Me.HostApplication = HostApplication" + vbCrLf)
            CodeToCompile.Append("Me.HostFramework = HostFramework" + vbCrLf)
            CodeToCompile.Append("Me.CustomSubEntity = SubEntityItem" + vbCrLf)
            ' The snippet is spliced in verbatim, after the fields are set and inside Try, so it
            ' can read Me.CustomSubEntity and must be valid as statements in a function body.
            CodeToCompile.Append(vbCode + vbCrLf)
            CodeToCompile.Append("Catch ex As Exception" + vbCrLf)
            CodeToCompile.Append("Throw ex" + vbCrLf)
            CodeToCompile.Append("End Try" + vbCrLf)
            CodeToCompile.Append("Return nothing" + vbCrLf)
            CodeToCompile.Append("End Function" + vbCrLf)
            CodeToCompile.Append("End Class" + vbCrLf)
            CodeToCompile.Append("End Namespace" + vbCrLf)

            Try
                '//Compile the regular string.  This can be used instead to compile based on a file
                '//Be sure to add a reference to the system and microsoft assembly
                cpr = vbProvider.CompileAssemblyFromSource(GallanexParameters(HostApplication, HostFramework, cForm, CustomSubEntity), New String() {CodeToCompile.ToString()})

                ' Test mode stores whatever the compile produced, even an empty collection, and
                ' returns Nothing without running the snippet, so callers read CompilerErrors to
                ' validate code.
                If TestMode Then
                    Me.CompilerErrors = cpr.Errors
                    Return Nothing
                Else
                    '//Check for errors
                    If cpr.Errors.Count <> 0 Then
                        ' Any entry in Errors, warnings included, stops the run. Only the first
                        ' entry's text goes into the exception, and the full list stays in
                        ' CompilerErrors.
                        Me.CompilerErrors = cpr.Errors
                        Throw New Exception("ERROR: " + cpr.Errors(0).ErrorText)
                    End If

                    '//Set the assembly variable
                    Assem = cpr.CompiledAssembly
                    '//Create an instance of the custom class thats in the code.
                    instance = Assem.CreateInstance("dValuate.EvalRunTime")

                    '//Using the instance variable, get a type
                    Dim itype As Type = instance.GetType()

                    '//Using the type variable, get a method based on a the name of the
                    '//method we dynamically obtained
                    MethodInfo = itype.GetMethod("EvaluateIt")

                    '//Invoke the method and pass in the string to transform
                    Result = MethodInfo.Invoke(instance, New Object() {HostApplication, HostFramework, cForm, CustomSubEntity})
                    ' Exceptions thrown by the snippet are rethrown by the generated Catch and
                    ' reach the caller wrapped in a TargetInvocationException from Invoke above.
                    Eval = Result

                End If
            Catch ex As Exception
                Throw ex
            End Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds a list of assembly paths, each followed by a comma, which GallanexParameters splits
    ''' before dropping the empty last entry. HostFramework must not be Nothing, since its type's
    ''' assembly location is read unconditionally; HostApplication is optional.
    ''' </summary>
    Public Shared Function AssembliesToReference(ByVal HostApplication As Object, ByVal HostFramework As Object) As String
        Try
            '/Modify this file to add references to any assmblies that the script dvTool engine will need to access
            '/example if your script will be creating a sql datatable object then you will need to add a reference to 
            '/sstem.data , system.Drawing etc  just add them with a comma to the list.
            Dim Assemblies As String = String.Empty
            Assemblies += "mscorlib.dll" & ","
            Assemblies += "system.dll" & ","
            Assemblies += "system.xml.dll" & ","
            Assemblies += "system.data.dll" & ","
            Assemblies += "system.drawing.dll" & ","
            Assemblies += "System.Windows.Forms.dll" & ","
            Assemblies += "Microsoft.VisualBasic.dll" & ","
            Assemblies += HostFramework.GetType.Assembly.Location & ","
            '//Add any references above this point
            If HostApplication IsNot Nothing Then
                Assemblies += HostApplication.GetType.Assembly.Location & ","
                ' Sibling assemblies are located by replacing a name segment in the host
                ' application's assembly path and are added only when that file exists.
                If System.IO.File.Exists(HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.UI.Core")) Then Assemblies += HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.UI.Core") & ","
                If System.IO.File.Exists(HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.Shared.Collections")) Then Assemblies += HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.Shared.Collections") & ","
            End If
            ' Framework DLLs are looked up in a Plugins folder beside the entry assembly, or
            ' beside the entry assembly itself when that folder is missing.
            Dim OutputFolder As String = Computer.JustPath(Assembly.GetEntryAssembly.Location) + "\Plugins\"
            If Not System.IO.Directory.Exists(OutputFolder) Then OutputFolder = Computer.JustPath(Assembly.GetEntryAssembly.Location) + "\"
            Assemblies += OutputFolder + "Gallanex.Common.Utilities.v5.dll" & ","
            Dim toolkitAssemblyFile As String = OutputFolder + "Gallanex.Common.Toolkit.v5.dll"
            Dim toolkitLiteAssemblyFile As String = OutputFolder + "Gallanex.Common.Toolkit.Lite.v5.dll"
            Dim toolkitVisualAssemblyFile As String = OutputFolder + "Gallanex.Common.Toolkit.Visual.v5.dll"
            Dim toolkitRunTimeAssemblyFile As String = OutputFolder + "Gallanex.Common.Toolkit.RunTime.v5.dll"
            ' The ElseIf chain adds at most one toolkit variant, in this order of preference, even
            ' when several exist.
            If System.IO.File.Exists(toolkitAssemblyFile) Then
                Assemblies += toolkitAssemblyFile & ","
            ElseIf System.IO.File.Exists(toolkitLiteAssemblyFile) Then
                Assemblies += toolkitLiteAssemblyFile & ","
            ElseIf System.IO.File.Exists(toolkitVisualAssemblyFile) Then
                Assemblies += toolkitVisualAssemblyFile & ","
            ElseIf System.IO.File.Exists(toolkitRunTimeAssemblyFile) Then
                Assemblies += toolkitRunTimeAssemblyFile & ","
            End If

            ' Each of these is added only when present, so a missing library is simply left
            ' unreferenced and scripts that use it fail to compile.
            Dim ClassesAssemblyFile As String = OutputFolder + "Gallanex.Common.Classes.v5.dll"
            If System.IO.File.Exists(ClassesAssemblyFile) Then Assemblies += ClassesAssemblyFile & ","
            Dim DataAssemblyFile As String = OutputFolder + "Gallanex.Common.Data.v5.dll"
            If System.IO.File.Exists(DataAssemblyFile) Then Assemblies += DataAssemblyFile & ","
            Dim ViewsAssemblyFile As String = OutputFolder + "Gallanex.Common.Views.v5.dll"
            If System.IO.File.Exists(ViewsAssemblyFile) Then Assemblies += ViewsAssemblyFile & ","
            Dim UtilItiesAssemblyFile As String = OutputFolder + "Gallanex.Common.Utilities.v5.dll"
            If System.IO.File.Exists(UtilItiesAssemblyFile) Then Assemblies += UtilItiesAssemblyFile & ","
            Dim DocEngineAssemblyFile As String = OutputFolder + "Gallanex.Common.DocEngine.v5.dll"
            If System.IO.File.Exists(DocEngineAssemblyFile) Then Assemblies += DocEngineAssemblyFile & ","
            Return Assemblies
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns compiler settings: references from AssembliesToReference when HostFramework is
    ''' given, plus output and debug options chosen by whether two marker files exist.
    ''' </summary>
    Public Shared Function GallanexParameters(ByVal HostApplication As Object, ByVal HostFramework As Object, ByVal SubEntityForm As Form, ByVal CustomSubEntity As Object) As CompilerParameters
        Try
            Dim VBParam As New CompilerParameters
            With VBParam
                If HostFramework IsNot Nothing Then
                    ' Split yields an empty final entry from the trailing comma, which the check
                    ' below skips.
                    Dim AssembliesNames() As String = AssembliesToReference(HostApplication, HostFramework).Split(",")
                    For Each AssemblyName As String In AssembliesNames
                        If AssemblyName <> String.Empty Then
                            '//Add References to Script
                            .ReferencedAssemblies.Add(AssemblyName)
                        End If
                    Next
                End If
                ' Without the LogError marker file the script compiles as an in-memory library.
                ' With it, the output is written to the TEMP folder and the temporary files are
                ' kept for inspection.
                If Not IO.File.Exists(LogError.DisplayErrorsFileName) Then
                    '//Create Dynamic Library for release
                    .CompilerOptions = "/t:library"
                    .GenerateInMemory = True
                    '//Do not Include Any Compile Errors
                    .IncludeDebugInformation = False
                Else
                    'Allow for debugging compile errors
                    .GenerateInMemory = False
                    .TempFiles = New System.CodeDom.Compiler.TempFileCollection(Environment.GetEnvironmentVariable("TEMP"), True)
                    .IncludeDebugInformation = True
                    .TempFiles.KeepFiles = True
                End If

                ' This later check overrides IncludeDebugInformation from either branch above, so
                ' the Documents-folder file alone decides debug info. With only the LogError file
                ' present, files are kept in TEMP but built without debug information.
                If (IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\\Gallanex Impact V5\\DisplayErrors.txt")) Then
                    .IncludeDebugInformation = True
                Else
                    .IncludeDebugInformation = False
                End If
            End With
            Return VBParam
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
