Imports System.CodeDom.Compiler
Imports System.IO
Imports Microsoft.CodeAnalysis

''' <summary>
''' What the two Roslyn code providers (RoslynVBCodeProvider, RoslynCSharpCodeProvider) share: the
''' CodeDOM compile as the framework's providers answer it. A library named without a folder is looked
''' for in the current and the framework folder (file names match in any case, as on Windows); one not
''' found is error 2017/CS0006 and nothing is compiled; the output (errors and warnings) comes in Errors
''' when the compile fails or a warning level above 0 is asked for, as the framework's providers read
''' the compiler's output only then; the assembly is loaded from memory or written to OutputAssembly (or
''' a temporary file).
''' </summary>
Friend NotInheritable Class RoslynCodeDom

    Public Shared Function Compile(options As CompilerParameters, implicitLibraries As String(),
                                   create As Func(Of String, List(Of MetadataReference), Boolean, Compilation)) As CompilerResults
        Dim results As New CompilerResults(options.TempFiles)
        Dim references As New List(Of MetadataReference)
        Dim seen As New HashSet(Of String)(StringComparer.Ordinal)
        For Each name As String In implicitLibraries.Concat(options.ReferencedAssemblies.Cast(Of String)())
            Dim file As String = FindLibrary(name)
            If file Is Nothing Then
                results.Errors.Add(New CompilerError(String.Empty, 0, 0, If(implicitLibraries.Length = 1, "CS0006", "BC2017"),
                                                     If(implicitLibraries.Length = 1, "Metadata file '" & name & "' could not be found", "could not find library '" & name & "'")))
            ElseIf seen.Add(Path.GetFullPath(file)) Then
                references.Add(MetadataReference.CreateFromFile(file))
            End If
        Next
        If results.Errors.HasErrors Then
            results.NativeCompilerReturnValue = 1
            Return results
        End If

        Dim library As Boolean = Not options.GenerateExecutable OrElse (" " & options.CompilerOptions).Contains(" /t:library")
        Dim compilation As Compilation = create("dValuate" & Guid.NewGuid().ToString("N"), references, library)
        Using image As New MemoryStream
            Dim emitted = compilation.Emit(image)
            results.NativeCompilerReturnValue = If(emitted.Success, 0, 1)
            If Not emitted.Success OrElse options.WarningLevel > 0 Then
                For Each d As Diagnostic In emitted.Diagnostics
                    If d.Severity = DiagnosticSeverity.Error OrElse d.Severity = DiagnosticSeverity.Warning Then
                        Dim position = d.Location.GetLineSpan()
                        Dim e As New CompilerError(position.Path, position.StartLinePosition.Line + 1, position.StartLinePosition.Character + 1, d.Id, d.GetMessage())
                        e.IsWarning = d.Severity = DiagnosticSeverity.Warning
                        results.Errors.Add(e)
                    End If
                Next
            End If
            If emitted.Success Then
                If options.GenerateInMemory Then
                    results.CompiledAssembly = Reflection.Assembly.Load(image.ToArray())
                Else
                    Dim output As String = options.OutputAssembly
                    If String.IsNullOrEmpty(output) Then output = options.TempFiles.AddExtension(If(library, "dll", "exe"), options.TempFiles.KeepFiles)
                    IO.File.WriteAllBytes(output, image.ToArray())
                    results.PathToAssembly = output
                End If
            End If
        End Using
        Return results
    End Function

    Private Shared Function FindLibrary(ByVal name As String) As String
        If File.Exists(name) Then Return name
        If Path.IsPathRooted(name) Then Return Nothing
        For Each folder As String In New String() {Environment.CurrentDirectory, Runtime.InteropServices.RuntimeEnvironment.GetRuntimeDirectory()}
            If Directory.Exists(folder) Then
                For Each file As String In Directory.GetFiles(folder)
                    If String.Equals(Path.GetFileName(file), name, StringComparison.OrdinalIgnoreCase) Then Return file
                Next
            End If
        Next
        Return Nothing
    End Function
End Class
