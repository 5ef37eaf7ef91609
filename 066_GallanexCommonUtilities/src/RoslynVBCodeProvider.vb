Imports System.CodeDom.Compiler
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.VisualBasic

''' <summary>
''' The VB code provider of the run-time evaluator (cVBEvalProvider, CompilerDynamicVB). The framework's
''' VBCodeProvider starts vbc, which Mono on this machine lacks, and the CodeDOM package's provider cannot
''' start its compiler under Mono (a kernel32 call, and Mono's Executor takes the whole command line as
''' the file name); this one compiles in process with Roslyn (Microsoft.CodeAnalysis.VisualBasic), with
''' vbc's defaults (Option Strict Off, Infer Off, Explicit On, Compare Binary; mscorlib and the VB runtime
''' always referenced) and the framework provider's results (RoslynCodeDom).
''' </summary>
Public Class RoslynVBCodeProvider
    Inherits Microsoft.VisualBasic.VBCodeProvider

    Public Overrides Function CompileAssemblyFromSource(options As CompilerParameters, ParamArray sources As String()) As CompilerResults
        Return RoslynCodeDom.Compile(options, {"mscorlib.dll", "Microsoft.VisualBasic.dll"},
            Function(name, references, library) VisualBasicCompilation.Create(name, sources.Select(Function(source) VisualBasicSyntaxTree.ParseText(source)), references,
                New VisualBasicCompilationOptions(If(library, OutputKind.DynamicallyLinkedLibrary, OutputKind.ConsoleApplication),
                                                  optionStrict:=OptionStrict.Off, optionInfer:=False, optionExplicit:=True, optionCompareText:=False)))
    End Function
End Class
