Imports System.IO

''' <summary>
''' A file carried whole in memory, to or from the server.
''' </summary>
<Serializable()> _
Public Class DownloadFileObject
    Public FileName As String = ""
    Public MemStream As MemoryStream

    Public Function ReadFileIntoMemoryStream(ByVal FilePath As String) As MemoryStream
        Return New MemoryStream(File.ReadAllBytes(FilePath))
    End Function

    Public Sub DumpMemoryStreamToFile(ByVal FilePath As String, ByVal ms As MemoryStream)
        Dim fs As FileStream = File.Create(FilePath)
        ms.WriteTo(fs)
        fs.Close()
    End Sub
End Class

''' <summary>
''' A request for a block of a job's cache file, and the block that comes back.
''' </summary>
<Serializable()> _
Public Class RemoteCacheObject
    Public DesignName As String = ""
    Public ExeFile As String = ""
    Public CacheFile As String = ""
    Public CachePath As String = ""
    Public JobControlFile As String = ""
    Public JobStatusFile As String = ""
    Public JobStatisticsFile As String = ""
    Public BlockStart As Long
    Public BlockEnd As Long
    Public BlockSize As Long
    Public CurrentTotal As Long
    Public TimeoutInSeconds As Integer
    Public RunJobFlag As Boolean
    Public IsComplete As Boolean
    Public TimeoutFlag As Boolean
    Public JobAbortedFlag As Boolean
    Public MemStream As MemoryStream
End Class

''' <summary>
''' A job design file on its way to or from the server.
''' </summary>
<Serializable()> _
Public Class RemoteDesignObject
    Public FilePath As String = ""
    Public AppDomainName As String = ""
    Public JobName As String = ""
    Public JobType As String = ""
    Public MemStream As MemoryStream
    Public SaveAsFlag As Boolean
    Public SaveAsFromJobPath As String
    Public SaveAsFromAppDomain As String = ""
    Public SaveAsFromDesignName As String = ""
    Public EXEFileDate As String = ""
End Class

''' <summary>
''' A request for job documentation (LISTOFJOBS, ALLJOBS or FROMSEQUENCE) and the document that
''' comes back.
''' </summary>
<Serializable()> _
Public Class DocumentationRequestReturn
    Public DocumentationMethod As String = ""
    Public ListOfJobs As String()
    Public FromSequenceJobName As String = ""
    Public AppDomainName As String = ""
    Public CurrentUserName As String = ""
    Public ReturnMemoryStream As MemoryStream
End Class

''' <summary>
''' What the server knows of a job before it is compiled. The job world, code store items,
''' parameters and imports are the server's own classes.
''' </summary>
<Serializable()> _
Public Class JobValidationInfo
    Public JobName As String = ""
    Public JobFilename As String = ""
    Public AppDomain As String = ""
    Public AppDomainPath As String = ""
    Public CurrentStatus As String = ""
    Public FileExists As Boolean
    Public UniqueId As String = ""
    Public JobWorld As Object
    Public CodeStoreItems As Object
    Public Parameters As Object
    Public VBImports As Object
End Class

<Serializable()> _
Public Class FileMoveObject
    Public FromFile As String
    Public ToFile As String

    Public Sub New(ByVal FromFile As String, ByVal ToFile As String)
        Me.FromFile = FromFile
        Me.ToFile = ToFile
    End Sub
End Class

''' <summary>
''' Asks for the first records of a text file.
''' </summary>
<Serializable()> _
Public Class CRSampleTextFile
    Public sFileName As String = ""
    Public eEncoding As System.Text.Encoding
    Public lNumRecords As Long
End Class

''' <summary>
''' Progress of a long server job, sent with UPDATEPROGRESS.
''' </summary>
<Serializable()> _
Public Class CRUpdateProgress
    Public Enum StatusTypes
        Progress
        Done
    End Enum

    Public Message As String = ""
    Public ProgressPercent As Integer
    Public StatusType As StatusTypes
End Class

''' <summary>
''' The tables whose schemas are to be read into file-structure metadata.
''' </summary>
<Serializable()> _
Public Class CRImportTableMetaDataList
    Public DataType As String = ""
    Public ConnString As String = ""
    Public TableList As New ArrayList
    Public AppDomainName As String = ""
    Public SaveToPath As String = ""
    Public UseFullCanonicalNaming As Boolean
    Public FromSQLStatement As String = ""
End Class
