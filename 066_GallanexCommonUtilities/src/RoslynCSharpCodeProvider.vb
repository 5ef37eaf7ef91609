Imports System.CodeDom.Compiler
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.CSharp

''' <summary>
''' The C# code provider of the run-time evaluator (cSharpEvalProvider). Mono's CSharpCodeProvider runs
''' mcs, which looks for a library such as "system.dll" in the case given and lists the warnings of a
''' compile that succeeded among its Errors (the evaluator then throws on every script); this one
''' compiles in process with Roslyn (Microsoft.CodeAnalysis.CSharp), with csc's defaults (mscorlib always
''' referenced; /optimize+ as asked) and the framework provider's results (RoslynCodeDom).
''' </summary>
Public Class RoslynCSharpCodeProvider
    Inherits Microsoft.CSharp.CSharpCodeProvider

    Public Overrides Function CompileAssemblyFromSource(options As CompilerParameters, ParamArray sources As String()) As CompilerResults
        Dim optimize As Boolean = (" " & options.CompilerOptions & " ").Contains(" /optimize+ ")
        Return RoslynCodeDom.Compile(options, {"mscorlib.dll"},
            Function(name, references, library) CSharpCompilation.Create(name, sources.Select(Function(source) CSharpSyntaxTree.ParseText(source)), references,
                New CSharpCompilationOptions(If(library, OutputKind.DynamicallyLinkedLibrary, OutputKind.ConsoleApplication),
                                             optimizationLevel:=If(optimize, OptimizationLevel.Release, OptimizationLevel.Debug))))
    End Function
End Class
