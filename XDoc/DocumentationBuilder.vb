Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports CRAdmin.CRAdmin
Imports XDoc.CRDocument

''' <summary>
''' HTML documentation of job designs: for each job its type, domain and job-wide code, every step with its
''' settings, and the connectors between the steps. The server builds it for a list of jobs, all the jobs of a
''' domain, or a sequence job with every job it runs; the designer writes the stream it gets back to a file.
''' </summary>
Public Class DocumentationBuilder

    Public Function DoListOfJobsDocumentation(ByVal Jobs As ArrayList, ByVal AppDomainName As String, ByVal Domains As CRApplicationDomain(),
                                              ByVal UserName As String, ByVal TempPath As String, ByVal TemplateDirectory As String,
                                              ByRef ErrorMessage As String) As MemoryStream
        Return Build(AppDomainName, Domains, UserName, ErrorMessage, Function(all) all.Where(Function(d) Jobs.Cast(Of Object).Any(
            Function(j) String.Equals(CStr(j), d.DesignName, StringComparison.OrdinalIgnoreCase))).ToList)
    End Function

    Public Function DoAllJobsDocumentation(ByVal AppDomainName As String, ByVal Domains As CRApplicationDomain(), ByVal UserName As String,
                                           ByVal TempPath As String, ByVal TemplateDirectory As String, ByRef ErrorMessage As String) As MemoryStream
        Return Build(AppDomainName, Domains, UserName, ErrorMessage, Function(all) all)
    End Function

    ''' <summary>The sequence job and every job it runs, and the jobs those run, each once.</summary>
    Public Function DoFromSequenceJobDocumentation(ByVal SequenceJobName As String, ByVal AppDomainName As String, ByVal Domains As CRApplicationDomain(),
                                                   ByVal UserName As String, ByVal TempPath As String, ByVal TemplateDirectory As String,
                                                   ByRef ErrorMessage As String) As MemoryStream
        Return Build(AppDomainName, Domains, UserName, ErrorMessage,
            Function(all)
                Dim found As New List(Of XDocument)
                Dim todo As New Queue(Of String)({SequenceJobName})
                While todo.Count > 0
                    Dim name As String = todo.Dequeue
                    Dim d As XDocument = all.FirstOrDefault(Function(x) String.Equals(x.DesignName, name, StringComparison.OrdinalIgnoreCase))
                    If d Is Nothing OrElse found.Contains(d) Then Continue While
                    found.Add(d)
                    For Each o As CRObjectIcon In d.CRObjectArray
                        If TypeOf o Is BATCHJobCRObjectIcon Then todo.Enqueue(CType(o, BATCHJobCRObjectIcon).JobName)
                    Next
                End While
                Return found
            End Function)
    End Function

    Private Function Build(ByVal AppDomainName As String, ByVal Domains As CRApplicationDomain(), ByVal UserName As String, ByRef ErrorMessage As String,
                           ByVal Pick As Func(Of List(Of XDocument), List(Of XDocument))) As MemoryStream
        ErrorMessage = ""
        Try
            Dim domain As CRApplicationDomain = Domains.FirstOrDefault(Function(d) String.Equals(d.m_ApplicationDomainName, AppDomainName, StringComparison.OrdinalIgnoreCase))
            If domain Is Nothing Then Throw New ArgumentException("No application domain " & AppDomainName)
            Dim jobs As String = Path.Combine(Path.Combine(domain.m_FilePath, domain.m_ApplicationDomainName), "Jobs")
            Dim all As New List(Of XDocument)
            Dim io As New xDocumentIO
            If Directory.Exists(jobs) Then
                For Each f As String In Directory.GetFiles(jobs, "*.xml", SearchOption.AllDirectories)
                    If Path.GetFileName(Path.GetDirectoryName(f)).StartsWith("crj_", StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim d As XDocument = io.DeserializeDocFromFile(f)
                    If d IsNot Nothing Then all.Add(d)
                Next
            End If
            Dim picked As List(Of XDocument) = Pick(all)
            If picked.Count = 0 Then Throw New ArgumentException("No job designs to document in " & AppDomainName)
            Return New MemoryStream(Encoding.UTF8.GetBytes(BuildHTML(picked, AppDomainName, UserName)))
        Catch ex As Exception
            ErrorMessage = ex.Message
            Return Nothing
        End Try
    End Function

    Private Shared Function H(ByVal s As String) As String
        Return WebUtility.HtmlEncode(If(s, "")).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>")
    End Function

    Private Function BuildHTML(ByVal Docs As List(Of XDocument), ByVal AppDomainName As String, ByVal UserName As String) As String
        Dim sb As New StringBuilder
        sb.AppendLine("<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""><title>Job Documentation: " & H(AppDomainName) & "</title></head>")
        sb.AppendLine("<body style=""font-family: Arial, Helvetica, sans-serif"">")
        sb.AppendLine("<h1>Job Documentation: " & H(AppDomainName) & "</h1>")
        sb.AppendLine("<p>Built " & Now.ToString("yyyy-MM-dd HH:mm") & " for " & H(UserName) & "</p>")
        For Each d As XDocument In Docs
            sb.AppendLine("<h2>Job: " & H(d.DesignName) & "</h2>")
            sb.AppendLine("<p>Type: " & If(d.JobType = XDocument.JobTypes.SequenceJob, "Sequence job", "ETL job") & "</p>")
            For Each code In {Tuple.Create("Global Variables", d.GlobalVarCode), Tuple.Create("Constructor Code", d.GlobalNewCode),
                              Tuple.Create("Pre-Job Code", d.InternalPreJobCode), Tuple.Create("Post-Job Code", d.InternalPostJobCode)}
                If code.Item2 IsNot Nothing AndAlso code.Item2.Trim <> "" Then sb.AppendLine("<h4>" & code.Item1 & "</h4><pre>" & WebUtility.HtmlEncode(code.Item2) & "</pre>")
            Next
            sb.AppendLine("<h3>Steps</h3>")
            For Each o As CRObjectIcon In d.CRObjectArray
                sb.AppendLine("<h4>" & H(o.Name) & " [" & H(o.Alias) & "] (" & H(o.DragType) & ")</h4>")
                sb.AppendLine("<table border=""1"" cellspacing=""0"" cellpadding=""3"">")
                For Each p As PropertyDescriptor In TypeDescriptor.GetProperties(o)
                    If Not p.IsBrowsable OrElse p.Name = "Name" OrElse p.Name = "Alias" OrElse p.Attributes.OfType(Of PasswordPropertyTextAttribute).Any(Function(a) a.Password) Then Continue For
                    Dim v As Object = p.GetValue(o)
                    If v Is Nothing OrElse v.ToString.Trim = "" Then Continue For
                    sb.AppendLine("<tr><td>" & H(p.Name) & "</td><td>" & H(v.ToString) & "</td></tr>")
                Next
                For Each f As DrataRa.CRStructure.FileStructure In o.ColumnLayout
                    sb.AppendLine("<tr><td>Column " & H(f.AliasColumnName) & "</td><td>" & H(f.Datatype) & " " & H(f.Code) & "</td></tr>")
                Next
                sb.AppendLine("</table>")
            Next
            If d.ConnectionArray.Count > 0 Then
                sb.AppendLine("<h3>Connectors</h3><ul>")
                For Each c As Connections In d.ConnectionArray
                    Dim f As CRObjectIcon = d.CRObjectArray.ItemData(c.FromCRObject), t As CRObjectIcon = d.CRObjectArray.ItemData(c.ToCRObject)
                    If f IsNot Nothing AndAlso t IsNot Nothing Then sb.AppendLine("<li>" & H(f.Name) & " &rarr; " & H(t.Name) &
                        If(d.JobType = XDocument.JobTypes.SequenceJob, "", " (" & c.IOType.ToString & ")") & "</li>")
                Next
                sb.AppendLine("</ul>")
            End If
        Next
        sb.AppendLine("</body></html>")
        Return sb.ToString
    End Function

    ''' <summary>Writes the stream to FileName; with Ask, the user picks the file first (nothing is written when they
    ''' cancel).</summary>
    Public Sub DumpMemoryStreamToFile(ByVal FileName As String, ByVal Stream As MemoryStream, ByVal Ask As Boolean)
        If Ask Then
            Using dlg As New SaveFileDialog With {.Filter = "HTML files (*.html)|*.html|All files (*.*)|*.*", .FileName = "JobDocumentation.html"}
                If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
                FileName = dlg.FileName
            End Using
        End If
        File.WriteAllBytes(FileName, Stream.ToArray)
    End Sub

End Class
