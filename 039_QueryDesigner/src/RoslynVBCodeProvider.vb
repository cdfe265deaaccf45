Imports System.CodeDom.Compiler
Imports System.IO
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.VisualBasic

''' <summary>
''' The VB code provider of the report windows' calculated columns, compiling through the VB compiler of the Roslyn
''' package: the compiler the framework's VBCodeProvider starts (vbnc) is not to be had here. The sources become an
''' assembly loaded in memory with the parameters' referenced assemblies (by file name from the framework's folder, or
''' by path); the compiler's warnings and errors come back as CompilerErrors.
''' </summary>
Public Class RoslynVBCodeProvider
    Inherits Microsoft.VisualBasic.VBCodeProvider

    Public Overrides Function CompileAssemblyFromSource(ByVal options As CompilerParameters, ByVal ParamArray sources() As String) As CompilerResults
        Dim results As New CompilerResults(options.TempFiles)
        Dim frameworkDir As String = Path.GetDirectoryName(GetType(Object).Assembly.Location)
        Dim refs As New List(Of MetadataReference) From {MetadataReference.CreateFromFile(GetType(Object).Assembly.Location)}
        For Each name As String In options.ReferencedAssemblies
            Dim dll As String = If(IO.File.Exists(name), name, Path.Combine(frameworkDir, Path.GetFileName(name)))
            If IO.File.Exists(dll) Then refs.Add(MetadataReference.CreateFromFile(dll))
        Next
        Dim compilation = VisualBasicCompilation.Create("fx" & Guid.NewGuid.ToString("N"), Array.ConvertAll(sources, Function(s) VisualBasicSyntaxTree.ParseText(s)), refs,
            New VisualBasicCompilationOptions(OutputKind.DynamicallyLinkedLibrary, optionStrict:=OptionStrict.Off))
        Using pe As New MemoryStream
            Dim emitted = compilation.Emit(pe)
            For Each d As Diagnostic In emitted.Diagnostics
                If d.Severity < DiagnosticSeverity.Warning Then Continue For
                Dim at = d.Location.GetLineSpan.StartLinePosition
                results.Errors.Add(New CompilerError("", at.Line + 1, at.Character + 1, d.Id, d.GetMessage) With {.IsWarning = d.Severity = DiagnosticSeverity.Warning})
            Next
            If emitted.Success Then results.CompiledAssembly = Reflection.Assembly.Load(pe.ToArray)
        End Using
        Return results
    End Function

End Class
