' One serializable package entry: a file's bytes in a MemoryStream, its original name, domain and
' job, and which FilePieceTypes kind it is.
Imports System
Imports System.IO

<Serializable()> _
Public Class VISFilePiece

#Region "Enums"
  Public Enum FilePieceTypes
    JobFile
    ReferencedFile
    ParameterFile
    ControlFile
    StatusFile
    LogFile
    JobExecutable
  End Enum
#End Region


#Region "Public Data"
  Public Piece As MemoryStream = Nothing
  Public OriginalFileName As String = ""
  Public OriginalDomain As String = ""
  Public JobName As String = ""
  Public PieceType As FilePieceTypes
#End Region

End Class
