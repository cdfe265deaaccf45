' Holds the properties of a job to upload, together with a typed list of such jobs.
' UploadCompiledJob is a serializable record of public fields with defaults. UploadCompiledJobs
' wraps CollectionBase's inner list and adds lookup and removal by job name, object or index. It
' also carries error and warning flags that its own members never set.
Imports System.IO

<System.Serializable()> _
Public Class UploadCompiledJob
    '------------------------------
    'Class Variables
    'class variables are used to store all of the properties of the job
    Public AppDomain As String = ""
    ''' <summary>
    ''' Fields start as empty strings, JobType as "Job", CompileAsEXE as True and both streams as
    ''' Nothing until a caller fills them.
    ''' </summary>
    Public AppDomainPath As String = ""
    Public FilePath As String = ""
    Public JobName As String = ""
    Public JobType As String = "Job"
    Public CompiledFilePath As String = ""
    Public CompileAsEXE As Boolean = True
    Public MemStream As MemoryStream = Nothing
    Public JobImage As MemoryStream = Nothing

    'end of class Variables
    '------------------------------
End Class

<System.Serializable()> _
  <System.Xml.Serialization.XmlInclude(GetType(UploadCompiledJob))> _
Public Class UploadCompiledJobs
    Inherits System.Collections.CollectionBase

    '------------------------------
    Dim m_HasErrors As Boolean = False
    Public Property HasErrors() As Boolean
        Get
            Return m_HasErrors
        End Get
        Set(ByVal Value As Boolean)
            m_HasErrors = Value
        End Set
    End Property

    Dim m_HasWarnings As Boolean = False
    Public Property HasWarnings() As Boolean
        Get
            Return m_HasWarnings
        End Get
        Set(ByVal Value As Boolean)
            m_HasWarnings = Value
        End Set
    End Property

    Public Sub Add(ByVal Value As Object)
        ' The cast throws for anything that is not an UploadCompiledJob, so only jobs enter the
        ' list through this overload.
        InnerList.Add(CType(Value, UploadCompiledJob))
    End Sub

    ''' <summary>
    ''' Returns the added job itself so a caller can add it and use it in one expression.
    ''' </summary>
    Public Function Add(ByVal Value As UploadCompiledJob) As UploadCompiledJob
        InnerList.Add(Value)
        Return Value
    End Function

    Public Function JobCount() As Int32
        Return InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As UploadCompiledJob
        Get
            Return CType(InnerList(idx), UploadCompiledJob)
        End Get
        Set(ByVal Value As UploadCompiledJob)
            InnerList(idx) = Value
        End Set
    End Property

    Public Function ItemData(ByVal JobName As String) As UploadCompiledJob
        Dim iIndex As Int32 = -1

        ' The scan does not stop at the first hit, so with duplicate names the last match is
        ' returned, and no match gives Nothing.
        For Each job As UploadCompiledJob In InnerList
            If job.JobName = JobName Then
                iIndex = InnerList.IndexOf(job)
            End If
        Next
        If iIndex < 0 Then
            Return Nothing
        End If
        Return CType(InnerList(iIndex), UploadCompiledJob)

    End Function


    Public Function ItemData(ByVal job As UploadCompiledJob) As UploadCompiledJob
        ' The job must already be in the list, since IndexOf gives -1 otherwise and the indexer
        ' then throws.
        Dim iIndex As Int32 = InnerList.IndexOf(job)
        Return CType(InnerList(iIndex), UploadCompiledJob)
    End Function


    Public Function IndexOf(ByVal job As UploadCompiledJob) As Int32
        Return InnerList.IndexOf(job)

    End Function

    Public Sub Remove(ByVal job As UploadCompiledJob)
        InnerList.Remove(job)
    End Sub

    Public Function Remove(ByVal JobName As String) As UploadCompiledJob
        Dim iIndex As Int32 = -1

        ' As in ItemData, the last job with this name is chosen; it is returned after removal, or
        ' Nothing is returned if no job matched.
        For Each job As UploadCompiledJob In InnerList
            If job.JobName = JobName Then
                iIndex = InnerList.IndexOf(job)
            End If
        Next

        If iIndex < 0 Then
            Return Nothing
        End If

        Dim job1 As UploadCompiledJob
        job1 = CType(InnerList(iIndex), UploadCompiledJob)

        If Not job1 Is Nothing Then
            InnerList.Remove(job1)
        End If

        Return job1
    End Function


    Public Sub Remove(ByVal Index As Int32)
        ' Removal is by value, so if the same job object also sits at an earlier position, that
        ' earlier entry is the one removed.
        Dim job As UploadCompiledJob = CType(InnerList(Index), UploadCompiledJob)

        If Not job Is Nothing Then
            InnerList.Remove(job)
        End If

    End Sub
End Class
