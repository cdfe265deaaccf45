' Builds, saves and loads a package, which is a collection of file pieces serialized to one file
' with BinaryFormatter. Pieces are added with AddFile, and their content can come from
' ReadFileIntoMemoryStream. WriteCollection stores the collection at the path given to the
' constructor. ReadCollection restores it through a binder that admits only listed types, and
' DumpMemoryStreamToFile writes a piece's bytes back to disk. File operations catch failures into
' LastError instead of throwing.
Imports System
Imports System.IO
Imports System.Collections
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Public Class VISFilePackager


#Region "Private Data"
  ''' <summary>
  ''' Package path from the constructor; WriteCollection creates or overwrites it and ReadCollection
  ''' opens it.
  ''' </summary>
  Dim sFileName As String

  ''' <summary>
  ''' Starts empty; ReadCollection replaces it, and if the FileCollection setter sets it to Nothing,
  ''' AddFile recreates it.
  ''' </summary>
  Private coll As VISFilePieceCollection = New VISFilePieceCollection

  ' limits the types that may be created when a package file is read
  Private NotInheritable Class PackageBinder
    Inherits SerializationBinder

    ''' <summary>
    ''' Every type a package graph may hold: the collection, its pieces, the piece kind enum, the
    ''' ArrayList CollectionBase keeps items in, and each piece's MemoryStream.
    ''' </summary>
    Private Shared ReadOnly PackageTypes() As Type = { _
      GetType(VISFilePieceCollection), _
      GetType(VISFilePiece), _
      GetType(VISFilePiece.FilePieceTypes), _
      GetType(ArrayList), _
      GetType(MemoryStream)}

    ''' <summary>
    ''' Called for each type named in the stream; a type is returned only when its full name matches
    ''' exactly and its assembly's simple name matches ignoring case, so stream version and culture
    ''' are disregarded. Any other type throws, which ReadCollection records in LastError.
    ''' </summary>
    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
      Dim sAssembly As String = New AssemblyName(assemblyName).Name

      For Each t As Type In PackageTypes
        If String.Equals(t.FullName, typeName, StringComparison.Ordinal) AndAlso _
           String.Equals(t.Assembly.GetName().Name, sAssembly, StringComparison.OrdinalIgnoreCase) Then
          Return t
        End If
      Next

      Throw New SerializationException("Unexpected type in package file: " & typeName)
    End Function
  End Class
#End Region


#Region "Public Data"
  ''' <summary>
  ''' Message of the latest caught failure; successes never clear it, so check the returned result
  ''' first.
  ''' </summary>
  Public LastError As String
#End Region


#Region "Constructors"
  Public Sub New(ByVal PackageFileName As String)
    sFileName = PackageFileName
  End Sub
#End Region


#Region "Properties"
  Public Property FileCollection() As VISFilePieceCollection
    Get
      Return coll
    End Get
    Set(ByVal Value As VISFilePieceCollection)
      coll = Value
    End Set
  End Property
#End Region


#Region "Functions"
  ''' <summary>
  ''' The new piece holds the caller's stream object itself, so later writes to that stream change
  ''' the packaged content; returns False with LastError set on failure.
  ''' </summary>
  Public Function AddFile( _
      ByVal piece As MemoryStream, _
      ByVal OriginalFileName As String, _
      ByVal OriginalDomain As String, _
      ByVal JobName As String, _
      ByVal PieceType As VISFilePiece.FilePieceTypes _
      ) As Boolean

    Dim bSuccess As Boolean = True
    Dim fp As VISFilePiece

    Try
      fp = New VISFilePiece

      fp.Piece = piece
      fp.OriginalFileName = OriginalFileName
      fp.OriginalDomain = OriginalDomain
      fp.JobName = JobName
      fp.PieceType = PieceType


      ' be sure the collection is initialized
      If coll Is Nothing Then
        coll = New VISFilePieceCollection
      End If

      coll.Add(fp)
    Catch ex As Exception
      LastError = ex.Message
      bSuccess = False
    End Try

    Return bSuccess
  End Function
#End Region


#Region "Subroutines"
  Public Function WriteCollection() As Boolean

    Dim formatter As BinaryFormatter = Nothing
    Dim fsTarget As FileStream = Nothing
    Dim bSuccess As Boolean = True

    Try
      ' FileMode.Create truncates an existing file, and Finally closes it even when Serialize
      ' fails.
      fsTarget = New FileStream(sFileName, FileMode.Create)

      formatter = New BinaryFormatter
      formatter.Serialize(fsTarget, coll)

    Catch ex As Exception
      LastError = ex.Message
      bSuccess = False
    Finally
      If Not fsTarget Is Nothing Then
        fsTarget.Close()
      End If
    End Try

    Return bSuccess
  End Function

  Public Function ReadCollection() As Boolean
    Dim formatter As BinaryFormatter = Nothing
    Dim fsSource As FileStream = Nothing
    Dim bSuccess As Boolean = True

    Try
      fsSource = New FileStream(sFileName, FileMode.Open)

      formatter = New BinaryFormatter
      formatter.Binder = New PackageBinder
      ' coll is replaced only when both deserialization and the cast succeed; on failure the
      ' previous collection stays.
      coll = CType(formatter.Deserialize(fsSource), VISFilePieceCollection)
      fsSource.Close()

    Catch ex As Exception
      LastError = ex.Message
      bSuccess = False
    Finally
      If Not fsSource Is Nothing Then
        fsSource.Close()
      End If
    End Try

    Return bSuccess
  End Function


  ''' <summary>
  ''' Returns Nothing when the file is missing or reading fails; an empty file gives an empty
  ''' stream.
  ''' </summary>
  Public Function ReadFileIntoMemoryStream(ByVal FilePath As String) As MemoryStream

    Dim fs As FileStream = Nothing
    Dim ms As MemoryStream = Nothing
    Dim byteArray() As Byte

    If Not File.Exists(FilePath) Then
      Return Nothing
    End If

    Try
      fs = New FileStream(FilePath, FileMode.Open, FileAccess.Read)

      ' Upper bound is length minus one, so a 10-byte file gives indices 0 to 9; a length beyond
      ' Integer range throws here and the method returns Nothing.
      ReDim byteArray(CType(fs.Length - 1, Integer))
      fs.Read(byteArray, 0, byteArray.Length)

      ms = New MemoryStream(byteArray)

      fs.Close()
    Catch ex As Exception
      LastError = ex.Message

      If Not fs Is Nothing Then
        fs.Close()
      End If

      ms = Nothing

    Finally

    End Try

    Return ms
  End Function


  ''' <summary>
  ''' Does nothing when ms is Nothing; failures show only in LastError, since there is no return
  ''' value.
  ''' </summary>
  Public Sub DumpMemoryStreamToFile(ByVal sFullPath As String, ByVal ms As MemoryStream)
    Dim fs As FileStream = Nothing

    Try
      If Not ms Is Nothing Then

        ' be sure to delete the file if it exists
        If File.Exists(sFullPath) Then
          ' A failed delete is ignored; FileMode.Create below still truncates the file if it
          ' opens.
          Try
            File.Delete(sFullPath)
          Catch exd As Exception
          End Try
        End If

        fs = New FileStream(sFullPath, FileMode.Create)
        ' WriteTo copies the whole buffer regardless of the stream's Position.
        ms.WriteTo(fs)
        If Not fs Is Nothing Then
          fs.Flush()
          fs.Close()
          fs = Nothing
        End If
      Else
      End If

    Catch ex As Exception
      LastError = ex.Message
      If Not fs Is Nothing Then
        fs.Close()
      End If
    End Try

  End Sub


  ''' <summary>
  ''' Takes the text between the last backslash and last period: C:\jobs\report.job has the
  ''' backslash at 7 and the period at 14, so Substring(8, 6) gives report.
  ''' </summary>
  Public Function ExtractJobName(ByVal FullJobPathAndName As String) As String
    Dim LastPeriodPosn As Integer   ' receives the position of the last period in the string
    Dim LastBackslashPosn As Integer = -1   ' receives the position of the last backslash in the string
    Dim idx As Integer
    Dim sTemp As String
    Dim retval As String


    ' extract the job name from the last 2 parts of the job path

    If FullJobPathAndName Is Nothing Then
      Return ""
    End If

    If (FullJobPathAndName = "") Then
      Return ""
    End If

    Try
      ' scan the string backwards
      sTemp = FullJobPathAndName
      For idx = sTemp.Length - 1 To 0 Step -1
        If sTemp.Chars(idx) = "." Then
          LastPeriodPosn = idx
          Exit For
        End If
      Next

      ' scan the string backwards for a "\"
      sTemp = FullJobPathAndName
      For idx = sTemp.Length - 1 To 0 Step -1
        If sTemp.Chars(idx) = "\" Then
          LastBackslashPosn = idx
          Exit For
        End If
      Next

      ' With no period LastPeriodPosn stays 0, giving an empty result if there is no backslash;
      ' otherwise the length is negative, as when the period precedes the last backslash, and the
      ' Catch returns an empty string.
      sTemp = FullJobPathAndName.Substring(LastBackslashPosn + 1, LastPeriodPosn - (LastBackslashPosn + 1))

      retval = sTemp
      Return retval

    Catch exp As Exception
      retval = ""
      Return retval
    Finally
    End Try
  End Function


  ''' <summary>
  ''' Returns the text after the last backslash: C:\jobs\report.job gives report.job; with no
  ''' backslash the start is 0 and the whole string returns.
  ''' </summary>
  Public Function ExtractFileName(ByVal FullJobPathAndName As String) As String
    Dim LastBackslashPosn As Integer = -1   ' receives the position of the last backslash in the string
    Dim idx As Integer
    Dim sTemp As String
    Dim retval As String


    ' extract the file name from the last part of the job path

    If FullJobPathAndName Is Nothing Then
      Return ""
    End If

    If (FullJobPathAndName = "") Then
      Return ""
    End If

    Try

      ' scan the string backwards for a "\"
      sTemp = FullJobPathAndName
      For idx = sTemp.Length - 1 To 0 Step -1
        If sTemp.Chars(idx) = "\" Then
          LastBackslashPosn = idx
          Exit For
        End If
      Next

      sTemp = FullJobPathAndName.Substring(LastBackslashPosn + 1)

      retval = sTemp
      Return retval

    Catch exp As Exception
      retval = ""
      Return retval
    Finally
    End Try
  End Function
#End Region


End Class
