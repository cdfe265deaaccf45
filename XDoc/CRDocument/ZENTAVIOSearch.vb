Imports System.ComponentModel
Imports System.IO

Namespace CRDocument

    ''' <summary>
    ''' Searches the job designs of an application domain (the design files under its Jobs folder) for a text: in the
    ''' design's own settings and in every setting of every step. "PROP" finds settings equal to the text, "FULL"
    ''' settings that contain it. One row per find: FoundIn (Job or Step), Path (the folder under Jobs), JobName,
    ''' Property (where) and MatchingText (the setting).
    ''' </summary>
    Public Class ZENTAVIOSearch

        Private ReadOnly m_DomainFolder As String
        Private ReadOnly m_Text As String
        Private ReadOnly m_CaseSensitive As Boolean
        Private ReadOnly m_Exact As Boolean

        ''' <summary>DomainFolder is the domain's own folder (the one holding Jobs).</summary>
        Public Sub New(ByVal DomainFolder As String, ByVal SearchText As String, ByVal CaseSensitive As Boolean, ByVal Scope As String)
            m_DomainFolder = DomainFolder
            m_Text = If(SearchText, "")
            m_CaseSensitive = CaseSensitive
            m_Exact = Scope = "PROP"
        End Sub

        Public Function Search() As DataTable
            Dim dt As New DataTable("SearchResults")
            For Each c As String In {"FoundIn", "Path", "JobName", "Property", "MatchingText"}
                dt.Columns.Add(c, GetType(String))
            Next
            Dim jobs As String = Path.Combine(m_DomainFolder, "Jobs")
            If m_Text = "" OrElse Not Directory.Exists(jobs) Then Return dt
            Dim io As New xDocumentIO
            For Each file As String In Directory.GetFiles(jobs, "*.xml", SearchOption.AllDirectories)
                Dim folder As String = Path.GetDirectoryName(file)
                If Path.GetFileName(folder).StartsWith("crj_", StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim doc As XDocument = io.DeserializeDocFromFile(file)
                If doc Is Nothing Then Continue For
                Dim rel As String = folder.Substring(jobs.Length).Replace("\", "/").Trim("/"c)
                SearchObject(dt, "Job", rel, doc.DesignName, "", doc)
                For Each o As CRObjectIcon In doc.CRObjectArray
                    SearchObject(dt, "Step", rel, doc.DesignName, o.Name & ".", o)
                Next
            Next
            Return dt
        End Function

        Private Sub SearchObject(ByVal dt As DataTable, ByVal FoundIn As String, ByVal Folder As String, ByVal Job As String, ByVal Prefix As String, ByVal o As Object)
            For Each p As PropertyDescriptor In TypeDescriptor.GetProperties(o)
                If p.PropertyType IsNot GetType(String) Then Continue For
                Dim v As String = CStr(p.GetValue(o))
                If v IsNot Nothing AndAlso Matches(v) Then dt.Rows.Add(FoundIn, Folder, Job, Prefix & p.Name, v)
            Next
        End Sub

        Private Function Matches(ByVal Value As String) As Boolean
            Dim cmp As StringComparison = If(m_CaseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            If m_Exact Then Return String.Equals(Value.Trim, m_Text.Trim, cmp)
            Return Value.IndexOf(m_Text, cmp) >= 0
        End Function
    End Class

End Namespace
