Imports System.CodeDom.Compiler
Imports System.Collections.Specialized
Imports System.IO
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.VisualBasic

Namespace CRDocument

    ''' <summary>
    ''' Compiles one VB source file into an exe or a dll with the VB compiler of the Roslyn package (the compiler
    ''' CodeDom would start, vbnc, is not to be had here). References are the framework's usual assemblies, the
    ''' suite's admin library that jobs write their status and log through, and AdditionalAssemblies (the server's
    ''' CRAssemblies.xml). Errors come back as CodeDom CompilerErrors, Output as the compiler's lines. An exe gets its
    ''' config file (the ADO.NET providers) and the suite assemblies it needs beside it.
    ''' </summary>
    Public Class CRCodeDom

        Private Shared ReadOnly FrameworkAssemblies As String() = {"mscorlib", "System", "System.Core", "System.Data", "System.Xml",
            "System.Xml.Linq", "System.Drawing", "System.Windows.Forms", "System.Web", "System.Configuration", "Microsoft.VisualBasic"}
        Private Shared ReadOnly DefaultImports As String() = {"Microsoft.VisualBasic", "System", "System.Collections", "System.Collections.Generic",
            "System.Data", "System.Diagnostics", "System.IO", "System.Linq", "System.Xml"}

        Private ReadOnly m_VBFile As String
        Private ReadOnly m_OutFile As String
        Private ReadOnly m_AsExe As Boolean

        Public Property AdditionalAssemblies() As CRAdmin.CRAdmin.CRAssemblyCollection
        Public ReadOnly Property Errors() As New CompilerErrorCollection
        Public ReadOnly Property Output() As New StringCollection

        Public Sub New(ByVal VBFile As String, ByVal OutFile As String, ByVal AsExe As Boolean)
            m_VBFile = VBFile
            m_OutFile = OutFile
            m_AsExe = AsExe
        End Sub

        ''' <summary>Compiles; True when the compiler ran (its errors are in Errors), False when it could not
        ''' (the reason is in Output).</summary>
        Public Function CompileVB() As Boolean
            Errors.Clear()
            Output.Clear()
            Try
                Dim source As String = File.ReadAllText(m_VBFile)
                Dim tree = VisualBasicSyntaxTree.ParseText(source, path:=m_VBFile)
                Dim options As New VisualBasicCompilationOptions(If(m_AsExe, OutputKind.ConsoleApplication, OutputKind.DynamicallyLinkedLibrary),
                    globalImports:=GlobalImport.Parse(DefaultImports), optionStrict:=OptionStrict.Off, optionInfer:=True,
                    optionExplicit:=True, optionCompareText:=False)
                Dim compilation = VisualBasicCompilation.Create(Path.GetFileNameWithoutExtension(m_OutFile), {tree}, References(), options)
                Dim outDir As String = Path.GetDirectoryName(Path.GetFullPath(m_OutFile))
                Directory.CreateDirectory(outDir)
                Dim result As Emit.EmitResult
                Using pe As New MemoryStream
                    result = compilation.Emit(pe)
                    If result.Success Then File.WriteAllBytes(m_OutFile, pe.ToArray)
                End Using
                For Each d As Diagnostic In result.Diagnostics
                    If d.Severity < DiagnosticSeverity.Warning Then Continue For
                    Dim span = d.Location.GetLineSpan
                    Dim ce As New CompilerError(If(span.Path, m_VBFile), span.StartLinePosition.Line + 1, span.StartLinePosition.Character + 1,
                                                d.Id, d.GetMessage)
                    ce.IsWarning = d.Severity = DiagnosticSeverity.Warning
                    Errors.Add(ce)
                    Output.Add(d.ToString)
                Next
                If result.Success AndAlso m_AsExe Then DeployBeside(outDir)
                Output.Add(If(result.Success, "Compiled " & m_OutFile, "Compilation of " & m_VBFile & " failed"))
                Return True
            Catch ex As Exception
                Output.Add("Fatal: " & ex.Message)
                Return False
            End Try
        End Function

        Private Function References() As List(Of MetadataReference)
            Dim refs As New List(Of MetadataReference)
            Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim frameworkDir As String = Path.GetDirectoryName(GetType(Object).Assembly.Location)
            Dim add = Sub(file As String)
                          If file <> "" AndAlso IO.File.Exists(file) AndAlso seen.Add(Path.GetFileName(file)) Then refs.Add(MetadataReference.CreateFromFile(file))
                      End Sub
            For Each name As String In FrameworkAssemblies
                add(Path.Combine(frameworkDir, name & ".dll"))
            Next
            add(GetType(CRAdmin.CRAdmin.CRJobStatusFunctions).Assembly.Location)
            If AdditionalAssemblies IsNot Nothing Then
                For Each a As CRAdmin.CRAdmin.CRAssembly In AdditionalAssemblies
                    If a.FromGAC Then
                        add(Path.Combine(frameworkDir, a.AssemblyName & ".dll"))
                    ElseIf File.Exists(a.AssemblyFullName) Then
                        add(a.AssemblyFullName)
                    Else
                        add(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(m_OutFile)), a.AssemblyName & ".dll"))
                    End If
                Next
            End If
            Return refs
        End Function

        ''' <summary>Puts the exe's config (the providers DbProviderFactories finds) and the suite's admin library with
        ''' the libraries it loads beside a compiled job.</summary>
        Private Sub DeployBeside(ByVal outDir As String)
            File.WriteAllText(m_OutFile & ".config", ProviderConfig)
            Dim admin As Reflection.Assembly = GetType(CRAdmin.CRAdmin.CRJobStatusFunctions).Assembly
            Dim fromDir As String = Path.GetDirectoryName(admin.Location)
            Dim todo As New Queue(Of Reflection.AssemblyName)
            todo.Enqueue(admin.GetName)
            Dim done As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            While todo.Count > 0
                Dim n As Reflection.AssemblyName = todo.Dequeue
                Dim src As String = Path.Combine(fromDir, n.Name & ".dll")
                If Not done.Add(n.Name) OrElse Not File.Exists(src) Then Continue While
                Dim dst As String = Path.Combine(outDir, n.Name & ".dll")
                If Not File.Exists(dst) Then File.Copy(src, dst)
                ' A library's dll.config (the SQLite provider's maps its native library to the system's) goes with it.
                If File.Exists(src & ".config") AndAlso Not File.Exists(dst & ".config") Then File.Copy(src & ".config", dst & ".config")
                For Each r As Reflection.AssemblyName In Reflection.Assembly.LoadFrom(src).GetReferencedAssemblies
                    todo.Enqueue(r)
                Next
            End While
        End Sub

        Private Const ProviderConfig As String =
"<?xml version=""1.0"" encoding=""utf-8""?>
<configuration>
  <system.data>
    <DbProviderFactories>
      <remove invariant=""System.Data.SQLite"" />
      <add name=""SQLite Data Provider"" invariant=""System.Data.SQLite"" description="".NET Framework Data Provider for SQLite"" type=""System.Data.SQLite.SQLiteFactory, System.Data.SQLite"" />
      <remove invariant=""MySql.Data.MySqlClient"" />
      <add name=""MySQL Data Provider"" invariant=""MySql.Data.MySqlClient"" description=""MySqlConnector for MySQL and MariaDB"" type=""MySqlConnector.MySqlConnectorFactory, MySqlConnector"" />
      <remove invariant=""Npgsql"" />
      <add name=""Npgsql Data Provider"" invariant=""Npgsql"" description="".NET Data Provider for PostgreSQL"" type=""Npgsql.NpgsqlFactory, Npgsql"" />
    </DbProviderFactories>
  </system.data>
</configuration>
"
    End Class

End Namespace
